' Handles the View button by turning the form's filter controls into SQL conditions and running
' one UNION ALL statement over tag rows in Taged and over stone ('T') and diamond ('D') rows in
' TagStone whose IDate falls in the chosen range. The product hierarchy, branch, type and numeric
' filters are built once as WHERE fragments and then pasted into each SELECT, so every branch of
' the union has the same filters. The first SELECT carries an INTO clause, which puts the whole
' union into a per-node table SKTAGMINUS<Node_ID> in RepTranDB. When an estimate server parameter
' is set, the same three selects are repeated against that server's tables. The table name is
' passed to SKCLEAR, the statement goes to SKCREATE on TranCon, and ViewsSRRA4 runs only if
' creation succeeds; a missing required selection stops the handler with a message before any SQL
' is built.
Imports System.Data.sqlclient
Imports System.Drawing.Printing
Partial Public Class FrmTagedStockClear
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Order matters here: the filter lists are normalised first, then the hierarchy, branch and
    ''' type fragments are built, and only then the query loop runs. Each Exit Sub on a validation
    ''' message leaves the form unchanged and sends no SQL.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim n As Integer
        Dim PlusSub As String = ""
        Dim SMetalStr As String = ""
        Dim Str As String
        Dim I As Integer
        ' Each of the five hierarchy lists gets the same treatment, so that Items(0) can be read
        ' safely in the nested checks below.
        With LstMetal
            ' An empty list gets one column and a single "ALL" item, so index 0 exists even if the
            ' list was never filled.
            If .Items.Count <= 0 Then
                .Columns.Add("", 125, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            ' With nothing checked, "ALL" is ticked, which means "no filter at this level" rather
            ' than an error.
            If .CheckedItems.Count <= 0 Then
                .Items(0).Checked = True
            End If
        End With
        With LstStockGroup
            If .Items.Count <= 0 Then
                .Columns.Add("", 220, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then
                .Items(0).Checked = True
            End If
        End With
        With LstProductGroup
            If .Items.Count <= 0 Then
                .Columns.Add("", 220, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then
                .Items(0).Checked = True
            End If
        End With
        With LstProName
            If .Items.Count <= 0 Then
                .Columns.Add("", 220, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then
                .Items(0).Checked = True
            End If
        End With
        With LstSubProName
            If .Items.Count <= 0 Then
                .Columns.Add("", 220, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then
                .Items(0).Checked = True
            End If
        End With
        ' The most specific level that is not on "ALL" decides the filter: sub-product first, then
        ' product, product group, stock group and finally metal. Only one level's codes ever reach
        ' SMetalStr. For example, if products are picked but sub-products stay on "ALL", only the
        ' product codes are used and any metal choice is ignored.
        If LstSubProName.Items(0).Checked = True Then
            If LstProName.Items(0).Checked = True Then
                If LstProductGroup.Items(0).Checked = True Then
                    If LstStockGroup.Items(0).Checked = True Then
                        ' When every level is on "ALL", SMetalStr stays empty and only the
                        ' active-SubProduct condition plus Productfilter apply.
                        If LstMetal.Items(0).Checked = True Then
                        Else
                            ' The loop starts at 1 to skip the "ALL" item. A checked "ALL"
                            ' together with other ticks never reaches here, because the checks
                            ' above test index 0 first.
                            For I = 1 To LstMetal.Items.Count - 1
                                If LstMetal.Items(I).Checked = True Then
                                    If Trim(SMetalStr) <> "" Then
                                        SMetalStr = SMetalStr & ","
                                    End If
                                    ' Item text is read as "label`code", and the code after the
                                    ' backtick is taken. With no backtick, InStr gives 0 and Mid
                                    ' starts at 1, so the whole text is used. For example,
                                    ' "GOLD`G1" yields 'G1'. Single quotes are doubled so the code
                                    ' can sit inside a SQL string literal.
                                    SMetalStr = SMetalStr & "" & "'" & Replace(Trim(Mid(LstMetal.Items(I).Text, InStr(Trim(LstMetal.Items(I).Text), "`") + 1)), "'", "''") & "" & "'"
                                End If
                            Next
                            ' "ALL" was unchecked but no other metal is ticked, so there is
                            ' nothing to filter on and the handler stops.
                            If Trim(SMetalStr) = "" Then
                                MsgBox("Please Select Any Metal")
                                Exit Sub
                            Else
                                ' Metal codes are mapped down through Metal, StockType,
                                ' StockGroup, ProductGroup and Product to the set of Procode
                                ' values. At each level except Metal and StockType, rows with
                                ' Active='N' are left out. The result is an "and Procode in (...)"
                                ' fragment used inside the SubProduct subquery built below.
                                SMetalStr = " and isnull(Procode,0) in(Select Procode from " & MAINDB & ".Dbo.Product where isnull(Active,'')<>'N' and isnull(ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from " & MAINDB & ".Dbo.StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from " & MAINDB & ".Dbo.StockType where Metal_Code in(select Metal_Code from " & MAINDB & ".Dbo.Metal where MetalCode in(" & Trim(SMetalStr) & ")))))) "
                            End If
                        End If
                    Else
                        ' Stock group codes are collected as quoted strings, in the same way as
                        ' the metal codes.
                        For I = 1 To LstStockGroup.Items.Count - 1
                            If LstStockGroup.Items(I).Checked = True Then
                                If Trim(SMetalStr) <> "" Then
                                    SMetalStr = SMetalStr & ","
                                End If
                                SMetalStr = SMetalStr & "" & "'" & Replace(Trim(Mid(LstStockGroup.Items(I).Text, InStr(Trim(LstStockGroup.Items(I).Text), "`") + 1)), "'", "''") & "" & "'"
                            End If
                        Next
                        If Trim(SMetalStr) = "" Then
                            MsgBox("Please Select Any Stock Group")
                            Exit Sub
                        Else
                            ' Unlike the metal path, this one checks only Product for Active;
                            ' ProductGroup is matched on StockGroupCode alone.
                            SMetalStr = " and isnull(Procode,0) in(Select Procode from " & MAINDB & ".Dbo.Product where isnull(Active,'')<>'N' and isnull(ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(" & Trim(SMetalStr) & "))) "
                        End If
                    End If
                Else
                    ' Product group codes are quoted strings, and they are compared against
                    ' isnull(ProductGroupCode,0) in the Product table.
                    For I = 1 To LstProductGroup.Items.Count - 1
                        If LstProductGroup.Items(I).Checked = True Then
                            If Trim(SMetalStr) <> "" Then
                                SMetalStr = SMetalStr & ","
                            End If
                            SMetalStr = SMetalStr & "" & "'" & Replace(Trim(Mid(LstProductGroup.Items(I).Text, InStr(Trim(LstProductGroup.Items(I).Text), "`") + 1)), "'", "''") & "" & "'"
                        End If
                    Next
                    If Trim(SMetalStr) = "" Then
                        MsgBox("Please Select Any Product Group")
                        Exit Sub
                    Else
                        ' Active products in the chosen product groups make up the Procode set.
                        SMetalStr = " and isnull(Procode,0) in(Select Procode from " & MAINDB & ".Dbo.Product where isnull(Active,'')<>'N' and isnull(ProductGroupCode,0) in(" & Trim(SMetalStr) & ")) "
                    End If
                End If
            Else
                ' Product codes are numeric. Val turns the text after the backtick into a number,
                ' so no quotes are added. Text that is not numeric becomes 0.
                For I = 1 To LstProName.Items.Count - 1
                    If LstProName.Items(I).Checked = True Then
                        If Trim(SMetalStr) <> "" Then
                            SMetalStr = SMetalStr & ","
                        End If
                        ' For example, "RING`12" adds 12. A second ticked item "CHAIN`7" makes the
                        ' list "12,7".
                        SMetalStr = SMetalStr & Val(Trim(Mid(LstProName.Items(I).Text, InStr(Trim(LstProName.Items(I).Text), "`") + 1)))
                    End If
                Next
                If Trim(SMetalStr) = "" Then
                    MsgBox("Please Select Any Product")
                    Exit Sub
                Else
                    ' Filters SubProduct rows directly by Procode, without going through the group
                    ' tables.
                    SMetalStr = " and isnull(Procode,0) in(" & Trim(SMetalStr) & ") "
                End If
            End If
        Else
            ' Sub-product selection is the most specific level and overrides all the lists above
            ' it.
            For I = 1 To LstSubProName.Items.Count - 1
                If LstSubProName.Items(I).Checked = True Then
                    If Trim(SMetalStr) <> "" Then
                        SMetalStr = SMetalStr & ","
                    End If
                    ' As with products, each code is numeric through Val and the codes are joined
                    ' with commas.
                    SMetalStr = SMetalStr & Val(Trim(Mid(LstSubProName.Items(I).Text, InStr(Trim(LstSubProName.Items(I).Text), "`") + 1)))
                End If
            Next
            If Trim(SMetalStr) = "" Then
                MsgBox("Please Select Any SubProduct")
                Exit Sub
            Else
                ' This fragment filters SubProduct on its own SubCode column inside the subquery
                ' wrapped below.
                SMetalStr = " and isnull(SubCode,0) in(" & Trim(SMetalStr) & ") "
            End If
        End If
        ' PlusSub starts empty, so it now holds only the hierarchy fragment, if any.
        PlusSub = PlusSub & SMetalStr
        ' Everything is wrapped into one condition on the tag's SubCode: active sub-products,
        ' narrowed by the hierarchy fragment and then by Productfilter. The same PlusSub is
        ' appended to all three selects in the loop.
        PlusSub = " and isnull(T.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Active,'')<>'N' " & PlusSub & Productfilter & ") "
        ' SMetalStr is cleared because its contents now live in PlusSub.
        SMetalStr = ""
        ' Choosing size-wise output forces the summary option on.
        If ChkSizeWise.Checked = True Then
            Chksummary.Checked = True
        End If
        Dim Estimate_Server As String
        Estimate_Server = ""
        Estimate_Server = ""
        ' The estimate server prefix is built only when both the ESTIMATESERVER and ESTIMATECODE
        ' parameters are non-blank; otherwise it stays empty and the second pass of the loop is
        ' skipped.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            Estimate_Server = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(Estimate_Server) <> "" Then
                ' For one specific company code, a fixed estimate code is used in place of the
                ' parameter value.
                If UCase(Trim(compcode)) = "SRRE0" Then Estimate_Server = "SRRB4"
                Estimate_Server = SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & "" & Estimate_Server & ""
                ' The last four characters of TRANDB are appended: Mid from Len-3 on a 9-character
                ' name such as "SKTRN0102" starts at position 6 and gives "0102". The result has
                ' the form server.code0102.Dbo., ready to be put before a table name.
                Estimate_Server = Estimate_Server & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If
        Dim SBranchStr As String = ""
        Dim SIBranchStr As String = ""
        Dim SITypeStr As String = ""
        ' Checked items in CboBranch, other than "ALL", are collected into a comma-ended list of
        ' numeric codes, for example "3,5,".
        With CboBranch
            For I = 0 To .Items.Count - 1
                If .Items(I).Checked = True Then
                    ' "ALL" is recognised from the first 10 characters of the trimmed text and
                    ' adds nothing.
                    If Trim(Mid(Trim(.Items(I).Text), 1, 10)) = "ALL" Then
                    Else
                        SBranchStr = SBranchStr & "" & Val(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1))) & ","
                    End If
                End If
            Next
        End With
        ' With no branch picked, no branch conditions are added, which means all branches.
        If Trim(SBranchStr) = "" Then
        ElseIf Trim(SBranchStr) = "0" Then
        Else
            ' The trailing comma is removed, and then the same list feeds the T.branch, T.Ibranch
            ' and D.branch fragments.
            If Mid(Trim(SBranchStr), Len(Trim(SBranchStr)), 1) = "," Then
                SBranchStr = Mid(RTrim(SBranchStr), 1, Len(RTrim(SBranchStr)) - 1)
                ' SIBranchStr is the branch condition that is actually appended to each select in
                ' the loop.
                SIBranchStr = " and isnull(T.branch,0) in(" & CStr(SBranchStr) & ") "
                SITypeStr = " and isnull(T.Ibranch,0) in(" & CStr(SBranchStr) & ") "
                SBranchStr = " and isnull(D.branch,0) in(" & CStr(SBranchStr) & ") "
            Else
            End If
        End If
        ' The Ibranch condition built from CboBranch is dropped here; the Ibranch filter is
        ' rebuilt from CboIBranch alone below.
        SITypeStr = ""
        ' Unlike CboBranch, CboIBranch must have at least one real branch checked, or the handler
        ' stops.
        With CboIBranch
            For I = 0 To .Items.Count - 1
                If .Items(I).Checked = True Then
                    If Trim(Mid(Trim(.Items(I).Text), 1, 10)) = "ALL" Then
                    Else
                        SITypeStr = SITypeStr & "" & Val(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1))) & ","
                    End If
                End If
            Next
        End With
        ' A blank result means only "ALL" or nothing was checked, and that is rejected with the
        ' same message as the other empty cases.
        If Trim(SITypeStr) = "" Then
            MsgBox("Branch Name Empty")
            CboIBranch.Focus()
            Exit Sub
        ElseIf Trim(SITypeStr) = "0" Then
            MsgBox("Branch Name Empty")
            CboIBranch.Focus()
            Exit Sub
        ElseIf Mid(Trim(SITypeStr), Len(Trim(SITypeStr)), 1) = "," Then
            ' For example, "2,4," becomes "2,4" and gives "and isnull(T.Ibranch,0) in(2,4)".
            SITypeStr = Mid(RTrim(SITypeStr), 1, Len(RTrim(SITypeStr)) - 1)
            SITypeStr = " and isnull(T.Ibranch,0) in(" & CStr(SITypeStr) & ") "
        Else
            MsgBox("Branch Name Empty")
            CboIBranch.Focus()
            Exit Sub
        End If
        Dim STypeStr As String = ""
        ' Types are optional. An empty list, or a checked "ALL" at index 0, leaves STypeStr blank
        ' and adds no type condition.
        With LstType
            If .Items.Count > 0 Then
                If .Items(0).Checked = True Then
                Else
                    For I = 1 To .Items.Count - 1
                        If .Items(I).Checked = True Then
                            If Trim(STypeStr) <> "" Then
                                STypeStr = STypeStr & ","
                            End If
                            ' Type codes are taken after the backtick, with quotes doubled, and
                            ' then quoted, because IType is compared as text.
                            STypeStr = STypeStr & "" & "'" & Replace(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1)), "'", "''") & "" & "'"
                        End If
                    Next
                End If
            End If
        End With
        If Trim(STypeStr) = "" Then
        Else
            ' STypeStr is appended to all three selects.
            STypeStr = " and isnull(T.IType,'') in(" & CStr(STypeStr) & ") "
        End If
        ' The result panel is swapped in and the view frame is resized before the query runs, so
        ' it is already shown while the statement executes.
        Tbl1.Visible = False
        Tbl2.Visible = True
        With FrameView
            .Visible = True
            .Width = 1007
            .Height = 661
            .Top = 0
            .Left = 0
            .Refresh()
        End With
        Str = ""
        Dim No_Of_Server As Integer = 0
        ' Only indexes 0 and 1 are used: 0 is the local tables with no prefix, and 1 is the
        ' estimate server prefix.
        Dim Server_Name(100) As String
        No_Of_Server = 0
        ' The loop runs once without an estimate server and twice with one, and each pass adds
        ' three selects to the same union.
        If Trim(Estimate_Server) <> "" Then No_Of_Server = 1
        Str = ""
        ' Each pass appends "union all" before its first select when Str already has text, so the
        ' second server's rows join the first pass's rows in one statement.
        For n = 0 To No_Of_Server
            Server_Name(n) = ""
            If n = 1 Then
                Server_Name(n) = Estimate_Server
            End If
            If Trim(Str) <> "" Then Str = Str & " union all "
            ' Tag-level rows come from Taged, and their stone and diamond columns are zero. StkAge
            ' and PluAge are the days from StockDate and RDate to IDate; for example, a tag
            ' stocked 10 days before IDate gives StkAge 10. The INTO clause is added only on pass
            ' 0, and because it sits in the first SELECT of the union, SQL Server creates the
            ' table from the whole union. Rows marked De='Y' are left out.
            Str = Str & " Select IYearControl,IBranch,IRefNo,IType,IUpTime,StockDate,RDate PlusDate,DATEDIFF(d,StockDate,IDate) StkAge,DATEDIFF(d,RDate,IDate) PluAge,isnull(T.DealerTagId,'') DealerTagID,T.Maker,T.WasPer,T.WasGm,T.MCGm,T.MCFix,recissno,salesman,IDate RDate,De,TagId,Pieces,GrsWeight,NetWeight,LessWeight,RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath " & IIf(n = 0, " into " & RepTranDB & ".Dbo.SKTAGMINUS" & Trim(Node_ID) & " ", "") & " from " & Server_Name(n) & "Taged T where Idate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            ' TxtNode_Id filters by node and is separate from the Node_ID used in the table name.
            If Trim(TxtNode_Id.Text) <> "" Then
                Str = Str & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
            End If
            Str = Str & PlusSub
            ' A single "." in the order box means "any row with an order or repair number". Any
            ' other non-blank text must match exactly.
            If Trim(CboOrderNo.Text) = "." Then
                Str = Str & " and isnull(T.orderrepairno,'')<>'' "
            ElseIf Trim(CboOrderNo.Text) <> "" Then
                Str = Str & " and isnull(T.orderrepairno,'')='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' "
            End If
            ' With HUID, rows must have a DealerTagID that is set and differs from TagID. Without
            ' HUID, the rows where it is blank or equal to TagID are kept. With neither radio
            ' button, no condition is added.
            If RadioHUID.Checked = True Then
                Str = Str & " and isnull(T.DealerTagID,'')<>'' and isnull(T.DealerTagID,'')<>isnull(T.TagID,'')"
            ElseIf RadioWOHUID.Checked = True Then
                Str = Str & " and (isnull(T.DealerTagID,'')='' or isnull(T.DealerTagID,'')=isnull(T.TagID,''))"
            End If
            Str = Str & STypeStr
            ' The Taged and NonTaged radio buttons split sub-products on their Taged flag, where
            ' anything other than 'Y' counts as non-taged.
            If RadioTaged.Checked = True Then
                Str = Str & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Taged,'')='Y') "
            ElseIf RadioNonTaged.Checked = True Then
                Str = Str & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Taged,'')<>'Y') "
            End If
            If Trim(CboSize.Text) <> "" Then
                ' Size, tag type and party filter only when the code after the backtick is greater
                ' than 0, so a blank or unparsed choice adds no condition.
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    Str = Str & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    Str = Str & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If InStr(Trim(CboPCounter.Text), "`") > 0 Then
                    ' The counter box is read as a stock group code and becomes a nested
                    ' SubProduct, Product, ProductGroup condition. It needs a backtick in the
                    ' text, otherwise it is ignored.
                    Str = Str & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product where ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & "))) "
                End If
            End If
            ' Party is skipped when it reads "ALL" or is blank.
            If Trim(CmbParty.Text) <> "ALL" And Trim(CmbParty.Text) <> "" Then
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    Str = Str & " and isnull(t.Maker,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ""
                End If
            End If
            ' The bill type text is compared whole against IType, not split at a backtick.
            If Trim(CboBillType.Text) <> "" And Trim(CboBillType.Text) <> "ALL" Then
                Str = Str & " and t.IType='" & Replace(Trim(CboBillType.Text), "'", "''") & "' "
            End If
            ' SIBranchStr is blank unless CboBranch had real branches picked, while SITypeStr
            ' always holds a condition by this point.
            Str = Str & SIBranchStr
            Str = Str & SITypeStr
            ' Lot number filters whenever Val is non-zero, so a negative value also filters.
            If Val(CboLot.Text) <> 0 Then
                Str = Str & " and isnull(t.lotno,0)=" & Val(CboLot.Text) & ""
            End If
            ' Gross weight is bounded between the two boxes and applies only when both are
            ' positive; for example, 5 and 8 give "between 5 and 8".
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                Str = Str & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text) & ""
            End If
            ' Each numeric box below adds an exact-equality condition only when its value is
            ' positive, so 0 or blank means "no filter".
            If Val(TxtTotDiaAmt.Text) > 0 Then
                Str = Str & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text) & ""
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                Str = Str & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text) & ""
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                Str = Str & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text) & ""
            End If
            If Val(TxtTotStWt.Text) > 0 Then
                Str = Str & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text) & ""
            End If
            If Trim(TxtOrdRepNo.Text) <> "" Then
                Str = Str & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
            End If
            If Trim(TxtTagID.Text) <> "" Then
                Str = Str & " and isnull(t.TagID,'') in('" & Replace(Trim(TxtTagID.Text), "'", "''") & "') "
            End If
            ' Both tag numbers give a range, and one alone gives an equality match on that number.
            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                Str = Str & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text) & ""
            ElseIf Val(TxtFrTagNo.Text) > 0 Then
                Str = Str & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text) & ""
            ElseIf Val(TxtToTagNo.Text) > 0 Then
                Str = Str & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text) & ""
            End If
            If Val(TxtLessWt.Text) > 0 Then
                Str = Str & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text) & ""
            End If
            If Val(TxtRate.Text) > 0 Then
                Str = Str & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text) & ""
            End If
            If Val(TxtWasFix.Text) > 0 Then
                Str = Str & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text) & ""
            End If
            If Val(TxtWasPer.Text) > 0 Then
                Str = Str & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text) & ""
            End If
            If Val(TxtWasPcs.Text) > 0 Then
                Str = Str & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text) & ""
            End If
            If Val(TxtWasgm.Text) > 0 Then
                Str = Str & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text) & ""
            End If
            If Val(TxtMCfix.Text) > 0 Then
                Str = Str & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text) & ""
            End If
            If Val(TxtMCper.Text) > 0 Then
                Str = Str & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text) & ""
            End If
            If Val(TxtMCpcs.Text) > 0 Then
                Str = Str & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text) & ""
            End If
            If Val(TxtMCgm.Text) > 0 Then
                Str = Str & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text) & ""
            End If
            If Val(TxtHMfix.Text) > 0 Then
                Str = Str & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text) & ""
            End If
            If Val(TxtHMper.Text) > 0 Then
                Str = Str & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text) & ""
            End If
            If Val(TxtHMpcs.Text) > 0 Then
                Str = Str & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text) & ""
            End If
            If Val(TxtHMgm.Text) > 0 Then
                Str = Str & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text) & ""
            End If
            ' The stone select groups TagStone rows with DiaStone='T' per tag and sums their
            ' weight, pieces and amount into the stone columns. It sets the tag weight columns to
            ' 0 and the making and wastage columns to Null, so summing the union per tag does not
            ' count tag weights twice. Its filters must stay identical to the Taged select above.
            Str = Str & " union all Select IYearControl,IBranch,IRefNo,IType,min(IUpTime) IUpTime,min(StockDate) StockDate,min(RDate) PlusDate,DATEDIFF(d,min(StockDate),IDate) StkAge,DATEDIFF(d,min(RDate),IDate) PluAge,isnull(T.DealerTagId,'') DealerTagID,T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,recissno,salesman,IDate RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & Server_Name(n) & "TagStone T where isnull(DiaStone,'')='T' and Idate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            ' The filter block from here is the same one used for the Taged select, so a change to
            ' one filter has to be repeated in all three selects.
            If Trim(TxtNode_Id.Text) <> "" Then
                Str = Str & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
            End If
            Str = Str & PlusSub
            If Trim(CboOrderNo.Text) = "." Then
                Str = Str & " and isnull(T.orderrepairno,'')<>'' "
            ElseIf Trim(CboOrderNo.Text) <> "" Then
                Str = Str & " and isnull(T.orderrepairno,'')='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' "
            End If
            If RadioHUID.Checked = True Then
                Str = Str & " and isnull(T.DealerTagID,'')<>'' and isnull(T.DealerTagID,'')<>isnull(T.TagID,'')"
            ElseIf RadioWOHUID.Checked = True Then
                Str = Str & " and (isnull(T.DealerTagID,'')='' or isnull(T.DealerTagID,'')=isnull(T.TagID,''))"
            End If
            Str = Str & STypeStr
            If RadioTaged.Checked = True Then
                Str = Str & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Taged,'')='Y') "
            ElseIf RadioNonTaged.Checked = True Then
                Str = Str & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Taged,'')<>'Y') "
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    Str = Str & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    Str = Str & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If InStr(Trim(CboPCounter.Text), "`") > 0 Then
                    Str = Str & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product where ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & "))) "
                End If
            End If
            If Trim(CmbParty.Text) <> "ALL" And Trim(CmbParty.Text) <> "" Then
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    Str = Str & " and isnull(t.Maker,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboBillType.Text) <> "" And Trim(CboBillType.Text) <> "ALL" Then
                Str = Str & " and t.IType='" & Replace(Trim(CboBillType.Text), "'", "''") & "' "
            End If
            Str = Str & SIBranchStr
            Str = Str & SITypeStr
            If Val(CboLot.Text) <> 0 Then
                Str = Str & " and isnull(t.lotno,0)=" & Val(CboLot.Text) & ""
            End If
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                Str = Str & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text) & ""
            End If
            If Val(TxtTotDiaAmt.Text) > 0 Then
                Str = Str & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text) & ""
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                Str = Str & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text) & ""
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                Str = Str & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text) & ""
            End If
            If Val(TxtTotStWt.Text) > 0 Then
                Str = Str & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text) & ""
            End If
            If Trim(TxtOrdRepNo.Text) <> "" Then
                Str = Str & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
            End If
            If Trim(TxtTagID.Text) <> "" Then
                Str = Str & " and isnull(t.TagID,'') in('" & Replace(Trim(TxtTagID.Text), "'", "''") & "') "
            End If
            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                Str = Str & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text) & ""
            ElseIf Val(TxtFrTagNo.Text) > 0 Then
                Str = Str & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text) & ""
            ElseIf Val(TxtToTagNo.Text) > 0 Then
                Str = Str & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text) & ""
            End If
            If Val(TxtLessWt.Text) > 0 Then
                Str = Str & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text) & ""
            End If
            If Val(TxtRate.Text) > 0 Then
                Str = Str & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text) & ""
            End If
            If Val(TxtWasFix.Text) > 0 Then
                Str = Str & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text) & ""
            End If
            If Val(TxtWasPer.Text) > 0 Then
                Str = Str & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text) & ""
            End If
            If Val(TxtWasPcs.Text) > 0 Then
                Str = Str & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text) & ""
            End If
            If Val(TxtWasgm.Text) > 0 Then
                Str = Str & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text) & ""
            End If
            If Val(TxtMCfix.Text) > 0 Then
                Str = Str & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text) & ""
            End If
            If Val(TxtMCper.Text) > 0 Then
                Str = Str & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text) & ""
            End If
            If Val(TxtMCpcs.Text) > 0 Then
                Str = Str & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text) & ""
            End If
            If Val(TxtMCgm.Text) > 0 Then
                Str = Str & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text) & ""
            End If
            If Val(TxtHMfix.Text) > 0 Then
                Str = Str & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text) & ""
            End If
            If Val(TxtHMper.Text) > 0 Then
                Str = Str & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text) & ""
            End If
            If Val(TxtHMpcs.Text) > 0 Then
                Str = Str & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text) & ""
            End If
            If Val(TxtHMgm.Text) > 0 Then
                Str = Str & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text) & ""
            End If
            ' The grouping keys are the non-aggregated columns of this select, so adding a plain
            ' column to the select list also means adding it here.
            Str = Str & " group by IYearControl,IBranch,IRefNo,IType,isnull(T.DealerTagId,''),T.Maker,recissno,salesman,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            ' The diamond select mirrors the stone select for DiaStone='D', and it puts the sums
            ' into the diamond columns while leaving the stone columns at 0.
            Str = Str & " union all Select IYearControl,IBranch,IRefNo,IType,min(IUpTime) IUpTime,min(StockDate) StockDate,min(RDate) PlusDate,DATEDIFF(d,min(StockDate),IDate) StkAge,DATEDIFF(d,min(RDate),IDate) PluAge,isnull(T.DealerTagId,'') DealerTagID,T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,recissno,salesman,IDate RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & Server_Name(n) & "TagStone T where isnull(DiaStone,'')='D' and  Idate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            If Trim(TxtNode_Id.Text) <> "" Then
                Str = Str & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
            End If
            Str = Str & PlusSub
            If Trim(CboOrderNo.Text) = "." Then
                Str = Str & " and isnull(T.orderrepairno,'')<>'' "
            ElseIf Trim(CboOrderNo.Text) <> "" Then
                Str = Str & " and isnull(T.orderrepairno,'')='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' "
            End If
            If RadioHUID.Checked = True Then
                Str = Str & " and isnull(T.DealerTagID,'')<>'' and isnull(T.DealerTagID,'')<>isnull(T.TagID,'')"
            ElseIf RadioWOHUID.Checked = True Then
                Str = Str & " and (isnull(T.DealerTagID,'')='' or isnull(T.DealerTagID,'')=isnull(T.TagID,''))"
            End If
            Str = Str & STypeStr
            If RadioTaged.Checked = True Then
                Str = Str & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Taged,'')='Y') "
            ElseIf RadioNonTaged.Checked = True Then
                Str = Str & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Taged,'')<>'Y') "
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    Str = Str & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    Str = Str & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If InStr(Trim(CboPCounter.Text), "`") > 0 Then
                    Str = Str & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product where ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & "))) "
                End If
            End If
            If Trim(CmbParty.Text) <> "ALL" And Trim(CmbParty.Text) <> "" Then
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    Str = Str & " and isnull(t.Maker,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboBillType.Text) <> "" And Trim(CboBillType.Text) <> "ALL" Then
                Str = Str & " and t.IType='" & Replace(Trim(CboBillType.Text), "'", "''") & "' "
            End If
            Str = Str & SIBranchStr
            Str = Str & SITypeStr
            If Val(CboLot.Text) <> 0 Then
                Str = Str & " and isnull(t.lotno,0)=" & Val(CboLot.Text) & ""
            End If
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                Str = Str & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text) & ""
            End If
            If Val(TxtTotDiaAmt.Text) > 0 Then
                Str = Str & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text) & ""
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                Str = Str & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text) & ""
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                Str = Str & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text) & ""
            End If
            If Val(TxtTotStWt.Text) > 0 Then
                Str = Str & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text) & ""
            End If
            If Trim(TxtOrdRepNo.Text) <> "" Then
                Str = Str & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
            End If
            If Trim(TxtTagID.Text) <> "" Then
                Str = Str & " and isnull(t.TagID,'') in('" & Replace(Trim(TxtTagID.Text), "'", "''") & "') "
            End If
            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                Str = Str & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text) & ""
            ElseIf Val(TxtFrTagNo.Text) > 0 Then
                Str = Str & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text) & ""
            ElseIf Val(TxtToTagNo.Text) > 0 Then
                Str = Str & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text) & ""
            End If
            If Val(TxtLessWt.Text) > 0 Then
                Str = Str & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text) & ""
            End If
            If Val(TxtRate.Text) > 0 Then
                Str = Str & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text) & ""
            End If
            If Val(TxtWasFix.Text) > 0 Then
                Str = Str & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text) & ""
            End If
            If Val(TxtWasPer.Text) > 0 Then
                Str = Str & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text) & ""
            End If
            If Val(TxtWasPcs.Text) > 0 Then
                Str = Str & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text) & ""
            End If
            If Val(TxtWasgm.Text) > 0 Then
                Str = Str & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text) & ""
            End If
            If Val(TxtMCfix.Text) > 0 Then
                Str = Str & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text) & ""
            End If
            If Val(TxtMCper.Text) > 0 Then
                Str = Str & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text) & ""
            End If
            If Val(TxtMCpcs.Text) > 0 Then
                Str = Str & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text) & ""
            End If
            If Val(TxtMCgm.Text) > 0 Then
                Str = Str & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text) & ""
            End If
            If Val(TxtHMfix.Text) > 0 Then
                Str = Str & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text) & ""
            End If
            If Val(TxtHMper.Text) > 0 Then
                Str = Str & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text) & ""
            End If
            If Val(TxtHMpcs.Text) > 0 Then
                Str = Str & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text) & ""
            End If
            If Val(TxtHMgm.Text) > 0 Then
                Str = Str & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text) & ""
            End If
            ' This closes the diamond select. On the next pass, "union all" is put before the
            ' estimate server's Taged select.
            Str = Str & " group by IYearControl,IBranch,IRefNo,IType,isnull(T.DealerTagId,''),T.Maker,recissno,salesman,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
        Next
        ' The per-node table name is given to SKCLEAR on RepTranCon before creation, since SELECT
        ' ... INTO fails when the target table already exists.
        Call SKCLEAR("SKTAGMINUS" & Trim(Node_ID) & "", RepTranCon)
        ' The whole union is sent in one call on TranCon, and a False result shows a retry message
        ' and leaves the table uncreated.
        If SKCREATE(Str, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "J.Doe")
        Else
            ' The view routine is called with an empty string, and only after the table has been
            ' created.
            ViewsSRRA4("")
        End If
        Exit Sub
    End Sub
End Class
