' Builds one SQL statement from the report form's selections and passes it to helper routines that
' fill a per-node report table and then display it. The five product lists are first given an
' "ALL" row when empty and default to it. The most specific list not left at ALL then decides the
' product filter, in the order sub product, product, product group, stock group, metal. Branch,
' type and many numeric boxes add further clauses. Six unioned selects (tag rows, non-tag rows,
' and stone and diamond sums from the tag and non-tag stone tables) are emitted once for the local
' tables and again against an estimate server when one is configured. The first select carries
' SELECT INTO, so the whole union lands in the SKTAGPLUS table for this node.
Imports System.Data.SqlClient
Partial Public Class FrmTagedPlusReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the view button is clicked. It validates the selections, builds S, and then calls
    ''' the clear, create and view helpers in that order. It returns early, with a message box and
    ''' no database work, when a product-level list has ALL unchecked but yields no codes.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' Upper bound of the pass loop: 0 for local tables only, 1 when an estimate database
        ' prefix exists, which adds a second set of six selects.
        Dim Gen As Integer
        ' Empty, or a "server.database.Dbo." prefix that the second pass puts in front of every
        ' table name.
        Dim EstDB As String = ""
        ' Ends up as a subquery clause that restricts T.SubCode to active sub products, narrowed
        ' by the chosen product filter. The same text is appended to all six selects.
        Dim SubproStr As String = ""
        ' First collects a comma-separated list of codes from the deciding list, then is replaced
        ' by the finished IN clause. It is cleared once copied into SubproStr.
        Dim Proitem As String = ""
        ' The whole SQL text, grown by concatenation across both passes and all six selects before
        ' it is executed once.
        Dim S As String
        Dim CNT As Integer
        ' Branch clauses written against alias D, built in step with Branchstr2, which holds the
        ' same conditions against alias T.
        Dim Branchstr1 As String
        Dim Branchstr2 As String
        ' Comma-terminated numeric codes of the checked "branch from" entries before trimming.
        Dim BranchstrFrom1 As String
        ' Comma-terminated numeric codes of the checked "stock branch to" entries before trimming.
        Dim StockBrnchToStr As String
        ' Quoted type codes from LstType, later wrapped into a Flag IN clause.
        Dim Wherecondn As String
        ' Later code reads Items(0) without checking, so each product list must hold at least one
        ' row. An empty list gets a single column and an "ALL" row at index 0.
        With LstMetal
            If .Items.Count <= 0 Then
                .Columns.Add("", 125, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            ' With nothing checked, ALL is checked, so an untouched list means "no restriction"
            ' rather than "nothing selected".
            If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
        End With
        With LstStockGroup
            If .Items.Count <= 0 Then
                .Columns.Add("", 220, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
        End With
        With LstProductGroup
            If .Items.Count <= 0 Then
                .Columns.Add("", 220, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
        End With
        With LstProName
            If .Items.Count <= 0 Then
                .Columns.Add("", 220, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
        End With
        With LstSubProName
            If .Items.Count <= 0 Then
                .Columns.Add("", 220, HorizontalAlignment.Left)
                .Items.Add("ALL")
            End If
            If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
        End With
        ' Nested checks choose one list only: the innermost list whose ALL row is unchecked
        ' supplies the codes, and broader lists are ignored. Example: sub products and products at
        ' ALL, product group with ALL unchecked and two groups checked gives a product-group
        ' clause, whatever the stock group and metal lists hold. If ALL is checked together with
        ' other rows, ALL wins and the other rows are ignored.
        If LstSubProName.Items(0).Checked = True Then
            If LstProName.Items(0).Checked = True Then
                If LstProductGroup.Items(0).Checked = True Then
                    If LstStockGroup.Items(0).Checked = True Then
                        ' All five lists at ALL leaves Proitem empty, so only the active sub
                        ' product test and Productfilter remain in SubproStr.
                        If LstMetal.Items(0).Checked = True Then

                        Else
                            ' Starts at 1 to skip the ALL row at index 0.
                            For n As Integer = 1 To LstMetal.Items.Count - 1
                                If LstMetal.Items(n).Checked = True Then
                                    ' A comma is placed only between entries, never before the
                                    ' first one.
                                    If Trim(Proitem) <> "" Then
                                        Proitem = Proitem & ","
                                    End If
                                    ' The code is the text after the first backtick, trimmed and
                                    ' quoted as a string literal. Example: "Gold`G1" has the
                                    ' backtick at position 5, Mid starts at 6, giving 'G1'. With
                                    ' no backtick, InStr returns 0 and the whole text is taken.
                                    Proitem = Proitem & "'" & Trim(Mid(LstMetal.Items(n).Text, InStr(Trim(LstMetal.Items(n).Text), "`") + 1)) & "'"
                                End If
                            Next
                            ' Stops the report before any SQL is built when no metal code was
                            ' collected.
                            If Trim(Proitem) = "" Then
                                MsgBox("Please Select Any Metal")
                                Exit Sub
                            End If
                            ' Maps metal codes to products through nested IN subqueries: Metal to
                            ' StockType to StockGroup to ProductGroup to Product. Product,
                            ' ProductGroup and StockGroup rows with Active 'N' are skipped at each
                            ' level; StockType and Metal have no Active test. The result restricts
                            ' Procode of the SubProduct rows selected in SubproStr.
                            Proitem = " and isnull(Procode,0) in(Select Procode from " & MAINDB & ".Dbo.Product with (nolock) where isnull(Active,'')<>'N' and isnull(ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from " & MAINDB & ".Dbo.StockGroup with (nolock) where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from " & MAINDB & ".Dbo.StockType with (nolock) where Metal_Code in(select Metal_Code from " & MAINDB & ".Dbo.Metal with (nolock) where MetalCode in(" & Trim(Proitem) & ")))))) "
                        End If
                    Else
                        ' Same collection as for metals, here over stock group codes, again quoted
                        ' as strings.
                        For n As Integer = 1 To LstStockGroup.Items.Count - 1
                            If LstStockGroup.Items(n).Checked = True Then
                                If Trim(Proitem) <> "" Then
                                    Proitem = Proitem & ","
                                End If
                                Proitem = Proitem & "'" & Trim(Mid(LstStockGroup.Items(n).Text, InStr(Trim(LstStockGroup.Items(n).Text), "`") + 1)) & "'"
                            End If
                        Next
                        If Trim(Proitem) = "" Then
                            MsgBox("Please Select Any Stock Group")
                            Exit Sub
                        End If
                        ' Stock group codes reach products through ProductGroup, which has no
                        ' Active test here, while Product still requires Active other than 'N'.
                        Proitem = " and isnull(Procode,0) in(Select Procode from " & MAINDB & ".Dbo.Product with (nolock) where isnull(Active,'')<>'N' and isnull(ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode in(" & Trim(Proitem) & "))) "
                    End If
                Else
                    ' Collects product group codes, quoted, from the rows after ALL.
                    For n As Integer = 1 To LstProductGroup.Items.Count - 1
                        If LstProductGroup.Items(n).Checked = True Then
                            If Trim(Proitem) <> "" Then
                                Proitem = Proitem & ","
                            End If
                            Proitem = Proitem & "'" & Trim(Mid(LstProductGroup.Items(n).Text, InStr(Trim(LstProductGroup.Items(n).Text), "`") + 1)) & "'"
                        End If
                    Next
                    If Trim(Proitem) = "" Then
                        MsgBox("Please Select Any Product Group")
                        Exit Sub
                    End If
                    ' Only one subquery level is needed: products whose ProductGroupCode is in the
                    ' chosen list and that are not marked inactive.
                    Proitem = " and isnull(Procode,0) in(Select Procode from " & MAINDB & ".Dbo.Product with (nolock) where isnull(Active,'')<>'N' and isnull(ProductGroupCode,0) in(" & Trim(Proitem) & ")) "
                End If
            Else
                ' Product codes are taken numerically rather than quoted. Val gives 0 for text
                ' that does not start with a number, so such a row adds 0 to the list.
                For n As Integer = 1 To LstProName.Items.Count - 1
                    If LstProName.Items(n).Checked = True Then
                        If Trim(Proitem) <> "" Then
                            Proitem = Proitem & ","
                        End If
                        ' Example: "Ring`25" yields 25, so two checked rows coded 25 and 30 build
                        ' "25,30".
                        Proitem = Proitem & Val(Trim(Mid(LstProName.Items(n).Text, InStr(Trim(LstProName.Items(n).Text), "`") + 1)))
                    End If
                Next
                If Trim(Proitem) = "" Then
                    MsgBox("Please Select Any Product")
                    Exit Sub
                End If
                ' Product codes filter SubProduct.Procode directly, with no product-table
                ' subquery.
                Proitem = " and isnull(Procode,0) in(" & Trim(Proitem) & ") "
            End If
        Else
            ' The sub product list has top priority. Any checked sub product other than ALL
            ' replaces all broader product filters.
            For n As Integer = 1 To LstSubProName.Items.Count - 1
                If LstSubProName.Items(n).Checked = True Then
                    If Trim(Proitem) <> "" Then
                        Proitem = Proitem & ","
                    End If
                    ' Numeric sub product codes, unquoted, built the same way as the product
                    ' codes.
                    Proitem = Proitem & Val(Trim(Mid(LstSubProName.Items(n).Text, InStr(Trim(LstSubProName.Items(n).Text), "`") + 1)))
                End If
            Next
            If Trim(Proitem) = "" Then
                MsgBox("Please Select Any SubProduct")
                Exit Sub
            End If
            ' Filters SubProduct.SubCode, so the outer subquery ends up matching the chosen sub
            ' products that are also active.
            Proitem = " and isnull(SubCode,0) in(" & Trim(Proitem) & ") "
        End If

        ' SubproStr is still empty here, so this simply copies the product clause in.
        SubproStr = SubproStr & Proitem
        ' Wraps everything into one T.SubCode subquery. Example with products 25 and 30: " and
        ' isnull(T.SubCode,0) in(Select SubCode from MAINDB.Dbo.SubProduct ... where
        ' isnull(Active,'')<>'N'  and isnull(Procode,0) in(25,30) " followed by Productfilter and
        ' a closing parenthesis. Productfilter is appended unchanged, so it must be empty or start
        ' with its own " and ".
        SubproStr = " and isnull(T.SubCode,0) in(Select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Active,'')<>'N' " & SubproStr & Productfilter & ") "
        Proitem = ""
        ' A size-wise report forces the summary option on before the view routine reads it.
        If ChkSizeWise.Checked = True Then Chksummary.Checked = True
        ' Shared flag reset before each run, so a result from an earlier click does not carry
        ' over.
        DataFind = False
        EstDB = ""
        ' The estimate prefix is built only when both the ESTIMATESERVER and ESTIMATECODE
        ' parameter texts are non-blank. Otherwise EstDB stays empty and only one pass runs.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            EstDB = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(EstDB) <> "" Then
                ' For this one company code, the parameter's database code is replaced by a fixed
                ' code before the prefix is formed.
                If UCase(Trim(compcode)) = "SRRE0" Then
                    EstDB = "SRRB4"
                End If
                ' Server name and database code are joined with a dot, giving the first two parts
                ' of a four-part table name.
                EstDB = SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & EstDB
                ' Appends the last four characters of TRANDB and ".Dbo.". Example: server "ESRV",
                ' code "EST", TRANDB "TRANX123" gives "ESRV.ESTX123.Dbo.". TRANDB must be at least
                ' four characters long, or Mid receives a start below 1 and raises an error.
                EstDB = EstDB & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If
        Branchstr1 = ""
        BranchstrFrom1 = ""
        StockBrnchToStr = ""
        Branchstr2 = ""
        ' Gathers numeric codes of the checked branches, each followed by a comma. Entries whose
        ' first ten characters trim to "ALL" add nothing, so checking only ALL means no branch
        ' filter.
        With CboBranch
            For n As Integer = 0 To .Items.Count - 1
                If .Items(n).Checked = True Then
                    If (Trim(Mid(Trim(.Items(n).Text), 1, 10)) = "ALL") Then

                    Else
                        ' Example: "North`3" and "South`7" checked give "3,7,".
                        Branchstr1 = Branchstr1 & Val(Trim(Mid(.Items(n).Text, InStr(Trim(.Items(n).Text), "`") + 1))) & ","
                    End If
                End If
            Next
        End With
        ' An empty list and a bare "0" both leave the branch clauses empty, so every branch is
        ' reported.
        If Trim(Branchstr1) = "" Then

        ElseIf Trim(Branchstr1) = "0" Then

        Else
            ' Removes the trailing comma ("3,7," becomes "3,7") and only then builds the IN
            ' clauses for both aliases.
            If (Mid(Trim(Branchstr1), Len(Trim(Branchstr1)), 1) = ",") Then
                Branchstr1 = Mid(RTrim(Branchstr1), 1, Len(RTrim(Branchstr1)) - 1)

                ' Branchstr2 is assigned here, not appended, so it must be filled before the
                ' branch-from and stock-branch-to clauses that are appended to it below.
                Branchstr2 = " and isnull(T.branch,0) in(" & Branchstr1 & ") "
                Branchstr1 = " and isnull(D.branch,0) in(" & Branchstr1 & ") "
            Else

            End If
        End If
        ' Same collection for the "branch from" list. Its clause applies only to transfer-in rows.
        With CboBranchFrom
            For n As Integer = 0 To .Items.Count - 1
                If .Items(n).Checked = True Then
                    If (Trim(Mid(Trim(.Items(n).Text), 1, 10)) = "ALL") Then

                    Else
                        BranchstrFrom1 = BranchstrFrom1 & Val(Trim(Mid(.Items(n).Text, InStr(Trim(.Items(n).Text), "`") + 1))) & ","
                    End If
                End If
            Next
        End With
        If Trim(BranchstrFrom1) = "" Then

        ElseIf Trim(BranchstrFrom1) = "0" Then

        Else
            ' Trims the trailing comma and builds a conditional clause. Rows flagged 'STKI' must
            ' have BRecdBranch in the list, and rows with any other flag pass untouched.
            If (Mid(Trim(BranchstrFrom1), Len(Trim(BranchstrFrom1)), 1) = ",") Then
                BranchstrFrom1 = Mid(RTrim(BranchstrFrom1), 1, Len(RTrim(BranchstrFrom1)) - 1)

                ' Example with "2,5": " and ((ISNULL(T.Flag,'')='STKI' and
                ' isnull(T.BRecdBranch,'') in(2,5)) or ISNULL(T.Flag,'') not in('STKI')) ". It is
                ' ANDed with any branch clause already present.
                Branchstr2 = Branchstr2 & " and ((ISNULL(T.Flag,'')='STKI' and isnull(T.BRecdBranch,'') in(" & BranchstrFrom1 & ")) or ISNULL(T.Flag,'') not in('STKI')) "
                Branchstr1 = Branchstr1 & " and ((ISNULL(D.Flag,'')='STKI' and isnull(D.BRecdBranch,'') in(" & BranchstrFrom1 & ")) or ISNULL(D.Flag,'') not in('STKI')) "
            Else

            End If
        End If
        ' Same collection for the "stock branch to" list.
        With CboStockBranchTo
            For n As Integer = 0 To .Items.Count - 1
                If .Items(n).Checked = True Then
                    If (Trim(Mid(Trim(.Items(n).Text), 1, 10)) = "ALL") Then

                    Else
                        StockBrnchToStr = StockBrnchToStr & Val(Trim(Mid(.Items(n).Text, InStr(Trim(.Items(n).Text), "`") + 1))) & ","
                    End If
                End If
            Next
        End With
        If Trim(StockBrnchToStr) = "" Then

        ElseIf Trim(StockBrnchToStr) = "0" Then

        Else
            ' Rows flagged 'RE' must have StockBranchTo in the list, and rows with any other flag
            ' pass. The clause is ANDed after the branch and branch-from clauses.
            If (Mid(Trim(StockBrnchToStr), Len(Trim(StockBrnchToStr)), 1) = ",") Then
                StockBrnchToStr = Mid(RTrim(StockBrnchToStr), 1, Len(RTrim(StockBrnchToStr)) - 1)

                Branchstr2 = Branchstr2 & " and ((ISNULL(T.Flag,'')='RE' and isnull(T.StockBranchTo,0) in(" & StockBrnchToStr & ")) or ISNULL(T.Flag,'') not in('RE')) "
                Branchstr1 = Branchstr1 & " and ((ISNULL(D.Flag,'')='RE' and isnull(D.StockBranchTo,0) in(" & StockBrnchToStr & ")) or ISNULL(D.Flag,'') not in('RE')) "
            Else

            End If
        End If
        ' Type filter on T.Flag. Unlike the product lists, LstType gets no ALL row added here, so
        ' an empty list simply adds no filter.
        Wherecondn = ""
        With LstType
            If .Items.Count > 0 Then
                ' ALL checked jumps past the loop, leaving Wherecondn empty, so every flag is
                ' included.
                If .Items(0).Checked = True Then
                    GoTo TypChkdFnd
                Else
                    ' Collects quoted codes of the checked types after index 0. With ALL unchecked
                    ' and nothing else checked, the list stays empty and no type filter is
                    ' applied.
                    For n As Integer = 1 To .Items.Count - 1
                        If .Items(n).Checked = True Then
                            If Trim(Wherecondn) <> "" Then
                                Wherecondn = Wherecondn & ","
                            End If
                            ' Codes are taken after the backtick and quoted as strings, since Flag
                            ' is compared as text.
                            Wherecondn = Wherecondn & "'" & Trim(Mid(.Items(n).Text, InStr(Trim(.Items(n).Text), "`") + 1)) & "'"
                        End If
                    Next
                End If
TypChkdFnd:
            End If
        End With
        If Trim(Wherecondn) <> "" Then
            ' Example: types coded ST and RE give " and isnull(T.Flag,'') in('ST','RE') ".
            Wherecondn = " and isnull(T.Flag,'') in(" & Wherecondn & ") "
        End If
        ' Switches the form to the result view before the query runs. Refresh repaints the frame
        ' at its fixed size and origin so it shows while the work continues.
        Tbl1.Visible = False
        Tbl2.Visible = True
        With FrameView
            .Visible = True
            .Width = 1007 : .Height = 661
            .Top = 0 : .Left = 0
            .Refresh()
        End With
        S = ""
        Gen = 0
        ' Per-pass table prefix: index 0 stays empty, so local table names are unqualified, and
        ' index 1 holds EstDB. Only indexes 0 and 1 are ever used.
        Dim arrstr(100) As String
        Gen = 0
        ' A second pass is added only when an estimate prefix was built.
        If Trim(EstDB) <> "" Then Gen = 1
        S = ""
        ' Each pass appends six selects. All of them must keep the same column count and order,
        ' because UNION ALL matches columns by position; a column added to one select must be
        ' added to every one.
        For CNT = 0 To Gen
            arrstr(CNT) = ""
            If CNT = 1 Then arrstr(CNT) = EstDB
            ' Joins the second pass onto the first, so both passes form one statement and one INTO
            ' target.
            If Trim(S) <> "" Then S = S & " union all "
            ' Tag rows. StkAge and PluAge are day counts from StockDate and RDate up to the To
            ' date. Example: a tag stocked 12 days before the To date gets StkAge 12. The stone
            ' and diamond columns are 0 here and are filled by the stone selects.
            S = S & " Select StockDate,RDate PlusDate,DATEDIFF(d,StockDate,'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') StkAge,DATEDIFF(d,RDate,'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') PluAge,isnull(T.DealerTagId,'') DealerTagID,T.Maker,T.WasPer,T.WasGm,T.MCGm,T.MCFix,RDate,De,TagId,Pieces,GrsWeight,NetWeight,LessWeight,RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath"
            ' PWastage takes the first non-zero value among PWasPer, PWasgm, PWaspcs and PWasfix,
            ' and PWas gives its unit label. Example: PWasPer 0 and PWasgm 1.5 give 1.5 and 'Gm'.
            ' When all four are zero, both are NULL, because the CASE has no ELSE.
            S = S & ",(case "
            S = S & " when ISNULL(PWasPer,0) <>0 then isnull(PWasper,0) when ISNULL(PWasgm,0) <>0 then isnull(PWasgm,0) "
            S = S & " when ISNULL(PWaspcs,0) <>0 then isnull(PWasPcs,0) when ISNULL(PWasfix,0) <>0 then isnull(PWasfix,0) "
            S = S & " end) PWastage,(case when ISNULL(PWasPer,0) <>0 then '%' when ISNULL(PWasgm,0) <>0 then 'Gm' "
            S = S & " when ISNULL(PWaspcs,0) <>0 then 'Pcs' when ISNULL(PWasfix,0) <>0 then 'Fix' end) PWas, "
            ' Making charge chosen the same way, from PMcPer, PMcgm, PMcpcs and PMcfix in that
            ' order, with label PMak.
            S = S & " (case "
            S = S & " when ISNULL(PMcPer,0) <>0 then isnull(PMcper,0) when ISNULL(PMcgm,0) <>0 then isnull(PMcgm,0) "
            S = S & " when ISNULL(PMcpcs,0) <>0 then isnull(PMcPcs,0) when ISNULL(PMcfix,0) <>0 then isnull(PMcfix,0) "
            S = S & " end) PMaking,(case when ISNULL(PMcPer,0) <>0 then '%' when ISNULL(PMcgm,0) <>0 then 'Gm' "
            S = S & " when ISNULL(PMcpcs,0) <>0 then 'Pcs' when ISNULL(PMcfix,0) <>0 then 'Fix' end) PMak,"
            ' Hallmark charge chosen the same way, from the PHM columns, with label PHM.
            S = S & " (case "
            S = S & " when ISNULL(PHMPer,0) <>0 then isnull(PHMper,0) when ISNULL(PHMgm,0) <>0 then isnull(PHMgm,0) "
            S = S & " when ISNULL(PHMpcs,0) <>0 then isnull(PHMPcs,0) when ISNULL(PHMfix,0) <>0 then isnull(PHMfix,0) "
            S = S & " end) PHallmark,(case when ISNULL(PHMPer,0) <>0 then '%' when ISNULL(PHMgm,0) <>0 then 'Gm' "
            S = S & " when ISNULL(PHMpcs,0) <>0 then 'Pcs' when ISNULL(PHMfix,0) <>0 then 'Fix' end) PHM"
            ' INTO is emitted only on pass 0, in the first select. In SQL Server this places the
            ' entire union, both passes included, in RepTranDB.Dbo.SKTAGPLUS plus the trimmed
            ' Node_ID. BETWEEN on the dd/MMM/yyyy strings includes both end dates, and rows with
            ' De 'Y' are left out.
            S = S & IIf(CNT = 0, " into " & RepTranDB & ".Dbo.SKTAGPLUS" & Trim(Node_ID) & " ", "") & " from " & arrstr(CNT) & "Taged T with (nolock) where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            ' Exact node match. Single quotes in the entered text are doubled so it stays inside
            ' the SQL literal.
            If Trim(TxtNode_Id.Text) <> "" Then
                S = S & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
            End If
            ' Product and active sub product restriction built above.
            S = S & SubproStr
            ' A lone "." means "any order or repair number"; any other non-blank text must match
            ' exactly.
            If Trim(CboOrderNo.Text) = "." Then
                S = S & " and isnull(T.orderrepairno,'')<>'' "
            ElseIf Trim(CboOrderNo.Text) <> "" Then
                S = S & " and isnull(T.orderrepairno,'')='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' "
            End If
            ' HUID option keeps rows whose DealerTagID is set and differs from TagID, the other
            ' option keeps the rest, and neither checked adds no filter.
            If RadioHUID.Checked = True Then
                S = S & " and isnull(T.DealerTagID,'')<>'' and isnull(T.DealerTagID,'')<>isnull(T.TagID,'')"
            ElseIf RadioWOHUID.Checked = True Then
                S = S & " and (isnull(T.DealerTagID,'')='' or isnull(T.DealerTagID,'')=isnull(T.TagID,''))"
            End If
            ' Type filter, empty when ALL was chosen.
            S = S & Wherecondn
            ' Restricts to sub products whose Taged flag is 'Y', or to those whose flag is not
            ' 'Y', depending on the radio button.
            If RadioTaged.Checked = True Then
                S = S & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')='Y') "
            ElseIf RadioNonTaged.Checked = True Then
                S = S & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')<>'Y') "
            End If
            ' The size code is the number after the backtick in the combo text. Zero, or a
            ' non-numeric value, adds no filter.
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    S = S & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    S = S & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
            ' The counter combo applies only when its text has a backtick. Its number is used as a
            ' StockGroupCode and mapped to sub products through ProductGroup and Product.
            If Trim(CboPCounter.Text) <> "" Then
                If InStr(Trim(CboPCounter.Text), "`") > 0 Then
                    S = S & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product with (nolock) where ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & "))) "
                End If
            End If
            ' Party filter on Maker, skipped for "ALL", blank text or a code that is not positive.
            If (Trim(CmbParty.Text) <> "ALL") And (Trim(CmbParty.Text) <> "") Then
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    S = S & " and isnull(t.Maker,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                End If
            End If
            ' Branch, branch-from and stock-branch-to clauses, all against alias T.
            S = S & Branchstr2
            ' The lot filter applies for any non-zero value, negatives included. The numeric boxes
            ' below apply only when their value is above 0.
            If Val(CboLot.Text) <> 0 Then
                S = S & " and isnull(t.lotno,0)=" & Val(CboLot.Text)
            End If
            If Val(TxtPcs.Text) > 0 Then
                S = S & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
            End If
            ' The gross and net weight boxes act as the low and high bounds of one GrsWeight
            ' range, and both must be positive. Example: 5 and 10 give "between 5 and 10".
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                S = S & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
            End If
            ' Each numeric box from here to the end of this select adds an exact-equality test on
            ' its column when Val of its text is above 0. Blank or non-numeric text gives 0 and
            ' adds nothing.
            If Val(TxtTotDiaAmt.Text) > 0 Then
                S = S & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                S = S & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                S = S & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
            End If
            If Val(TxtTotStWt.Text) > 0 Then
                S = S & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
            End If
            ' Exact order or repair number, quote-doubled. It is applied in addition to the order
            ' combo above, so both must agree when both are filled.
            If Trim(TxtOrdRepNo.Text) <> "" Then
                S = S & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
            End If
            ' With both tag numbers a range is used; with only one filled, an exact match on that
            ' number is used.
            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                S = S & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
            ElseIf Val(TxtFrTagNo.Text) > 0 Then
                S = S & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
            ElseIf Val(TxtToTagNo.Text) > 0 Then
                S = S & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
            End If
            ' Less weight, rate id and market rate are exact matches when positive.
            If Val(TxtLessWt.Text) > 0 Then
                S = S & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
            End If
            If Val(TxtRateId.Text) > 0 Then
                S = S & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
            End If
            If Val(TxtRate.Text) > 0 Then
                S = S & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
            End If
            ' The wastage boxes (fix, percent, pieces, grams) each match their own column exactly.
            If Val(TxtWasFix.Text) > 0 Then
                S = S & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
            End If
            If Val(TxtWasPer.Text) > 0 Then
                S = S & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
            End If
            If Val(TxtWasPcs.Text) > 0 Then
                S = S & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
            End If
            If Val(TxtWasgm.Text) > 0 Then
                S = S & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
            End If
            ' The making charge boxes filter the Mc columns the same way.
            If Val(TxtMCfix.Text) > 0 Then
                S = S & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
            End If
            If Val(TxtMCper.Text) > 0 Then
                S = S & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
            End If
            If Val(TxtMCpcs.Text) > 0 Then
                S = S & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
            End If
            If Val(TxtMCgm.Text) > 0 Then
                S = S & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
            End If
            ' The hallmark boxes filter the HM columns the same way.
            If Val(TxtHMfix.Text) > 0 Then
                S = S & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
            End If
            If Val(TxtHMper.Text) > 0 Then
                S = S & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
            End If
            If Val(TxtHMpcs.Text) > 0 Then
                S = S & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
            End If
            If Val(TxtHMgm.Text) > 0 Then
                S = S & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
            End If
            ' Non-tag rows use the same column list, but stock date, plus date and both ages are
            ' NULL.
            S = S & " union all Select Null StockDate,Null PlusDate,Null StkAge,Null PluAge,isnull(T.DealerTagId,'') DealerTagID,T.Maker,T.WasPer,T.WasGm,T.MCGm,T.MCFix,RDate,De,TagId,Pieces,GrsWeight,NetWeight,LessWeight,RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath"
            S = S & ",(case "
            S = S & " when ISNULL(PWasPer,0) <>0 then isnull(PWasper,0) when ISNULL(PWasgm,0) <>0 then isnull(PWasgm,0) "
            S = S & " when ISNULL(PWaspcs,0) <>0 then isnull(PWasPcs,0) when ISNULL(PWasfix,0) <>0 then isnull(PWasfix,0) "
            S = S & " end) PWastage,(case when ISNULL(PWasPer,0) <>0 then '%' when ISNULL(PWasgm,0) <>0 then 'Gm' "
            S = S & " when ISNULL(PWaspcs,0) <>0 then 'Pcs' when ISNULL(PWasfix,0) <>0 then 'Fix' end) PWas, "
            S = S & " (case "
            S = S & " when ISNULL(PMcPer,0) <>0 then isnull(PMcper,0) when ISNULL(PMcgm,0) <>0 then isnull(PMcgm,0) "
            S = S & " when ISNULL(PMcpcs,0) <>0 then isnull(PMcPcs,0) when ISNULL(PMcfix,0) <>0 then isnull(PMcfix,0) "
            S = S & " end) PMaking,(case when ISNULL(PMcPer,0) <>0 then '%' when ISNULL(PMcgm,0) <>0 then 'Gm' "
            S = S & " when ISNULL(PMcpcs,0) <>0 then 'Pcs' when ISNULL(PMcfix,0) <>0 then 'Fix' end) PMak,"
            S = S & " (case "
            S = S & " when ISNULL(PHMPer,0) <>0 then isnull(PHMper,0) when ISNULL(PHMgm,0) <>0 then isnull(PHMgm,0) "
            S = S & " when ISNULL(PHMpcs,0) <>0 then isnull(PHMPcs,0) when ISNULL(PHMfix,0) <>0 then isnull(PHMfix,0) "
            S = S & " end) PHallmark,(case when ISNULL(PHMPer,0) <>0 then '%' when ISNULL(PHMgm,0) <>0 then 'Gm' "
            S = S & " when ISNULL(PHMpcs,0) <>0 then 'Pcs' when ISNULL(PHMfix,0) <>0 then 'Fix' end) PHM"
            ' Non-tag rows in the same date range, also excluding De 'Y'.
            S = S & " from " & arrstr(CNT) & "NonTaged T with (nolock) where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            ' Only non-tag rows not marked as backup are included.
            S = S & " AND ISNULL(T.BckUp,'')<>'Y' "
            ' Only receipt rows (RecIss 'R') are included.
            S = S & "  and RecIss='R' "
            ' From here the filters repeat those of the tag select, and they must stay identical
            ' across all six selects so that every part of the union is narrowed the same way.
            If Trim(TxtNode_Id.Text) <> "" Then
                S = S & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
            End If
            S = S & SubproStr
            If Trim(CboOrderNo.Text) = "." Then
                S = S & " and isnull(T.orderrepairno,'')<>'' "
            ElseIf Trim(CboOrderNo.Text) <> "" Then
                S = S & " and isnull(T.orderrepairno,'')='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' "
            End If
            If RadioHUID.Checked = True Then
                S = S & " and isnull(T.DealerTagID,'')<>'' and isnull(T.DealerTagID,'')<>isnull(T.TagID,'')"
            ElseIf RadioWOHUID.Checked = True Then
                S = S & " and (isnull(T.DealerTagID,'')='' or isnull(T.DealerTagID,'')=isnull(T.TagID,''))"
            End If
            ' The same type filter, applied to the non-tag Flag column.
            S = S & Wherecondn
            If RadioTaged.Checked = True Then
                S = S & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')='Y') "
            ElseIf RadioNonTaged.Checked = True Then
                S = S & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')<>'Y') "
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    S = S & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    S = S & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If InStr(Trim(CboPCounter.Text), "`") > 0 Then
                    S = S & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product with (nolock) where ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & "))) "
                End If
            End If
            If (Trim(CmbParty.Text) <> "ALL") And (Trim(CmbParty.Text) <> "") Then
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    S = S & " and isnull(t.Maker,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                End If
            End If
            ' The same branch clauses, on non-tag rows.
            S = S & Branchstr2
            If Val(CboLot.Text) <> 0 Then
                S = S & " and isnull(t.lotno,0)=" & Val(CboLot.Text)
            End If
            If Val(TxtPcs.Text) > 0 Then
                S = S & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
            End If
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                S = S & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
            End If
            If Val(TxtTotDiaAmt.Text) > 0 Then
                S = S & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                S = S & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                S = S & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
            End If
            If Val(TxtTotStWt.Text) > 0 Then
                S = S & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
            End If
            If Trim(TxtOrdRepNo.Text) <> "" Then
                S = S & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
            End If
            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                S = S & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
            ElseIf Val(TxtFrTagNo.Text) > 0 Then
                S = S & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
            ElseIf Val(TxtToTagNo.Text) > 0 Then
                S = S & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
            End If
            If Val(TxtLessWt.Text) > 0 Then
                S = S & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
            End If
            If Val(TxtRateId.Text) > 0 Then
                S = S & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
            End If
            If Val(TxtRate.Text) > 0 Then
                S = S & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
            End If
            If Val(TxtWasFix.Text) > 0 Then
                S = S & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
            End If
            If Val(TxtWasPer.Text) > 0 Then
                S = S & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
            End If
            If Val(TxtWasPcs.Text) > 0 Then
                S = S & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
            End If
            If Val(TxtWasgm.Text) > 0 Then
                S = S & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
            End If
            If Val(TxtMCfix.Text) > 0 Then
                S = S & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
            End If
            If Val(TxtMCper.Text) > 0 Then
                S = S & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
            End If
            If Val(TxtMCpcs.Text) > 0 Then
                S = S & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
            End If
            If Val(TxtMCgm.Text) > 0 Then
                S = S & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
            End If
            If Val(TxtHMfix.Text) > 0 Then
                S = S & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
            End If
            If Val(TxtHMper.Text) > 0 Then
                S = S & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
            End If
            If Val(TxtHMpcs.Text) > 0 Then
                S = S & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
            End If
            If Val(TxtHMgm.Text) > 0 Then
                S = S & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
            End If
            ' Stone totals per tag from TagStone rows with DiaStone 'T'. Stone pieces, weights and
            ' amount are summed into the Stn and Stone columns, and the tag weight and piece
            ' columns are 0. Ages come from the earliest StockDate and RDate in each group.
            S = S & " union all Select min(StockDate) StockDate,min(RDate) PlusDate,DATEDIFF(d,min(StockDate),'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') StkAge,DATEDIFF(d,min(RDate),'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') PluAge,isnull(T.DealerTagId,'') DealerTagID,T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath "
            S = S & ",Null PWastage,Null PWas,"
            S = S & "Null PMaking,Null PMak,"
            S = S & "Null PHallmark,Null PHM"
            ' Stone rows use the same date range and deletion test as the tag rows.
            S = S & " from " & arrstr(CNT) & "TagStone T with (nolock) where isnull(DiaStone,'')='T' and Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            If Trim(TxtNode_Id.Text) <> "" Then
                S = S & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
            End If
            ' Here the shared filters test the stone table's own columns, so for example TxtPcs
            ' matches a stone row's Pieces rather than the tag's.
            S = S & SubproStr
            If Trim(CboOrderNo.Text) = "." Then
                S = S & " and isnull(T.orderrepairno,'')<>'' "
            ElseIf Trim(CboOrderNo.Text) <> "" Then
                S = S & " and isnull(T.orderrepairno,'')='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' "
            End If
            If RadioHUID.Checked = True Then
                S = S & " and isnull(T.DealerTagID,'')<>'' and isnull(T.DealerTagID,'')<>isnull(T.TagID,'')"
            ElseIf RadioWOHUID.Checked = True Then
                S = S & " and (isnull(T.DealerTagID,'')='' or isnull(T.DealerTagID,'')=isnull(T.TagID,''))"
            End If
            S = S & Wherecondn
            If RadioTaged.Checked = True Then
                S = S & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')='Y') "
            ElseIf RadioNonTaged.Checked = True Then
                S = S & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')<>'Y') "
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    S = S & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    S = S & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If InStr(Trim(CboPCounter.Text), "`") > 0 Then
                    S = S & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product with (nolock) where ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & "))) "
                End If
            End If
            If (Trim(CmbParty.Text) <> "ALL") And (Trim(CmbParty.Text) <> "") Then
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    S = S & " and isnull(t.Maker,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                End If
            End If
            S = S & Branchstr2
            If Val(CboLot.Text) <> 0 Then
                S = S & " and isnull(t.lotno,0)=" & Val(CboLot.Text)
            End If
            If Val(TxtPcs.Text) > 0 Then
                S = S & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
            End If
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                S = S & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
            End If
            If Val(TxtTotDiaAmt.Text) > 0 Then
                S = S & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                S = S & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                S = S & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
            End If
            If Val(TxtTotStWt.Text) > 0 Then
                S = S & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
            End If
            If Trim(TxtOrdRepNo.Text) <> "" Then
                S = S & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
            End If
            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                S = S & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
            ElseIf Val(TxtFrTagNo.Text) > 0 Then
                S = S & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
            ElseIf Val(TxtToTagNo.Text) > 0 Then
                S = S & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
            End If
            If Val(TxtLessWt.Text) > 0 Then
                S = S & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
            End If
            If Val(TxtRateId.Text) > 0 Then
                S = S & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
            End If
            If Val(TxtRate.Text) > 0 Then
                S = S & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
            End If
            If Val(TxtWasFix.Text) > 0 Then
                S = S & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
            End If
            If Val(TxtWasPer.Text) > 0 Then
                S = S & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
            End If
            If Val(TxtWasPcs.Text) > 0 Then
                S = S & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
            End If
            If Val(TxtWasgm.Text) > 0 Then
                S = S & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
            End If
            If Val(TxtMCfix.Text) > 0 Then
                S = S & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
            End If
            If Val(TxtMCper.Text) > 0 Then
                S = S & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
            End If
            If Val(TxtMCpcs.Text) > 0 Then
                S = S & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
            End If
            If Val(TxtMCgm.Text) > 0 Then
                S = S & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
            End If
            If Val(TxtHMfix.Text) > 0 Then
                S = S & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
            End If
            If Val(TxtHMper.Text) > 0 Then
                S = S & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
            End If
            If Val(TxtHMpcs.Text) > 0 Then
                S = S & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
            End If
            If Val(TxtHMgm.Text) > 0 Then
                S = S & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
            End If
            ' One row per distinct tag identity, which is the set of non-aggregated columns, so
            ' the sums above are per tag.
            S = S & " group by isnull(T.DealerTagId,''),T.Maker,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            ' Diamond totals per tag, built like the stone totals from TagStone rows with DiaStone
            ' 'D', with the sums placed in the Dia and Diamond columns instead.
            S = S & " union all Select min(StockDate) StockDate,min(RDate) PlusDate,DATEDIFF(d,min(StockDate),'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') StkAge,DATEDIFF(d,min(RDate),'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') PluAge,isnull(T.DealerTagId,'') DealerTagID,T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath "
            S = S & ",Null PWastage,Null PWas,"
            S = S & "Null PMaking,Null PMak,"
            S = S & "Null PHallmark,Null PHM"

            ' Diamond rows, same date range and deletion test.
            S = S & " from " & arrstr(CNT) & "TagStone T with (nolock) where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            If Trim(TxtNode_Id.Text) <> "" Then
                S = S & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
            End If
            S = S & SubproStr
            If Trim(CboOrderNo.Text) = "." Then
                S = S & " and isnull(T.orderrepairno,'')<>'' "
            ElseIf Trim(CboOrderNo.Text) <> "" Then
                S = S & " and isnull(T.orderrepairno,'')='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' "
            End If
            If RadioHUID.Checked = True Then
                S = S & " and isnull(T.DealerTagID,'')<>'' and isnull(T.DealerTagID,'')<>isnull(T.TagID,'')"
            ElseIf RadioWOHUID.Checked = True Then
                S = S & " and (isnull(T.DealerTagID,'')='' or isnull(T.DealerTagID,'')=isnull(T.TagID,''))"
            End If
            S = S & Wherecondn
            If RadioTaged.Checked = True Then
                S = S & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')='Y') "
            ElseIf RadioNonTaged.Checked = True Then
                S = S & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')<>'Y') "
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    S = S & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    S = S & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If InStr(Trim(CboPCounter.Text), "`") > 0 Then
                    S = S & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product with (nolock) where ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & "))) "
                End If
            End If
            If (Trim(CmbParty.Text) <> "ALL") And (Trim(CmbParty.Text) <> "") Then
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    S = S & " and isnull(t.Maker,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                End If
            End If
            S = S & Branchstr2
            If Val(CboLot.Text) <> 0 Then
                S = S & " and isnull(t.lotno,0)=" & Val(CboLot.Text)
            End If
            If Val(TxtPcs.Text) > 0 Then
                S = S & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
            End If
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                S = S & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
            End If
            If Val(TxtTotDiaAmt.Text) > 0 Then
                S = S & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                S = S & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                S = S & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
            End If
            If Val(TxtTotStWt.Text) > 0 Then
                S = S & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
            End If
            If Trim(TxtOrdRepNo.Text) <> "" Then
                S = S & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
            End If
            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                S = S & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
            ElseIf Val(TxtFrTagNo.Text) > 0 Then
                S = S & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
            ElseIf Val(TxtToTagNo.Text) > 0 Then
                S = S & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
            End If
            If Val(TxtLessWt.Text) > 0 Then
                S = S & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
            End If
            If Val(TxtRateId.Text) > 0 Then
                S = S & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
            End If
            If Val(TxtRate.Text) > 0 Then
                S = S & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
            End If
            If Val(TxtWasFix.Text) > 0 Then
                S = S & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
            End If
            If Val(TxtWasPer.Text) > 0 Then
                S = S & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
            End If
            If Val(TxtWasPcs.Text) > 0 Then
                S = S & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
            End If
            If Val(TxtWasgm.Text) > 0 Then
                S = S & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
            End If
            If Val(TxtMCfix.Text) > 0 Then
                S = S & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
            End If
            If Val(TxtMCper.Text) > 0 Then
                S = S & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
            End If
            If Val(TxtMCpcs.Text) > 0 Then
                S = S & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
            End If
            If Val(TxtMCgm.Text) > 0 Then
                S = S & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
            End If
            If Val(TxtHMfix.Text) > 0 Then
                S = S & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
            End If
            If Val(TxtHMper.Text) > 0 Then
                S = S & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
            End If
            If Val(TxtHMpcs.Text) > 0 Then
                S = S & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
            End If
            If Val(TxtHMgm.Text) > 0 Then
                S = S & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
            End If
            ' Groups the diamond sums by the same tag identity columns as the stone select.
            S = S & " group by isnull(T.DealerTagId,''),T.Maker,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            ' Stone totals for non-tag items from NonTagStone rows with DiaStone 'T'. Dates and
            ' ages are NULL, as in the non-tag select.
            S = S & " union all Select Null StockDate,Null PlusDate,Null StkAge,Null PluAge,isnull(T.DealerTagId,'') DealerTagID,T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath "
            S = S & ",Null PWastage,Null PWas,"
            S = S & "Null PMaking,Null PMak,"
            S = S & "Null PHallmark,Null PHM"

            ' Besides the date and deletion tests, non-tag stone rows also need BckUp other than
            ' 'Y' and RecIss 'R', as the non-tag rows do.
            S = S & " from " & arrstr(CNT) & "NonTagStone T with (nolock) where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  "
            S = S & " AND ISNULL(T.BckUp,'')<>'Y' "
            S = S & "   and RecIss='R' "
            If Trim(TxtNode_Id.Text) <> "" Then
                S = S & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
            End If
            S = S & SubproStr
            If Trim(CboOrderNo.Text) = "." Then
                S = S & " and isnull(T.orderrepairno,'')<>'' "
            ElseIf Trim(CboOrderNo.Text) <> "" Then
                S = S & " and isnull(T.orderrepairno,'')='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' "
            End If
            If RadioHUID.Checked = True Then
                S = S & " and isnull(T.DealerTagID,'')<>'' and isnull(T.DealerTagID,'')<>isnull(T.TagID,'')"
            ElseIf RadioWOHUID.Checked = True Then
                S = S & " and (isnull(T.DealerTagID,'')='' or isnull(T.DealerTagID,'')=isnull(T.TagID,''))"
            End If
            S = S & Wherecondn
            If RadioTaged.Checked = True Then
                S = S & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')='Y') "
            ElseIf RadioNonTaged.Checked = True Then
                S = S & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')<>'Y') "
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    S = S & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    S = S & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If InStr(Trim(CboPCounter.Text), "`") > 0 Then
                    S = S & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product with (nolock) where ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & "))) "
                End If
            End If
            If (Trim(CmbParty.Text) <> "ALL") And (Trim(CmbParty.Text) <> "") Then
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    S = S & " and isnull(t.Maker,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                End If
            End If
            S = S & Branchstr2
            If Val(CboLot.Text) <> 0 Then
                S = S & " and isnull(t.lotno,0)=" & Val(CboLot.Text)
            End If
            If Val(TxtPcs.Text) > 0 Then
                S = S & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
            End If
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                S = S & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
            End If
            If Val(TxtTotDiaAmt.Text) > 0 Then
                S = S & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                S = S & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                S = S & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
            End If
            If Val(TxtTotStWt.Text) > 0 Then
                S = S & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
            End If
            If Trim(TxtOrdRepNo.Text) <> "" Then
                S = S & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
            End If
            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                S = S & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
            ElseIf Val(TxtFrTagNo.Text) > 0 Then
                S = S & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
            ElseIf Val(TxtToTagNo.Text) > 0 Then
                S = S & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
            End If
            If Val(TxtLessWt.Text) > 0 Then
                S = S & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
            End If
            If Val(TxtRateId.Text) > 0 Then
                S = S & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
            End If
            If Val(TxtRate.Text) > 0 Then
                S = S & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
            End If
            If Val(TxtWasFix.Text) > 0 Then
                S = S & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
            End If
            If Val(TxtWasPer.Text) > 0 Then
                S = S & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
            End If
            If Val(TxtWasPcs.Text) > 0 Then
                S = S & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
            End If
            If Val(TxtWasgm.Text) > 0 Then
                S = S & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
            End If
            If Val(TxtMCfix.Text) > 0 Then
                S = S & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
            End If
            If Val(TxtMCper.Text) > 0 Then
                S = S & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
            End If
            If Val(TxtMCpcs.Text) > 0 Then
                S = S & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
            End If
            If Val(TxtMCgm.Text) > 0 Then
                S = S & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
            End If
            If Val(TxtHMfix.Text) > 0 Then
                S = S & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
            End If
            If Val(TxtHMper.Text) > 0 Then
                S = S & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
            End If
            If Val(TxtHMpcs.Text) > 0 Then
                S = S & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
            End If
            If Val(TxtHMgm.Text) > 0 Then
                S = S & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
            End If
            ' Groups the non-tag stone sums by the tag identity columns.
            S = S & " group by isnull(T.DealerTagId,''),T.Maker,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            ' Diamond totals for non-tag items from NonTagStone rows with DiaStone 'D', with NULL
            ' dates and ages.
            S = S & " union all Select Null StockDate,Null PlusDate,Null StkAge,Null PluAge,isnull(T.DealerTagId,'') DealerTagID,T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath "
            S = S & ",Null PWastage,Null PWas,"
            S = S & "Null PMaking,Null PMak,"
            S = S & "Null PHallmark,Null PHM"

            ' Non-tag diamond rows, with the same backup and receipt tests as the other non-tag
            ' selects.
            S = S & " from " & arrstr(CNT) & "NonTagStone T with (nolock) where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  "
            S = S & " AND ISNULL(T.BckUp,'')<>'Y' "
            S = S & "  and RecIss='R' "
            If Trim(TxtNode_Id.Text) <> "" Then
                S = S & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
            End If
            S = S & SubproStr
            If Trim(CboOrderNo.Text) = "." Then
                S = S & " and isnull(T.orderrepairno,'')<>'' "
            ElseIf Trim(CboOrderNo.Text) <> "" Then
                S = S & " and isnull(T.orderrepairno,'')='" & Replace(Trim(CboOrderNo.Text), "'", "''") & "' "
            End If
            If RadioHUID.Checked = True Then
                S = S & " and isnull(T.DealerTagID,'')<>'' and isnull(T.DealerTagID,'')<>isnull(T.TagID,'')"
            ElseIf RadioWOHUID.Checked = True Then
                S = S & " and (isnull(T.DealerTagID,'')='' or isnull(T.DealerTagID,'')=isnull(T.TagID,''))"
            End If
            S = S & Wherecondn
            If RadioTaged.Checked = True Then
                S = S & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')='Y') "
            ElseIf RadioNonTaged.Checked = True Then
                S = S & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where isnull(Taged,'')<>'Y') "
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    S = S & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    S = S & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If InStr(Trim(CboPCounter.Text), "`") > 0 Then
                    S = S & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product with (nolock) where ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & "))) "
                End If
            End If
            If (Trim(CmbParty.Text) <> "ALL") And (Trim(CmbParty.Text) <> "") Then
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    S = S & " and isnull(t.Maker,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                End If
            End If
            S = S & Branchstr2
            If Val(CboLot.Text) <> 0 Then
                S = S & " and isnull(t.lotno,0)=" & Val(CboLot.Text)
            End If
            If Val(TxtPcs.Text) > 0 Then
                S = S & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
            End If
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                S = S & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
            End If
            If Val(TxtTotDiaAmt.Text) > 0 Then
                S = S & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                S = S & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                S = S & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
            End If
            If Val(TxtTotStWt.Text) > 0 Then
                S = S & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
            End If
            If Trim(TxtOrdRepNo.Text) <> "" Then
                S = S & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
            End If
            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                S = S & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
            ElseIf Val(TxtFrTagNo.Text) > 0 Then
                S = S & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
            ElseIf Val(TxtToTagNo.Text) > 0 Then
                S = S & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
            End If
            If Val(TxtLessWt.Text) > 0 Then
                S = S & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
            End If
            If Val(TxtRateId.Text) > 0 Then
                S = S & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
            End If
            If Val(TxtRate.Text) > 0 Then
                S = S & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
            End If
            If Val(TxtWasFix.Text) > 0 Then
                S = S & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
            End If
            If Val(TxtWasPer.Text) > 0 Then
                S = S & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
            End If
            If Val(TxtWasPcs.Text) > 0 Then
                S = S & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
            End If
            If Val(TxtWasgm.Text) > 0 Then
                S = S & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
            End If
            If Val(TxtMCfix.Text) > 0 Then
                S = S & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
            End If
            If Val(TxtMCper.Text) > 0 Then
                S = S & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
            End If
            If Val(TxtMCpcs.Text) > 0 Then
                S = S & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
            End If
            If Val(TxtMCgm.Text) > 0 Then
                S = S & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
            End If
            If Val(TxtHMfix.Text) > 0 Then
                S = S & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
            End If
            If Val(TxtHMper.Text) > 0 Then
                S = S & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
            End If
            If Val(TxtHMpcs.Text) > 0 Then
                S = S & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
            End If
            If Val(TxtHMgm.Text) > 0 Then
                S = S & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
            End If
            ' Groups the last select. After this the loop either ends or starts the estimate pass,
            ' which opens with " union all ".
            S = S & " group by isnull(T.DealerTagId,''),T.Maker,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
        Next
        ' SELECT INTO fails when the target table already exists. The clear call for this node's
        ' table, on the report connection, therefore comes before the statement runs.
        SKCLEAR("SKTAGPLUS" & Trim(Node_ID), RepTranCon)
        ' The finished statement is run once through TranCon; its first select creates and fills
        ' the report table.
        SKCREATE(S, TranCon)
        ' The view routine is called only after the table has been built.
        ViewsSRRA4("")
    End Sub
End Class
