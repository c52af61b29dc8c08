' Fills the per-node work table SKTAGMINUS<Node_ID> in RepTranDB from one large UNION ALL
' statement, then calls ViewsSRRA4 to show it. The click handler first gives each of the five
' product lists a checked fallback and turns the most specific non-ALL list into a single product
' condition. It also builds the branch, issue-branch and type conditions once, before any SQL text
' exists. It then loops over one or two table prefixes and, for each, appends six SELECTs that all
' repeat the same user filters. Every validation exit happens before SKCLEAR or SKCREATE is
' reached, so a rejected selection runs no statement from this method.
Imports System.Data.SqlClient

Partial Public Class FrmTagedMinusReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This builds one SQL statement that collects the issued tags, loose stock and their stone and
    ''' diamond totals for the date range. It is then run to fill the per-workstation table, and the
    ''' report view opens.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' GFilter is a scratch string. It first gathers the comma-separated codes of one list, and
        ' is then overwritten with the finished SQL condition, which is copied into GUsrFilter.
        ' GUsrFilter is the product condition appended to every SELECT. Both start empty, so the
        ' first code gets no leading comma.
        Dim GUsrFilter As String = ""
        Dim GFilter As String = ""
        ' An empty list gets a single "ALL" item. Everything below relies on Items(0) existing and
        ' being the ALL entry.
        If LstMetal.Items.Count <= 0 Then
            LstMetal.Columns.Add("", 125, HorizontalAlignment.Left)
            LstMetal.Items.Add("ALL")
        End If
        ' If nothing is checked the list is treated as ALL, so no level can reach its loop with an
        ' empty selection because of unchecked boxes alone.
        If LstMetal.CheckedItems.Count <= 0 Then LstMetal.Items(0).Checked = True
        ' The same two-step fallback runs for stock group, product group, product and sub-product.
        ' Once these lines finish, each of the five lists has an Items(0) and at least one checked
        ' item, which the nested Ifs below need.
        If LstStockGroup.Items.Count <= 0 Then
            LstStockGroup.Columns.Add("", 220, HorizontalAlignment.Left)
            LstStockGroup.Items.Add("ALL")
        End If
        If LstStockGroup.CheckedItems.Count <= 0 Then LstStockGroup.Items(0).Checked = True
        If LstProductGroup.Items.Count <= 0 Then
            LstProductGroup.Columns.Add("", 220, HorizontalAlignment.Left)
            LstProductGroup.Items.Add("ALL")
        End If
        If LstProductGroup.CheckedItems.Count <= 0 Then LstProductGroup.Items(0).Checked = True
        If LstProName.Items.Count <= 0 Then
            LstProName.Columns.Add("", 220, HorizontalAlignment.Left)
            LstProName.Items.Add("ALL")
        End If
        If LstProName.CheckedItems.Count <= 0 Then LstProName.Items(0).Checked = True
        If LstSubProName.Items.Count <= 0 Then
            LstSubProName.Columns.Add("", 220, HorizontalAlignment.Left)
            LstSubProName.Items.Add("ALL")
        End If
        If LstSubProName.CheckedItems.Count <= 0 Then LstSubProName.Items(0).Checked = True
        ' Only the most specific list that is not on ALL decides the product filter. A sub-product
        ' choice overrides product, product group, stock group and metal, and the levels above it
        ' are then ignored.
        If LstSubProName.Items(0).Checked = True Then
            ' A level counts as ALL whenever its Items(0) is checked, even if other items in the
            ' same list are also checked. Those extra checks are then ignored and the test moves
            ' on to the next broader list. Example: sub-product ALL plus a checked sub-product
            ' still falls through to the product list, while product ALL off plus a checked
            ' product gives a product filter.
            If LstProName.Items(0).Checked = True Then
                If LstProductGroup.Items(0).Checked = True Then
                    If LstStockGroup.Items(0).Checked = True Then
                        ' With all five lists on ALL this branch does nothing and GFilter stays
                        ' empty, so only the active-sub-product test and Productfilter remain in
                        ' the product condition.
                        If LstMetal.Items(0).Checked = True Then
                        Else
                            ' The loop starts at 1 to skip the ALL entry at index 0.
                            For I = 1 To LstMetal.Items.Count - 1
                                ' Only checked items from index 1 up contribute. With 'Gold`G' and
                                ' 'Silver`S' checked, GFilter becomes 'G','S' once the comma rule
                                ' on the next line has run.
                                If LstMetal.Items(I).Checked = True Then
                                    If Trim(GFilter) <> "" Then GFilter = GFilter + ","
                                    ' Item text holds the code after a backtick, for example
                                    ' "Gold`G" gives G. If there is no backtick, InStr returns 0
                                    ' and the whole text is used. Single quotes are doubled so
                                    ' that the code stays inside the SQL literal.
                                    GFilter = GFilter + "'" & Replace(Trim(Mid(LstMetal.Items(I).Text, InStr(Trim(LstMetal.Items(I).Text), "`") + 1)), "'", "''") & "'"
                                End If
                            Next
                            If Trim(GFilter) = "" Then
                                MsgBox("Please Select Any Metal")
                                Exit Sub
                            End If
                            ' Metal codes are resolved down to product codes through StockType,
                            ' StockGroup and ProductGroup. Rows with Active='N' are dropped at the
                            ' product, product group and stock group levels.
                            GFilter = " and isnull(Procode,0) in(Select Procode from " & MAINDB & ".Dbo.Product with (nolock) where isnull(Active,'')<>'N' and isnull(ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from " & MAINDB & ".Dbo.StockGroup with (nolock) where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from " & MAINDB & ".Dbo.StockType with (nolock) where Metal_Code in(select Metal_Code from " & MAINDB & ".Dbo.Metal with (nolock) where MetalCode in(" & Trim(GFilter) & ")))))) "
                        End If
                    Else
                        ' The stock group loop reads codes the same way as the metal loop: index 1
                        ' up, backtick split, single quotes doubled, and a comma only between
                        ' codes.
                        For I = 1 To LstStockGroup.Items.Count - 1
                            If LstStockGroup.Items(I).Checked = True Then
                                If Trim(GFilter) <> "" Then GFilter = GFilter + ","
                                GFilter = GFilter + "'" & Replace(Trim(Mid(LstStockGroup.Items(I).Text, InStr(Trim(LstStockGroup.Items(I).Text), "`") + 1)), "'", "''") & "'"
                            End If
                        Next
                        If Trim(GFilter) = "" Then
                            MsgBox("Please Select Any Stock Group")
                            Exit Sub
                        End If
                        ' Stock group codes are quoted like metal codes and matched on
                        ' ProductGroup.StockGroupCode, so a checked 'Chains`12' gives
                        ' StockGroupCode in('12'). Here the Active test sits only on Product, and
                        ' ProductGroup rows are not tested for Active as they are on the metal
                        ' path.
                        GFilter = " and isnull(Procode,0) in(Select Procode from " & MAINDB & ".Dbo.Product with (nolock) where isnull(Active,'')<>'N' and isnull(ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode in(" & Trim(GFilter) & "))) "
                    End If
                Else
                    ' Product group codes are read the same way and also go into the SQL as quoted
                    ' text.
                    For I = 1 To LstProductGroup.Items.Count - 1
                        If LstProductGroup.Items(I).Checked = True Then
                            If Trim(GFilter) <> "" Then GFilter = GFilter + ","
                            GFilter = GFilter + "'" & Replace(Trim(Mid(LstProductGroup.Items(I).Text, InStr(Trim(LstProductGroup.Items(I).Text), "`") + 1)), "'", "''") & "'"
                        End If
                    Next
                    If Trim(GFilter) = "" Then
                        MsgBox("Please Select Any Product Group")
                        Exit Sub
                    End If
                    ' Product group codes are compared directly with Product.ProductGroupCode, so
                    ' the ProductGroup table itself is not consulted, and only inactive products
                    ' are dropped.
                    GFilter = " and isnull(Procode,0) in(Select Procode from " & MAINDB & ".Dbo.Product with (nolock) where isnull(Active,'')<>'N' and isnull(ProductGroupCode,0) in(" & Trim(GFilter) & ")) "
                End If
            Else
                ' Product codes use the same backtick split, but unlike the three broader levels
                ' they are converted with Val. Text after the code, such as '4 pcs', still gives
                ' 4.
                For I = 1 To LstProName.Items.Count - 1
                    If LstProName.Items(I).Checked = True Then
                        If Trim(GFilter) <> "" Then GFilter = GFilter + ","
                        ' Product and sub-product codes are numeric and go in unquoted. Val turns
                        ' text that is not numeric into 0.
                        GFilter = GFilter & Val(Trim(Mid(LstProName.Items(I).Text, InStr(Trim(LstProName.Items(I).Text), "`") + 1)))
                    End If
                Next
                If Trim(GFilter) = "" Then
                    MsgBox("Please Select Any Product")
                    Exit Sub
                End If
                ' Example: checked items 'Ring`4' and 'Chain`9' give ' and isnull(Procode,0)
                ' in(4,9) '. An item whose code is not numeric adds 0, which, through the isnull,
                ' also matches a Null Procode.
                GFilter = " and isnull(Procode,0) in(" & Trim(GFilter) & ") "
            End If
        Else
            ' Sub-product codes are read exactly like product codes, through Val and without
            ' quotes.
            For I = 1 To LstSubProName.Items.Count - 1
                If LstSubProName.Items(I).Checked = True Then
                    If Trim(GFilter) <> "" Then GFilter = GFilter + ","
                    GFilter = GFilter & Val(Trim(Mid(LstSubProName.Items(I).Text, InStr(Trim(LstSubProName.Items(I).Text), "`") + 1)))
                End If
            Next
            If Trim(GFilter) = "" Then
                MsgBox("Please Select Any SubProduct")
                Exit Sub
            End If
            ' Example: checked items 'Band`15' and 'Band`16' give ' and isnull(SubCode,0)
            ' in(15,16) '.
            GFilter = " and isnull(SubCode,0) in(" & Trim(GFilter) & ") "
        End If
        ' GUsrFilter is still empty here, so this only takes over GFilter. The next step places it
        ' inside a subquery on SubProduct, so an unqualified Procode or SubCode in it resolves to
        ' that table's columns (SubProduct has a ProCode column, as the counter filter below also
        ' uses). Productfilter, set outside this method, follows in the same WHERE, so it must be
        ' empty or start with ' and '.
        GUsrFilter += GFilter
        ' The chosen filter always goes inside a subquery on active SubProduct rows, together with
        ' Productfilter. Even with ALL at every level, sub-products with Active='N' are excluded,
        ' and a Null T.SubCode matches only a SubProduct row with code 0.
        GUsrFilter = " and isnull(T.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Active,'')<>'N' " & GUsrFilter & Productfilter & ") "
        ' From here on only GUsrFilter carries the product condition, and GFilter is not read
        ' again.
        GFilter = ""
        'Total Option Summary
        If ChkSizeWise.Checked = True Then Chksummary.Checked = True
        ' ESTDB becomes the table prefix for the second pass. It is built in steps: first the
        ' estimate code, then server plus code, then the year suffix and '.Dbo.'.
        Dim ESTDB As String = ""
        ESTDB = ""
        ' ESTDB stays empty, and only one pass runs, when either ESTIMATESERVER or ESTIMATECODE is
        ' blank.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            ' SKPARAMCONTROL is called with a parameter name and 'ParamText'. Its result is
            ' trimmed only for the emptiness tests, so the untrimmed value is what goes into the
            ' prefix.
            ESTDB = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(ESTDB) <> "" Then
                ' For company code SRRE0 the estimate code is replaced with a fixed value before
                ' the prefix is built.
                If UCase(Trim(compcode)) = "SRRE0" Then
                    ESTDB = "SRRB4"
                End If
                ' Server and code are joined with a dot, for example 'SRV.EST'. The next step
                ' takes Mid from position Len-3 of the trimmed TRANDB, so TRANDB must hold at
                ' least four characters. A shorter one puts the start position below 1, and Mid
                ' throws.
                ESTDB = SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & ESTDB
                ' The last four characters of TRANDB are appended to the estimate code. Example:
                ' server SRV, code EST and TRANDB ABC2324 give "SRV.EST2324.Dbo.", which is then
                ' used as a table prefix.
                ESTDB = ESTDB & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If
        ' StrBr first collects branch codes from CboBranch, and StrTBr receives the finished
        ' T.branch condition. StrIBr later holds the issue-branch condition and StrType the type
        ' condition. All of them stay unchanged for every SELECT in both passes.
        Dim StrBr As String = ""
        Dim StrTBr As String = ""
        Dim StrIBr As String = ""
        Dim StrType As String = ""
        With CboBranch
            ' This loop starts at 0 because ALL is recognised by its text rather than by its
            ' position, so an ALL item anywhere in the list is skipped.
            For I = 0 To .Items.Count - 1
                If .Items(I).Checked = True Then
                    ' Items whose first ten characters read "ALL" are skipped. If nothing else is
                    ' checked, StrBr stays empty and no branch filter is added.
                    If Trim(Mid(Trim(.Items(I).Text), 1, 10)) <> "ALL" Then
                        ' Each code is followed by a comma, so checked 'Main`3' and 'Annex`7' give
                        ' '3,7,'. Text without a backtick is read whole by Val, so a plain name
                        ' adds '0,'.
                        StrBr = StrBr & Val(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1))) & ","
                    End If
                End If
            Next
        End With
        ' An empty StrBr adds no branch condition. A list that yielded only '0,' still reaches the
        ' last branch and filters isnull(T.branch,0) in(0), which matches rows whose branch is
        ' Null or 0.
        If Trim(StrBr) = "" Then
        ElseIf Trim(StrBr) = "0" Then
        ElseIf Mid(Trim(StrBr), Len(Trim(StrBr)), 1) = "," Then
            ' This drops the trailing comma: "3,7," becomes "3,7".
            StrBr = Mid(RTrim(StrBr), 1, Len(RTrim(StrBr)) - 1)
            ' StrTBr is the branch condition that is appended to every SELECT below.
            StrTBr = " and isnull(T.branch,0) in(" & StrBr & ") "
            StrIBr = " and isnull(T.Ibranch,0) in(" & StrBr & ") "
            StrBr = " and isnull(D.branch,0) in(" & StrBr & ") "
        End If
        ' StrIBr is reset here, before CboIBranch is read, so the issue-branch condition comes
        ' only from that list.
        StrIBr = ""
        With CboIBranch
            ' Parsing matches the CboBranch loop: it starts at index 0, skips ALL items by their
            ' text, and follows each numeric code with a comma.
            For I = 0 To .Items.Count - 1
                If .Items(I).Checked = True Then
                    If Trim(Mid(Trim(.Items(I).Text), 1, 10)) <> "ALL" Then
                        StrIBr = StrIBr & Val(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1))) & ","
                    End If
                End If
            Next
        End With
        ' An issue branch is required. If only ALL or nothing is checked, the report stops here
        ' with the focus on CboIBranch.
        If Trim(StrIBr) = "" Then
            ' MsgBox is modal, so the focus moves to CboIBranch only after the message is closed.
            ' Exit Sub then returns before the view frame is shown or any SQL is built.
            MsgBox("Branch Name Empty")
            CboIBranch.Focus()
            Exit Sub
        End If
        If Trim(StrIBr) = "0" Then
            MsgBox("Branch Name Empty")
            CboIBranch.Focus()
            Exit Sub
        ElseIf Mid(Trim(StrIBr), Len(Trim(StrIBr)), 1) = "," Then
            ' Example: checked codes 2 and 5 give " and isnull(T.Ibranch,0) in(2,5) ".
            StrIBr = Mid(RTrim(StrIBr), 1, Len(RTrim(StrIBr)) - 1)
            StrIBr = " and isnull(T.Ibranch,0) in(" & StrIBr & ") "
        Else
            MsgBox("Branch Name Empty")
            CboIBranch.Focus()
            Exit Sub
        End If
        ' StrType starts empty. It becomes a condition only if at least one specific type is
        ' checked while Items(0) is not.
        StrType = ""
        With LstType
            ' Unlike the product lists, this list is not filled and nothing is checked by default.
            ' An empty list, a checked ALL or no checked items all leave StrType empty, and then
            ' no type filter is added.
            If .Items.Count > 0 Then
                If .Items(0).Checked = True Then
                Else
                    ' The loop starts at index 1, since the ALL entry at index 0 has already been
                    ' tested by the outer If.
                    For I = 1 To .Items.Count - 1
                        If .Items(I).Checked = True Then
                            If Trim(StrType) <> "" Then StrType = StrType & ","
                            ' Type codes are text, so each one is quoted and its single quotes are
                            ' doubled.
                            StrType = StrType & "'" & Replace(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1)), "'", "''") & "'"
                        End If
                    Next
                End If
            End If
        End With
        ' Example: checked 'Sale`S' and 'Return`R' give ' and isnull(T.IType,'') in('S','R') '. A
        ' checked item whose code is empty adds '', which then matches rows with a Null or empty
        ' IType.
        If Trim(StrType) <> "" Then StrType = " and isnull(T.IType,'') in(" & StrType & ") "
        '----- Control Visible
        Tbl1.Visible = False
        ' The selection table is hidden and the result area shown before the long statement is
        ' built and run. FrameView is given a fixed size at the top-left corner, and Refresh
        ' repaints it at once so it is visible while the query runs.
        Tbl2.Visible = True
        With FrameView
            .Visible = True
            .Width = 1007
            .Height = 661
            .Top = 0 : .Left = 0
            .Refresh()
        End With
        Dim CmdStr As String = ""
        Dim Cnt As Integer = 0
        ' Only TableArr(0) and TableArr(1) are written, because Cnt is never more than 1.
        Dim TableArr(100) As String
        Cnt = 0
        ' The prefix in TableArr(1) ends in ".Dbo.", so the table name can be appended to it
        ' directly. TableArr(0) is empty, so pass 0 uses unqualified tables.
        If Trim(ESTDB) <> "" Then Cnt = 1
        ' CmdStr gathers the whole statement across both passes. It must start empty so that the
        ' first SELECT of pass 0 is not preceded by 'union all'.
        CmdStr = ""
        ' Cnt is 0 or 1. Pass 0 reads the tables of the current database with an empty prefix.
        ' Pass 1 runs only when ESTDB was built and reads the same tables through that prefix.
        For I = 0 To Cnt
            ' Each pass sets its own prefix: an empty one for pass 0 and ESTDB for pass 1. Every
            ' FROM below is TableArr(I) followed directly by the table name, for example
            ' 'SRV.EST2324.Dbo.Taged' on pass 1.
            TableArr(I) = ""
            If I = 1 Then
                TableArr(I) = ESTDB
            End If
            ' The passes are joined with UNION ALL. Rows from the estimate database are appended
            ' to the rows of pass 0 without removing duplicates.
            If Trim(CmdStr) <> "" Then CmdStr = CmdStr & " union all "
            ' The INTO clause is only in the first SELECT of the first pass. SQL Server therefore
            ' builds SKTAGMINUS<Node_ID> from the whole UNION ALL, and that SELECT fixes the
            ' column names and types. Every SELECT in both passes must keep the same column count
            ' and order, because UNION ALL matches columns by position. A column added here must
            ' be added to all six SELECTs.
            CmdStr = CmdStr & " Select IUpTime,StockDate,RDate PlusDate,DATEDIFF(d,StockDate,IDate) StkAge,DATEDIFF(d,RDate,IDate) PluAge,isnull(T.DealerTagId,'') DealerTagID,T.Maker,T.WasPer,T.WasGm,T.MCGm,T.MCFix,recissno,salesman,IDate RDate,De,TagId,Pieces,GrsWeight,NetWeight,LessWeight,RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath " & IIf(I = 0, " into " & RepTranDB & ".Dbo.SKTAGMINUS" & Trim(Node_ID) & " ", "") & " from " & TableArr(I) & "Taged T with (nolock) where Idate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            ' Node_Id is matched only when typed. A blank box leaves rows of every node.
            If Trim(TxtNode_Id.Text) <> "" Then CmdStr = CmdStr & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
            ' In the Taged SELECT just built, StkAge and PluAge are DATEDIFF(d, ..., IDate), so a
            ' stock date ten days before the issue date gives 10. IDate is output a second time
            ' under the name RDate, to line up with the RDate of the loose-stock rows. GUsrFilter
            ' refers to T.SubCode, so every SELECT must keep the alias T.
            CmdStr += GUsrFilter
            ' A single "." in the order box means any non-blank order or repair number. Any other
            ' text must match exactly.
            If Trim(CboOrderNo.Text) = "." Then
                CmdStr += " and isnull(T.orderrepairno,'')<>'' "
            ElseIf Trim(CboOrderNo.Text) <> "" Then
                ' A typed order number is compared exactly after trimming, with single quotes
                ' doubled, so O'12 becomes 'O''12'. It is ANDed with the TxtOrdRepNo test further
                ' down.
                CmdStr += " and isnull(T.orderrepairno,'')='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' "
            End If
            ' The with-HUID option keeps rows whose DealerTagID is set and differs from TagID. The
            ' without-HUID option keeps rows where it is blank or equal to TagID. When neither is
            ' checked, both kinds are kept.
            If RadioHUID.Checked = True Then
                CmdStr += " and isnull(T.DealerTagID,'')<>'' and isnull(T.DealerTagID,'')<>isnull(T.TagID,'')"
            ElseIf RadioWOHUID.Checked = True Then
                CmdStr += " and (isnull(T.DealerTagID,'')='' or isnull(T.DealerTagID,'')=isnull(T.TagID,''))"
            End If
            ' StrType is empty unless specific types were checked, and then this adds nothing.
            CmdStr = CmdStr + StrType
            ' The tagged and non-tagged options filter on the SubProduct Taged flag, where a Null
            ' flag counts as not tagged. When neither is checked, both kinds are kept.
            If RadioTaged.Checked = True Then
                ' This uses T.SubCode in(...) without isnull, so a row with a Null SubCode passes
                ' neither the tagged nor the non-tagged test, while GUsrFilter treats a Null
                ' SubCode as 0.
                CmdStr = CmdStr & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')='Y') "
            ElseIf RadioNonTaged.Checked = True Then
                CmdStr = CmdStr & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')<>'Y') "
            End If
            ' The code after the backtick is used only when it is greater than 0. A code of 0 or
            ' text that is not numeric adds no size filter.
            If Trim(CboSize.Text) <> "" Then
                ' Example: 'Size 7`3' gives SizeCode=3. The same text is parsed twice, once for
                ' the test and once for the value.
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    CmdStr += " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                ' Tag type follows the size rule: the code after the backtick must be above 0, so
                ' 'Fancy`2' gives TagType=2.
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    CmdStr += " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                ' The counter filter applies only when the text has a backtick. Free text typed
                ' without one adds no filter.
                If InStr(Trim(CboPCounter.Text), "`") > 0 Then
                    ' The counter code is treated as a stock group code. 'Counter`5' keeps rows
                    ' whose SubCode belongs to a product in a product group with StockGroupCode=5,
                    ' and a code that is not numeric becomes 0. No Active tests are made in this
                    ' chain, and it applies on top of GUsrFilter.
                    CmdStr += " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product with (nolock) where ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & "))) "
                End If
            End If
            ' "ALL" or a blank party adds no maker filter, and neither does a code that is not
            ' positive.
            If Trim(CmbParty.Text) <> "ALL" And Trim(CmbParty.Text) <> "" Then
                ' 'ALL' and blank are tested before parsing. A party text without a backtick is
                ' read whole by Val, so a name that starts with letters gives 0 and adds no maker
                ' filter.
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    CmdStr += " and isnull(t.Maker,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                End If
            End If
            ' The bill type is compared as quoted text, with single quotes doubled.
            If Trim(CboBillType.Text) <> "" And Trim(CboBillType.Text) <> "ALL" Then
                ' This is ANDed with StrType, so a bill type outside the checked types gives no
                ' rows. There is no isnull here, so rows with a Null IType never match a chosen
                ' bill type.
                CmdStr += " and t.IType='" & Replace(Trim(CboBillType.Text), "'", "''") & "' "
            End If
            ' StrTBr is empty unless specific branches were checked in CboBranch.
            CmdStr += StrTBr
            ' StrIBr is never empty at this point, because the issue-branch check above exits when
            ' nothing usable was chosen. Every SELECT is therefore limited to the chosen issue
            ' branches.
            CmdStr += StrIBr
            ' Any lot number other than 0 filters, including a negative one.
            If Val(CboLot.Text) <> 0 Then
                ' CboLot is read with Val on the whole text, without the backtick split the other
                ' combos use, so the lot number must lead the text. '25' gives lotno=25, while
                ' 'Lot`25' gives 0 and no filter.
                CmdStr += " and isnull(t.lotno,0)=" & Val(CboLot.Text)
            End If
            ' This filter applies only when both boxes are above 0. Both bounds apply to GrsWeight
            ' and are inclusive: TxtGrsWt gives the lower bound and TxtNetWt the upper.
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                ' Example: 10 and 12.5 give 'between 10 and 12.5'. If the lower box is greater
                ' than the upper one, Between matches nothing, and with only one box filled there
                ' is no weight filter at all.
                CmdStr += " and isnull(t.GrsWeight,0)" & " between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
            End If
            ' Each value box filters by exact equality only when its value is above 0, so blank or
            ' 0 means no filter. Val reads only up to the first character that is not numeric and
            ' accepts only '.' as a decimal separator. Example: "12.5g" gives 12.5 and "12,5"
            ' gives 12.
            If Val(TxtTotDiaAmt.Text) > 0 Then
                CmdStr += " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                CmdStr += " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                CmdStr += " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
            End If
            If Val(TxtTotStWt.Text) > 0 Then
                CmdStr += " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
            End If
            If Trim(TxtOrdRepNo.Text) <> "" Then
                ' This test and the CboOrderNo test above both restrict OrderRepairNo. When both
                ' are filled, they must agree for any row to remain.
                CmdStr += " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
            End If
            If Trim(TxtTagID.Text) <> "" Then
                ' The whole box is matched as one TagID. A comma inside it does not split it into
                ' several tags.
                CmdStr += " and isnull(t.TagID,'') in('" & Replace(Trim(TxtTagID.Text), "'", "''") & "') "
            End If
            ' Two tag numbers give an inclusive range. A single one gives an exact match,
            ' whichever box holds it.
            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                ' Example: From 100 and To 120 give 'between 100 and 120'. From 120 and To 100
                ' give no rows, because Between needs the lower value first.
                CmdStr += " and isnull(t.tagno,0)" & " between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
            ElseIf Val(TxtFrTagNo.Text) > 0 Then
                CmdStr += " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
            ElseIf Val(TxtToTagNo.Text) > 0 Then
                CmdStr += " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
            End If
            If Val(TxtLessWt.Text) > 0 Then
                CmdStr += " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
            End If
            If Val(TxtRate.Text) > 0 Then
                ' TxtRate is compared with MarketRate, while RateId is only selected and never
                ' filtered.
                CmdStr += " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
            End If

            ' Wastage, making charge and hallmark values follow the same rule: above 0 means an
            ' exact match, anything else means no filter.
            If Val(TxtWasFix.Text) > 0 Then
                CmdStr += " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
            End If
            If Val(TxtWasPer.Text) > 0 Then
                CmdStr += " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
            End If
            If Val(TxtWasPcs.Text) > 0 Then
                CmdStr += " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
            End If
            If Val(TxtWasgm.Text) > 0 Then
                CmdStr += " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
            End If
            If Val(TxtMCfix.Text) > 0 Then
                CmdStr += " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
            End If
            If Val(TxtMCper.Text) > 0 Then
                CmdStr += " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
            End If
            If Val(TxtMCpcs.Text) > 0 Then
                CmdStr += " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
            End If
            If Val(TxtMCgm.Text) > 0 Then
                CmdStr += " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
            End If

            If Val(TxtHMfix.Text) > 0 Then
                CmdStr += " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
            End If
            If Val(TxtHMper.Text) > 0 Then
                CmdStr += " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
            End If
            If Val(TxtHMpcs.Text) > 0 Then
                CmdStr += " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
            End If
            If Val(TxtHMgm.Text) > 0 Then
                CmdStr += " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
            End If

            ' Loose stock is read by receipt date RDate, not by IDate, and only issue rows
            ' (RecIss='I') are taken. There is no stock date here, so the stock and plus dates and
            ' both ages are Null. UpTime is aliased to IUpTime to line up with the tag rows.
            CmdStr = CmdStr + " union all Select UpTime IUpTime,Null StockDate,Null PlusDate,Null StkAge,Null PluAge,isnull(T.DealerTagId,'') DealerTagID,T.Maker,T.WasPer,T.WasGm,T.MCGm,T.MCFix,recissno,salesman,RDate,De,TagId,Pieces,GrsWeight,NetWeight,LessWeight,RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & TableArr(I) & "NonTaged T with (nolock) where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(I > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I' "
            ' Every SELECT in the UNION ALL has its own WHERE, so the Node_Id test and all the
            ' filters that follow are repeated for NonTaged. A filter changed in one block has to
            ' be changed in all six to keep the parts consistent. The conditions are all joined
            ' with AND, so their order does not matter.
            If Trim(TxtNode_Id.Text) <> "" Then CmdStr = CmdStr & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
            CmdStr += GUsrFilter
            If Trim(CboOrderNo.Text) = "." Then
                CmdStr += " and isnull(T.orderrepairno,'')<>'' "
            ElseIf Trim(CboOrderNo.Text) <> "" Then
                CmdStr += " and isnull(T.orderrepairno,'')='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' "
            End If
            ' The HUID choice applies to loose stock in the same way, on its own DealerTagID and
            ' TagID columns.
            If RadioHUID.Checked = True Then
                CmdStr += " and isnull(T.DealerTagID,'')<>'' and isnull(T.DealerTagID,'')<>isnull(T.TagID,'')"
            ElseIf RadioWOHUID.Checked = True Then
                CmdStr += " and (isnull(T.DealerTagID,'')='' or isnull(T.DealerTagID,'')=isnull(T.TagID,''))"
            End If
            CmdStr = CmdStr + StrType
            ' Tagged and non-tagged refer to the sub-product flag, so NonTaged rows are still kept
            ' under the tagged option when their sub-product is flagged 'Y'.
            If RadioTaged.Checked = True Then
                CmdStr = CmdStr & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')='Y') "
            ElseIf RadioNonTaged.Checked = True Then
                CmdStr = CmdStr & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')<>'Y') "
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    CmdStr += " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    CmdStr += " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If InStr(Trim(CboPCounter.Text), "`") > 0 Then
                    CmdStr += " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product with (nolock) where ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & "))) "
                End If
            End If
            If Trim(CmbParty.Text) <> "ALL" And Trim(CmbParty.Text) <> "" Then
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    CmdStr += " and isnull(t.Maker,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                End If
            End If
            If Trim(CboBillType.Text) <> "" And Trim(CboBillType.Text) <> "ALL" Then
                CmdStr += " and t.IType='" & Replace(Trim(CboBillType.Text), "'", "''") & "' "
            End If
            CmdStr += StrTBr
            ' StrIBr is always added, so each of the six tables is queried on its Ibranch column.
            CmdStr += StrIBr
            If Val(CboLot.Text) <> 0 Then
                CmdStr += " and isnull(t.lotno,0)=" & Val(CboLot.Text)
            End If
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                CmdStr += " and isnull(t.GrsWeight,0)" & " between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
            End If
            If Val(TxtTotDiaAmt.Text) > 0 Then
                CmdStr += " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                CmdStr += " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                CmdStr += " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
            End If
            If Val(TxtTotStWt.Text) > 0 Then
                CmdStr += " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
            End If
            If Trim(TxtOrdRepNo.Text) <> "" Then
                CmdStr += " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
            End If
            If Trim(TxtTagID.Text) <> "" Then
                CmdStr += " and isnull(t.TagID,'') in('" & Replace(Trim(TxtTagID.Text), "'", "''") & "') "
            End If
            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                CmdStr += " and isnull(t.tagno,0)" & " between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
            ElseIf Val(TxtFrTagNo.Text) > 0 Then
                CmdStr += " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
            ElseIf Val(TxtToTagNo.Text) > 0 Then
                CmdStr += " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
            End If
            If Val(TxtLessWt.Text) > 0 Then
                CmdStr += " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
            End If
            If Val(TxtRate.Text) > 0 Then
                CmdStr += " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
            End If

            If Val(TxtWasFix.Text) > 0 Then
                CmdStr += " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
            End If
            If Val(TxtWasPer.Text) > 0 Then
                CmdStr += " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
            End If
            If Val(TxtWasPcs.Text) > 0 Then
                CmdStr += " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
            End If
            If Val(TxtWasgm.Text) > 0 Then
                CmdStr += " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
            End If
            If Val(TxtMCfix.Text) > 0 Then
                CmdStr += " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
            End If
            If Val(TxtMCper.Text) > 0 Then
                CmdStr += " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
            End If
            If Val(TxtMCpcs.Text) > 0 Then
                CmdStr += " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
            End If
            If Val(TxtMCgm.Text) > 0 Then
                CmdStr += " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
            End If

            If Val(TxtHMfix.Text) > 0 Then
                CmdStr += " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
            End If
            If Val(TxtHMper.Text) > 0 Then
                CmdStr += " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
            End If
            If Val(TxtHMpcs.Text) > 0 Then
                CmdStr += " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
            End If
            If Val(TxtHMgm.Text) > 0 Then
                CmdStr += " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
            End If

            ' Tag stone rows of type 'T' are grouped per tag and summed into the stone columns,
            ' and the diamond columns stay 0. Pieces and weights are 0 here, so summing the table
            ' takes tag weight and pieces only from the Taged rows.
            CmdStr = CmdStr + " union all Select min(IUpTime) IUpTime,min(StockDate) StockDate,min(RDate) PlusDate,DATEDIFF(d,min(StockDate),IDate) StkAge,DATEDIFF(d,min(RDate),IDate) PluAge,isnull(T.DealerTagId,'') DealerTagID,T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,recissno,salesman,IDate RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & TableArr(I) & "TagStone T with (nolock) where isnull(DiaStone,'')='T' and Idate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            ' In the grouped stone parts, the Node_Id test and every filter after it go into the
            ' WHERE, before the GROUP BY that closes the part. They therefore act on single stone
            ' rows, not on the per-tag sums.
            If Trim(TxtNode_Id.Text) <> "" Then CmdStr = CmdStr & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
            ' Example of the grouping: two stone rows for one tag, with the same grouped columns
            ' and stocked 20 and 12 days before the issue, form one group. min(StockDate) takes
            ' the earlier date, so StkAge is 20.
            CmdStr += GUsrFilter
            If Trim(CboOrderNo.Text) = "." Then
                CmdStr += " and isnull(T.orderrepairno,'')<>'' "
            ElseIf Trim(CboOrderNo.Text) <> "" Then
                CmdStr += " and isnull(T.orderrepairno,'')='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' "
            End If
            If RadioHUID.Checked = True Then
                CmdStr += " and isnull(T.DealerTagID,'')<>'' and isnull(T.DealerTagID,'')<>isnull(T.TagID,'')"
            ElseIf RadioWOHUID.Checked = True Then
                CmdStr += " and (isnull(T.DealerTagID,'')='' or isnull(T.DealerTagID,'')=isnull(T.TagID,''))"
            End If
            CmdStr = CmdStr + StrType
            If RadioTaged.Checked = True Then
                CmdStr = CmdStr & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')='Y') "
            ElseIf RadioNonTaged.Checked = True Then
                CmdStr = CmdStr & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')<>'Y') "
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    CmdStr += " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    CmdStr += " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If InStr(Trim(CboPCounter.Text), "`") > 0 Then
                    CmdStr += " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product with (nolock) where ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & "))) "
                End If
            End If
            If Trim(CmbParty.Text) <> "ALL" And Trim(CmbParty.Text) <> "" Then
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    CmdStr += " and isnull(t.Maker,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                End If
            End If
            If Trim(CboBillType.Text) <> "" And Trim(CboBillType.Text) <> "ALL" Then
                CmdStr += " and t.IType='" & Replace(Trim(CboBillType.Text), "'", "''") & "' "
            End If
            CmdStr += StrTBr
            CmdStr += StrIBr
            If Val(CboLot.Text) <> 0 Then
                CmdStr += " and isnull(t.lotno,0)=" & Val(CboLot.Text)
            End If
            ' The weight range is tested on each stone row's own GrsWeight, while the GrsWeight
            ' output by this part is always 0.
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                CmdStr += " and isnull(t.GrsWeight,0)" & " between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
            End If
            If Val(TxtTotDiaAmt.Text) > 0 Then
                CmdStr += " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                CmdStr += " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                CmdStr += " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
            End If
            ' TxtTotStWt is compared with each stone row's StoneWt before summing, not with the
            ' summed StnWt of the tag.
            If Val(TxtTotStWt.Text) > 0 Then
                CmdStr += " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
            End If
            If Trim(TxtOrdRepNo.Text) <> "" Then
                CmdStr += " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
            End If
            If Trim(TxtTagID.Text) <> "" Then
                CmdStr += " and isnull(t.TagID,'') in('" & Replace(Trim(TxtTagID.Text), "'", "''") & "') "
            End If
            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                CmdStr += " and isnull(t.tagno,0)" & " between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
            ElseIf Val(TxtFrTagNo.Text) > 0 Then
                CmdStr += " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
            ElseIf Val(TxtToTagNo.Text) > 0 Then
                CmdStr += " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
            End If
            If Val(TxtLessWt.Text) > 0 Then
                CmdStr += " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
            End If
            If Val(TxtRate.Text) > 0 Then
                CmdStr += " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
            End If

            If Val(TxtWasFix.Text) > 0 Then
                CmdStr += " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
            End If
            If Val(TxtWasPer.Text) > 0 Then
                CmdStr += " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
            End If
            If Val(TxtWasPcs.Text) > 0 Then
                CmdStr += " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
            End If
            If Val(TxtWasgm.Text) > 0 Then
                CmdStr += " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
            End If
            If Val(TxtMCfix.Text) > 0 Then
                CmdStr += " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
            End If
            If Val(TxtMCper.Text) > 0 Then
                CmdStr += " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
            End If
            If Val(TxtMCpcs.Text) > 0 Then
                CmdStr += " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
            End If
            If Val(TxtMCgm.Text) > 0 Then
                CmdStr += " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
            End If

            If Val(TxtHMfix.Text) > 0 Then
                CmdStr += " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
            End If
            If Val(TxtHMper.Text) > 0 Then
                CmdStr += " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
            End If
            If Val(TxtHMpcs.Text) > 0 Then
                CmdStr += " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
            End If
            If Val(TxtHMgm.Text) > 0 Then
                CmdStr += " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
            End If

            ' Every column that is selected and not aggregated has to appear in this GROUP BY. A
            ' column added to the SELECT above needs to be added here as well, or the statement
            ' fails.
            CmdStr += " group by isnull(T.DealerTagId,''),T.Maker,recissno,salesman,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            ' This is the same grouping for DiaStone='D'. The sums go into the diamond columns and
            ' the stone columns stay 0, so one tag can give one stone row and one diamond row.
            CmdStr = CmdStr + " union all Select min(IUpTime) IUpTime,min(StockDate) StockDate,min(RDate) PlusDate,DATEDIFF(d,min(StockDate),IDate) StkAge,DATEDIFF(d,min(RDate),IDate) PluAge,isnull(T.DealerTagId,'') DealerTagID,T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,recissno,salesman,IDate RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & TableArr(I) & "TagStone T with (nolock) where isnull(DiaStone,'')='D' and  Idate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            ' The diamond part repeats the full filter set of the stone part. Only the DiaStone
            ' value 'D' in its WHERE and the columns that receive the sums differ.
            If Trim(TxtNode_Id.Text) <> "" Then CmdStr = CmdStr & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
            CmdStr += GUsrFilter
            If Trim(CboOrderNo.Text) = "." Then
                CmdStr += " and isnull(T.orderrepairno,'')<>'' "
            ElseIf Trim(CboOrderNo.Text) <> "" Then
                CmdStr += " and isnull(T.orderrepairno,'')='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' "
            End If
            If RadioHUID.Checked = True Then
                CmdStr += " and isnull(T.DealerTagID,'')<>'' and isnull(T.DealerTagID,'')<>isnull(T.TagID,'')"
            ElseIf RadioWOHUID.Checked = True Then
                CmdStr += " and (isnull(T.DealerTagID,'')='' or isnull(T.DealerTagID,'')=isnull(T.TagID,''))"
            End If
            CmdStr = CmdStr + StrType
            If RadioTaged.Checked = True Then
                CmdStr = CmdStr & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')='Y') "
            ElseIf RadioNonTaged.Checked = True Then
                CmdStr = CmdStr & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')<>'Y') "
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    CmdStr += " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    CmdStr += " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If InStr(Trim(CboPCounter.Text), "`") > 0 Then
                    CmdStr += " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product with (nolock) where ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & "))) "
                End If
            End If
            If Trim(CmbParty.Text) <> "ALL" And Trim(CmbParty.Text) <> "" Then
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    CmdStr += " and isnull(t.Maker,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                End If
            End If
            If Trim(CboBillType.Text) <> "" And Trim(CboBillType.Text) <> "ALL" Then
                CmdStr += " and t.IType='" & Replace(Trim(CboBillType.Text), "'", "''") & "' "
            End If
            CmdStr += StrTBr
            CmdStr += StrIBr
            If Val(CboLot.Text) <> 0 Then
                CmdStr += " and isnull(t.lotno,0)=" & Val(CboLot.Text)
            End If
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                CmdStr += " and isnull(t.GrsWeight,0)" & " between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
            End If
            If Val(TxtTotDiaAmt.Text) > 0 Then
                CmdStr += " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                CmdStr += " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                CmdStr += " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
            End If
            If Val(TxtTotStWt.Text) > 0 Then
                CmdStr += " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
            End If
            If Trim(TxtOrdRepNo.Text) <> "" Then
                CmdStr += " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
            End If
            If Trim(TxtTagID.Text) <> "" Then
                CmdStr += " and isnull(t.TagID,'') in('" & Replace(Trim(TxtTagID.Text), "'", "''") & "') "
            End If
            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                CmdStr += " and isnull(t.tagno,0)" & " between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
            ElseIf Val(TxtFrTagNo.Text) > 0 Then
                CmdStr += " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
            ElseIf Val(TxtToTagNo.Text) > 0 Then
                CmdStr += " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
            End If
            If Val(TxtLessWt.Text) > 0 Then
                CmdStr += " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
            End If
            If Val(TxtRate.Text) > 0 Then
                CmdStr += " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
            End If

            If Val(TxtWasFix.Text) > 0 Then
                CmdStr += " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
            End If
            If Val(TxtWasPer.Text) > 0 Then
                CmdStr += " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
            End If
            If Val(TxtWasPcs.Text) > 0 Then
                CmdStr += " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
            End If
            If Val(TxtWasgm.Text) > 0 Then
                CmdStr += " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
            End If
            If Val(TxtMCfix.Text) > 0 Then
                CmdStr += " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
            End If
            If Val(TxtMCper.Text) > 0 Then
                CmdStr += " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
            End If
            If Val(TxtMCpcs.Text) > 0 Then
                CmdStr += " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
            End If
            If Val(TxtMCgm.Text) > 0 Then
                CmdStr += " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
            End If

            If Val(TxtHMfix.Text) > 0 Then
                CmdStr += " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
            End If
            If Val(TxtHMper.Text) > 0 Then
                CmdStr += " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
            End If
            If Val(TxtHMpcs.Text) > 0 Then
                CmdStr += " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
            End If
            If Val(TxtHMgm.Text) > 0 Then
                CmdStr += " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
            End If
            ' SQL Server does not accept SELECT aliases in GROUP BY, so RDate here is the table's
            ' own RDate, not the IDate aliased as RDate above. Diamond rows of one tag with
            ' different RDate values therefore stay in separate output rows.
            CmdStr += " group by isnull(T.DealerTagId,''),T.Maker,recissno,salesman,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

            ' Loose stone rows use RDate and RecIss='I' like NonTaged. The BckUp<>'Y' condition is
            ' added only on the estimate pass (I>0), in this part and in NonTaged, and never on
            ' the tag tables.
            CmdStr = CmdStr + " union all Select min(UpTime) IUpTime,Null StockDate,Null PlusDate,Null StkAge,Null PluAge,isnull(T.DealerTagId,'') DealerTagID,T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,recissno,salesman,RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & TableArr(I) & "NonTagStone T with (nolock) where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(I > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I' "
            ' Loose-stone rows output Null for StockDate, PlusDate and both ages, the same shape
            ' as NonTaged rows, and min(UpTime) fills IUpTime for each group.
            If Trim(TxtNode_Id.Text) <> "" Then CmdStr = CmdStr & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
            CmdStr += GUsrFilter
            If Trim(CboOrderNo.Text) = "." Then
                CmdStr += " and isnull(T.orderrepairno,'')<>'' "
            ElseIf Trim(CboOrderNo.Text) <> "" Then
                CmdStr += " and isnull(T.orderrepairno,'')='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' "
            End If
            If RadioHUID.Checked = True Then
                CmdStr += " and isnull(T.DealerTagID,'')<>'' and isnull(T.DealerTagID,'')<>isnull(T.TagID,'')"
            ElseIf RadioWOHUID.Checked = True Then
                CmdStr += " and (isnull(T.DealerTagID,'')='' or isnull(T.DealerTagID,'')=isnull(T.TagID,''))"
            End If
            CmdStr = CmdStr + StrType
            If RadioTaged.Checked = True Then
                CmdStr = CmdStr & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')='Y') "
            ElseIf RadioNonTaged.Checked = True Then
                CmdStr = CmdStr & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')<>'Y') "
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    CmdStr += " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    CmdStr += " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If InStr(Trim(CboPCounter.Text), "`") > 0 Then
                    CmdStr += " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product with (nolock) where ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & "))) "
                End If
            End If
            If Trim(CmbParty.Text) <> "ALL" And Trim(CmbParty.Text) <> "" Then
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    CmdStr += " and isnull(t.Maker,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                End If
            End If
            If Trim(CboBillType.Text) <> "" And Trim(CboBillType.Text) <> "ALL" Then
                CmdStr += " and t.IType='" & Replace(Trim(CboBillType.Text), "'", "''") & "' "
            End If
            CmdStr += StrTBr
            CmdStr += StrIBr
            If Val(CboLot.Text) <> 0 Then
                CmdStr += " and isnull(t.lotno,0)=" & Val(CboLot.Text)
            End If
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                CmdStr += " and isnull(t.GrsWeight,0)" & " between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
            End If
            If Val(TxtTotDiaAmt.Text) > 0 Then
                CmdStr += " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                CmdStr += " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                CmdStr += " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
            End If
            If Val(TxtTotStWt.Text) > 0 Then
                CmdStr += " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
            End If
            If Trim(TxtOrdRepNo.Text) <> "" Then
                CmdStr += " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
            End If
            If Trim(TxtTagID.Text) <> "" Then
                CmdStr += " and isnull(t.TagID,'') in('" & Replace(Trim(TxtTagID.Text), "'", "''") & "') "
            End If
            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                CmdStr += " and isnull(t.tagno,0)" & " between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
            ElseIf Val(TxtFrTagNo.Text) > 0 Then
                CmdStr += " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
            ElseIf Val(TxtToTagNo.Text) > 0 Then
                CmdStr += " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
            End If
            If Val(TxtLessWt.Text) > 0 Then
                CmdStr += " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
            End If
            If Val(TxtRate.Text) > 0 Then
                CmdStr += " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
            End If

            If Val(TxtWasFix.Text) > 0 Then
                CmdStr += " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
            End If
            If Val(TxtWasPer.Text) > 0 Then
                CmdStr += " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
            End If
            If Val(TxtWasPcs.Text) > 0 Then
                CmdStr += " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
            End If
            If Val(TxtWasgm.Text) > 0 Then
                CmdStr += " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
            End If
            If Val(TxtMCfix.Text) > 0 Then
                CmdStr += " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
            End If
            If Val(TxtMCper.Text) > 0 Then
                CmdStr += " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
            End If
            If Val(TxtMCpcs.Text) > 0 Then
                CmdStr += " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
            End If
            If Val(TxtMCgm.Text) > 0 Then
                CmdStr += " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
            End If

            If Val(TxtHMfix.Text) > 0 Then
                CmdStr += " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
            End If
            If Val(TxtHMper.Text) > 0 Then
                CmdStr += " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
            End If
            If Val(TxtHMpcs.Text) > 0 Then
                CmdStr += " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
            End If
            If Val(TxtHMgm.Text) > 0 Then
                CmdStr += " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
            End If
            ' Here the output RDate is the table's own RDate, so the grouping column and the
            ' output column are the same.
            CmdStr += " group by isnull(T.DealerTagId,'') ,T.Maker,recissno,salesman,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

            ' This is the last of the six parts: diamond sums from loose stones. Its column list
            ' must stay aligned with the first SELECT of pass 0, which fixed the table's columns
            ' through INTO.
            CmdStr = CmdStr + " union all Select min(UpTime) IUpTime,Null StockDate,Null PlusDate,Null StkAge,Null PluAge,isnull(T.DealerTagId,'') DealerTagID,T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,recissno,salesman,RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & TableArr(I) & "NonTagStone T with (nolock) where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' " & IIf(I > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I' "
            If Trim(TxtNode_Id.Text) <> "" Then CmdStr = CmdStr & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
            CmdStr += GUsrFilter
            If Trim(CboOrderNo.Text) = "." Then
                CmdStr += " and isnull(T.orderrepairno,'')<>'' "
            ElseIf Trim(CboOrderNo.Text) <> "" Then
                CmdStr += " and isnull(T.orderrepairno,'')='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' "
            End If
            If RadioHUID.Checked = True Then
                CmdStr += " and isnull(T.DealerTagID,'')<>'' and isnull(T.DealerTagID,'')<>isnull(T.TagID,'')"
            ElseIf RadioWOHUID.Checked = True Then
                CmdStr += " and (isnull(T.DealerTagID,'')='' or isnull(T.DealerTagID,'')=isnull(T.TagID,''))"
            End If
            CmdStr = CmdStr + StrType
            If RadioTaged.Checked = True Then
                CmdStr = CmdStr & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')='Y') "
            ElseIf RadioNonTaged.Checked = True Then
                CmdStr = CmdStr & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')<>'Y') "
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    CmdStr += " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    CmdStr += " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If InStr(Trim(CboPCounter.Text), "`") > 0 Then
                    CmdStr += " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product with (nolock) where ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & "))) "
                End If
            End If
            If Trim(CmbParty.Text) <> "ALL" And Trim(CmbParty.Text) <> "" Then
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    CmdStr += " and isnull(t.Maker,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                End If
            End If
            If Trim(CboBillType.Text) <> "" And Trim(CboBillType.Text) <> "ALL" Then
                CmdStr += " and t.IType='" & Replace(Trim(CboBillType.Text), "'", "''") & "' "
            End If
            CmdStr += StrTBr
            CmdStr += StrIBr
            If Val(CboLot.Text) <> 0 Then
                CmdStr += " and isnull(t.lotno,0)=" & Val(CboLot.Text)
            End If
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                CmdStr += " and isnull(t.GrsWeight,0)" & " between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
            End If
            If Val(TxtTotDiaAmt.Text) > 0 Then
                CmdStr += " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                CmdStr += " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                CmdStr += " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
            End If
            If Val(TxtTotStWt.Text) > 0 Then
                CmdStr += " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
            End If
            If Trim(TxtOrdRepNo.Text) <> "" Then
                CmdStr += " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
            End If
            If Trim(TxtTagID.Text) <> "" Then
                CmdStr += " and isnull(t.TagID,'') in('" & Replace(Trim(TxtTagID.Text), "'", "''") & "') "
            End If
            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                CmdStr += " and isnull(t.tagno,0)" & " between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
            ElseIf Val(TxtFrTagNo.Text) > 0 Then
                CmdStr += " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
            ElseIf Val(TxtToTagNo.Text) > 0 Then
                CmdStr += " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
            End If
            If Val(TxtLessWt.Text) > 0 Then
                CmdStr += " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
            End If
            If Val(TxtRate.Text) > 0 Then
                CmdStr += " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
            End If

            If Val(TxtWasFix.Text) > 0 Then
                CmdStr += " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
            End If
            If Val(TxtWasPer.Text) > 0 Then
                CmdStr += " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
            End If
            If Val(TxtWasPcs.Text) > 0 Then
                CmdStr += " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
            End If
            If Val(TxtWasgm.Text) > 0 Then
                CmdStr += " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
            End If
            If Val(TxtMCfix.Text) > 0 Then
                CmdStr += " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
            End If
            If Val(TxtMCper.Text) > 0 Then
                CmdStr += " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
            End If
            If Val(TxtMCpcs.Text) > 0 Then
                CmdStr += " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
            End If
            If Val(TxtMCgm.Text) > 0 Then
                CmdStr += " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
            End If

            If Val(TxtHMfix.Text) > 0 Then
                CmdStr += " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
            End If
            If Val(TxtHMper.Text) > 0 Then
                CmdStr += " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
            End If
            If Val(TxtHMpcs.Text) > 0 Then
                CmdStr += " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
            End If
            If Val(TxtHMgm.Text) > 0 Then
                CmdStr += " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
            End If
            ' When the loop ends, CmdStr holds six SELECTs for the current database and, if ESTDB
            ' was built, six more for the estimate database, all under the one INTO.
            CmdStr += " group by isnull(T.DealerTagId,''),T.Maker,recissno,salesman,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
        Next

        ' SELECT INTO fails if SKTAGMINUS<Node_ID> already exists, and SKCLEAR is called on that
        ' name before SKCREATE runs the statement. The INTO clause names RepTranDB explicitly, so
        ' the table can sit in a different database from the one TranCon opens.
        SKCLEAR("SKTAGMINUS" & Trim(Node_ID), RepTranCon)
        ' The statement goes to SKCREATE with TranCon. MAINDB and ESTDB tables are named with
        ' their database and schema, but the pass-0 tables have no prefix, so they are read from
        ' whichever database TranCon opens.
        SKCREATE(CmdStr, TranCon)
        ' This is called only after the statement has run, so the table is filled when the view
        ' opens.
        ViewsSRRA4("")
    End Sub
End Class
