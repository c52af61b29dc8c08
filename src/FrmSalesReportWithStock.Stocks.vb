' Builds a stock position as of the date in DtpStock by assembling SQL text from the form's filter
' controls and running it through conset in two passes. The first pass unions tagged items,
' non-tagged receipts and issues, and stone and diamond detail from the current transaction
' database, and also from a second database when an estimate server is configured. All of those
' rows go into a scratch table named SKTAGCHPLUSS plus the Node_ID. The second pass reads that
' table, joins names from MAINDB and writes the summary, total and missing-tag sections, each
' marked by its Sno value, into SKTAGCHPLUSS1 plus the Node_ID. The branch filter string built at
' the top is appended to every union branch in both passes.
Imports System.Data.SqlClient
Partial Public Class FrmSalesReportWithStock
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The work happens inside SQL Server rather than in memory. The same filter blocks are
    ''' repeated for each union branch, so a change to any one filter has to be copied into every
    ''' branch, or the branches will select different sets of rows. Both scratch tables are cleared
    ''' and rebuilt on every call, and the first must exist before the second SELECT INTO reads it.
    ''' </summary>
    Private Sub Stocks()
        ' STR collects the checked branches as an IN list on the alias T. Every query branch
        ' aliases its source table as T, so the same fragment can be appended to each of them
        ' unchanged.
        Dim STR As String = ""
        Dim STRSUB As String = ""
        Dim I As Integer
        ' This walks every item in the branch list, and only checked items contribute a code. An
        ' item whose text yields no positive number after the backtick is skipped silently instead
        ' of raising an error.
        For I = 0 To CboBranch.Items.Count - 1
            If CboBranch.Items.Item(I).Checked = True Then
                ' The branch code is the text after the first backtick, read with Val. For
                ' example, "Main`3" has its backtick at position 5, so Mid starts at 6 and gives
                ' "3", which Val turns into 3. Text with no backtick makes InStr return 0, so Mid
                ' starts at 1 and Val reads the whole name. A name such as "Main" gives 0 and is
                ' skipped.
                If Val(Trim(Mid(CboBranch.Items.Item(I).Text, InStr(Trim(CboBranch.Items.Item(I).Text), "`") + 1))) > 0 Then
                    If Trim(STR) = "" Then
                        ' The first accepted code opens the list. For example, after checking
                        ' items for branches 3 and 7, STR reads " and T.branch in(3,7" until the
                        ' closing parenthesis is added after the loop.
                        STR = " and T.branch in(" & Val(Trim(Mid(CboBranch.Items.Item(I).Text, InStr(Trim(CboBranch.Items.Item(I).Text), "`") + 1))) & ""
                        STRSUB = " and branch in(" & Val(Trim(Mid(CboBranch.Items.Item(I).Text, InStr(Trim(CboBranch.Items.Item(I).Text), "`") + 1))) & ""
                    Else
                        ' Each later code is appended after a comma, so the order of the list
                        ' follows the order of the items in CboBranch.
                        STR = STR & "," & Val(Trim(Mid(CboBranch.Items.Item(I).Text, InStr(Trim(CboBranch.Items.Item(I).Text), "`") + 1))) & ""
                        STRSUB = STRSUB & "," & Val(Trim(Mid(CboBranch.Items.Item(I).Text, InStr(Trim(CboBranch.Items.Item(I).Text), "`") + 1))) & ""
                    End If
                End If
            End If
        Next
        ' When no checked item produced a code, a comparison with a fixed branch number takes the
        ' place of the IN list. This keeps every later append of STR syntactically valid, because
        ' the list is never left open without a closing parenthesis.
        If Trim(STR) = "" Then
            STR = " and T.Branch=99999999999999 "
            STRSUB = " and Branch=99999999999999 "
        Else
            ' The closing parenthesis is added only here, after all codes have been gathered.
            ' Adding it inside the loop would break the IN list as soon as a second branch was
            ' checked.
            STR = STR & ") "
            STRSUB = STRSUB & ") "
        End If
        Dim SelectStr1 As String = ""
        Dim strRateField As String = ""
        Dim strTagsNotIn As String = ""
        Dim strTagNoGet As String = ""
        Dim OpenColoum As Boolean = False
        Dim blnPlusDate As Boolean = False
        ' AllowFrom is a fixed lower bound for the RDate window. Every branch of both passes uses
        ' the range AllowFrom..AllowUpto, so any record dated before it falls out of the report.
        Dim AllowFrom As Date = CDate("31/Dec/2000")
        ' Formatting the picker value as a day-month-year string and converting it back drops the
        ' time part. AllowUpto therefore compares as a plain date in every Between and IDate test
        ' below.
        Dim AllowUpto As Date = CDate(Format(DtpStock.Value, "dd/MMM/yyyy"))
        strTagNoGet = ""
        Do While Trim(strTagNoGet) <> ""
            If Trim(strTagsNotIn) <> "" Then strTagsNotIn = strTagsNotIn & ","
            If InStr(Trim(strTagNoGet), ",") > 0 Then
                strTagsNotIn = strTagsNotIn & "'" & Mid(Trim(strTagNoGet), 1, InStr(Trim(strTagNoGet), ",") - 1) & "'"
                strTagNoGet = Mid(Trim(strTagNoGet), InStr(Trim(strTagNoGet), ",") + 1)
            Else
                strTagsNotIn = strTagsNotIn & "'" & Trim(strTagNoGet) & "'"
                strTagNoGet = ""
            End If
        Loop
        ' This chooses the per-piece rate column used for stock value. With ChkSelPurRate ticked,
        ' the value comes from PurRate; otherwise it comes from RateID. Either way it is
        ' multiplied by Pieces and stored under the alias RateId.
        If Me.ChkSelPurRate.Checked = True Then
            strRateField = "PurRate"
        Else
            strRateField = "RateID"
        End If
        ' The help label is cleared before the queries run, so text from an earlier action does
        ' not stay visible next to the new result.
        LblHelp.Text = ""

        SelectStr1 = ""
        ' The estimate source is used only when the ESTIMATESERVER parameter is not blank. If
        ' ESTIMATECODE is blank, SelectStr1 stays empty and the second database is skipped as
        ' well.
        If Trim(conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            SelectStr1 = conset.SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(SelectStr1) <> "" Then
                SelectStr1 = conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & SelectStr1
                ' The prefix ends with the last four characters of TRANDB and ".Dbo.". For
                ' example, a server parameter "Srv", a code "Est" and a TRANDB of "XYZ1234" give
                ' "Srv.Est1234.Dbo.", because Mid starts at Len minus 3, which is 4.
                SelectStr1 = SelectStr1 & Mid(Trim(conset.TRANDB), Len(Trim(conset.TRANDB)) - 3) & ".Dbo."
            End If
        End If
        ' j is the upper bound of the database loop. It is 0 for the current database only, and 1
        ' when an estimate prefix exists.
        Dim j As Integer = 0
        Dim SctDB() As String
        ' SctDB has room for 101 prefixes, but only index 0, which stays empty, and index 1, which
        ' holds the estimate prefix, are ever filled here.
        ReDim SctDB(100)
        Dim k As Integer
        j = 0
        ' Raising j to 1 adds a second pass of the loop. That pass reads the same table names
        ' through the four-part prefix in SelectStr1.
        If Trim(SelectStr1) <> "" Then
            j = 1
        End If
        Dim DBSTUFF As String
        DBSTUFF = ""
        ' Each pass appends nine query branches to DBSTUFF for one database. With j equal to 1,
        ' the text holds eighteen branches joined by union all.
        For k = 0 To j
            SctDB(k) = ""
            ' With k equal to 0 the prefix stays empty, so the table names resolve in the
            ' connection's current database.
            If k = 1 Then
                SctDB(k) = SelectStr1
            End If

            ' The separator is added only before the second database's branches. The first branch
            ' of the whole statement must not begin with union all.
            If Trim(DBSTUFF) <> "" Then
                DBSTUFF = DBSTUFF & " union all "
            End If
            ' Tagged items supply the metal figures, with Pieces times the chosen rate giving the
            ' value. Only this first branch, on pass 0, carries the INTO clause. In SQL Server an
            ' INTO on the first select of a union writes the entire union into the new table. Rows
            ' flagged De = 'Y' are excluded, and so are rows whose IDate is set and not later than
            ' AllowUpto.
            DBSTUFF = DBSTUFF & " Select 0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,isnull(" & Trim(strRateField) & ",0)*isnull(Pieces,0) RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath " & IIf(k = 0, " into SKTAGCHPLUSS" & Trim(conset.Node_ID) & " ", "") & " from " & SctDB(k) & "Taged T where Rdate Between '" & Format(AllowFrom, "dd/MMM/yyyy") & "' and '" & Format(AllowUpto, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(AllowUpto, "dd/MMM/yyyy") & "') "
            If OpenColoum = True Then
                DBSTUFF = DBSTUFF & " and isnull(T.AllowRateDisc,'')='Y' "
            End If
            ' The metal filter applies only when the metal text contains a backtick. The text
            ' after it is compared with Product.Metal, and single quotes are doubled so the value
            ' stays inside its SQL string literal.
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    DBSTUFF = DBSTUFF & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                End If
            End If
            ' The division filter does no blank-text check. Blank text or text without a backtick
            ' gives Val 0, which fails the greater-than-zero test, so no subproduct subquery is
            ' added.
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            ' The department is skipped when its text is "ALL" or blank. Otherwise the number
            ' after the backtick limits rows to subproducts in that department, read from MAINDB.
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                DBSTUFF = DBSTUFF & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            ' The product, subproduct, size, tag type and counter filters all follow the same
            ' pattern. Each applies only when its text is not blank and the number after the
            ' backtick is greater than zero.
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            ' Size, tag type and counter are compared through isnull(...,0). A row with a null
            ' code matches only when the selected code is 0, and these blocks never add a filter
            ' for 0.
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    ' For the five listed company codes, the tag type is looked up on SubProduct,
                    ' so a row matches by its subproduct's TagType. For any other company code,
                    ' the row's own TagType column is compared directly.
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        DBSTUFF = DBSTUFF & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        DBSTUFF = DBSTUFF & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If

            ' The counter filter compares the Counter column of the source table. This column is
            ' filtered but is not among the selected columns.
            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                End If
            End If

            ' The branch list goes last in every branch. It therefore narrows the rows of each
            ' source table independently, and none of the branches inherits a condition from
            ' another.
            DBSTUFF = DBSTUFF & STR

            ' Non-tagged receipts (RecIss = 'R') add positive pieces, weights and value. The
            ' selected columns must match the first branch in count and position, because union
            ' all pairs columns by position and not by alias. On the estimate pass, rows with
            ' BckUp = 'Y' are left out as well.
            DBSTUFF = DBSTUFF & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,isnull(" & Trim(strRateField) & ",0)*isnull(Pieces,0) RateID,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & SctDB(k) & "NonTaged T where Rdate Between '" & Format(AllowFrom, "dd/MMM/yyyy") & "' and '" & Format(AllowUpto, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' " & IIf(k > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & " and RecIss='R' "
            If OpenColoum = True Then
                DBSTUFF = DBSTUFF & " and isnull(T.AllowRateDisc,'')='Y' "
            End If
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    DBSTUFF = DBSTUFF & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                End If
            End If
            ' This filter block repeats the tagged branch's filters word for word. Each union
            ' branch needs its own copy, because a WHERE clause belongs only to the select it
            ' follows.
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                DBSTUFF = DBSTUFF & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        DBSTUFF = DBSTUFF & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        DBSTUFF = DBSTUFF & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If

            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                End If
            End If

            DBSTUFF = DBSTUFF & STR

            ' Non-tagged issues (RecIss = 'I') are negated, so the later sums net them against
            ' receipts. For example, a receipt of 10 pieces and an issue of 4 pieces at rate 250
            ' give 10 - 4 = 6 pieces. Their values, 2500 and -1000, net to 1500. Nulls are changed
            ' to 0 before the negation, so a null weight adds 0 rather than null.
            DBSTUFF = DBSTUFF & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,isnull(Pieces,0)*-1 Pieces,ISNULL(GrsWeight,0)*-1 GrsWeight,isnull(NetWeight,0)*-1 NetWeight,isnull(LessWeight,0)*-1 LessWeight,(isnull(Pieces,0)*isnull(" & Trim(strRateField) & ",0))*-1 RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & SctDB(k) & "NonTaged T where Rdate Between '" & Format(AllowFrom, "dd/MMM/yyyy") & "' and '" & Format(AllowUpto, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(k > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I' "
            If OpenColoum = True Then
                DBSTUFF = DBSTUFF & " and isnull(T.AllowRateDisc,'')='Y' "
            End If
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    DBSTUFF = DBSTUFF & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                End If
            End If
            ' Same filter set as the receipt branch. If the two branches were filtered
            ' differently, the issue rows would no longer cancel against the matching receipts.
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                DBSTUFF = DBSTUFF & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        DBSTUFF = DBSTUFF & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        DBSTUFF = DBSTUFF & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If

            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                End If
            End If

            ' Appending an empty string leaves STR unchanged. The issue branch therefore gets the
            ' same branch list as the other branches.
            DBSTUFF = DBSTUFF & STR & ""

            ' Stones (DiaStone = 'T') on tagged items are summed into the stone columns, and the
            ' metal columns and diamond columns are set to 0. This way a single scratch row never
            ' counts both metal and stone. The same IDate and date conditions as the tagged branch
            ' keep stone rows in step with their items.
            DBSTUFF = DBSTUFF & " union all Select 0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & SctDB(k) & "TagStone T where isnull(DiaStone,'')='T' and Rdate Between '" & Format(AllowFrom, "dd/MMM/yyyy") & "' and '" & Format(AllowUpto, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(AllowUpto, "dd/MMM/yyyy") & "') "
            If OpenColoum = True Then
                DBSTUFF = DBSTUFF & " and isnull(T.AllowRateDisc,'')='Y' "
            End If
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    DBSTUFF = DBSTUFF & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                End If
            End If
            ' The stone branches reuse the item-level filters. TagStone must therefore carry
            ' Procode, SubCode, SizeCode, TagType, Counter and Branch columns for this SQL to run.
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                DBSTUFF = DBSTUFF & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        DBSTUFF = DBSTUFF & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        DBSTUFF = DBSTUFF & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If

            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                End If
            End If

            DBSTUFF = DBSTUFF & STR
            ' Grouping by every non-aggregated column gives one stone row for each distinct tag
            ' key. Remarks is included because this branch selects it from TagStone. A column
            ' selected without being grouped or aggregated would fail the whole statement.
            DBSTUFF = DBSTUFF & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"

            ' Diamonds (DiaStone = 'D') on tagged items fill only the diamond columns, while the
            ' stone columns are 0. Later sums can then total stones and diamonds separately from
            ' the same scratch table.
            DBSTUFF = DBSTUFF & " union all Select 0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & SctDB(k) & "TagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(AllowFrom, "dd/MMM/yyyy") & "' and '" & Format(AllowUpto, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(AllowUpto, "dd/MMM/yyyy") & "') "
            If OpenColoum = True Then
                DBSTUFF = DBSTUFF & " and isnull(T.AllowRateDisc,'')='Y' "
            End If
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    DBSTUFF = DBSTUFF & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                End If
            End If
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                DBSTUFF = DBSTUFF & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        DBSTUFF = DBSTUFF & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        DBSTUFF = DBSTUFF & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If

            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                End If
            End If

            DBSTUFF = DBSTUFF & STR
            ' This grouping matches the stone branch above, including Remarks, because this branch
            ' also selects Remarks from TagStone.
            DBSTUFF = DBSTUFF & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"

            ' Stone receipts on non-tagged stock add positive stone figures. Because Remarks is
            ' selected as Null here, it is left out of the group by that follows.
            DBSTUFF = DBSTUFF & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & SctDB(k) & "NonTagStone T where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(AllowFrom, "dd/MMM/yyyy") & "' and '" & Format(AllowUpto, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(k > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='R' "
            If OpenColoum = True Then
                DBSTUFF = DBSTUFF & " and isnull(T.AllowRateDisc,'')='Y' "
            End If
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    DBSTUFF = DBSTUFF & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                End If
            End If
            ' The non-tagged stone branches use the same filter set as every other branch. On the
            ' estimate pass they also carry the BckUp exclusion, added in the select text above.
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                DBSTUFF = DBSTUFF & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        DBSTUFF = DBSTUFF & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        DBSTUFF = DBSTUFF & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If

            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                End If
            End If

            DBSTUFF = DBSTUFF & STR
            ' The grouping leaves out Remarks, because this branch selects a constant Null for it
            ' and no source column.
            DBSTUFF = DBSTUFF & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

            ' Stone issues on non-tagged stock are negated after summing. For example, stone
            ' receipts of 5.250 ct and issues of 1.000 ct net to 4.250 ct once the scratch table
            ' is totalled.
            DBSTUFF = DBSTUFF & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0))*-1 StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0))*-1 StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0))*-1 StonePcs,0 DiamondPcs,sum(isnull(Amount,0))*-1 StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0))*-1 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & SctDB(k) & "NonTagStone T where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(AllowFrom, "dd/MMM/yyyy") & "' and '" & Format(AllowUpto, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(k > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I' "
            If OpenColoum = True Then
                DBSTUFF = DBSTUFF & " and isnull(T.AllowRateDisc,'')='Y' "
            End If
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    DBSTUFF = DBSTUFF & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                End If
            End If
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                DBSTUFF = DBSTUFF & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        DBSTUFF = DBSTUFF & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        DBSTUFF = DBSTUFF & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If

            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                End If
            End If

            DBSTUFF = DBSTUFF & STR
            DBSTUFF = DBSTUFF & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

            ' Diamond receipts on non-tagged stock fill only the diamond columns. Like the other
            ' non-tagged branches, they skip the IDate test and are selected by RecIss alone.
            DBSTUFF = DBSTUFF & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & SctDB(k) & "NonTagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(AllowFrom, "dd/MMM/yyyy") & "' and '" & Format(AllowUpto, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' " & IIf(k > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='R' "
            If OpenColoum = True Then
                DBSTUFF = DBSTUFF & " and isnull(T.AllowRateDisc,'')='Y' "
            End If
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    DBSTUFF = DBSTUFF & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                End If
            End If
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                DBSTUFF = DBSTUFF & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        DBSTUFF = DBSTUFF & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        DBSTUFF = DBSTUFF & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If

            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                End If
            End If

            DBSTUFF = DBSTUFF & STR
            DBSTUFF = DBSTUFF & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

            ' Diamond issues on non-tagged stock are negated, which closes the set of nine
            ' branches for this database. The next pass of the loop, if any, starts with union
            ' all.
            DBSTUFF = DBSTUFF & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0))*-1 DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0))*-1 DiaWtGm,0 StonePcs,sum(isnull(Pieces,0))*-1 DiamondPcs,0 StoneAmt,sum(isnull(Amount,0))*-1 DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0))*-1 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & SctDB(k) & "NonTagStone T where isnull(DiaStone,'')='D'  and  Rdate Between '" & Format(AllowFrom, "dd/MMM/yyyy") & "' and '" & Format(AllowUpto, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(k > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "  and RecIss='I' "
            If OpenColoum = True Then
                DBSTUFF = DBSTUFF & " and isnull(T.AllowRateDisc,'')='Y' "
            End If
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    DBSTUFF = DBSTUFF & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                End If
            End If
            If Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct  with (nolock) where Divisioncode=" & Val(Trim(Mid(CboDivision.Text, InStr(Trim(CboDivision.Text), "`") + 1))) & ") "
            End If
            If Trim(CboDepartment.Text) <> "ALL" And Trim(CboDepartment.Text) <> "" Then
                DBSTUFF = DBSTUFF & " and T.subcode in(Select subcode from " & conset.MAINDB & ".Dbo.Subproduct with (nolock)  where pdepartmentcode=" & Val(Trim(Mid(CboDepartment.Text, InStr(Trim(CboDepartment.Text), "`") + 1))) & ") "
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        DBSTUFF = DBSTUFF & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        DBSTUFF = DBSTUFF & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If

            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    DBSTUFF = DBSTUFF & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                End If
            End If

            DBSTUFF = DBSTUFF & STR
            ' After the last group by, DBSTUFF holds one complete SELECT ... INTO statement. No
            ' branch adds an ORDER BY, so the row order in the scratch table is not defined.
            DBSTUFF = DBSTUFF & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
        Next
        ' The node-specific scratch table is cleared before it is rebuilt. SELECT INTO creates a
        ' new table, so a table left from an earlier run would otherwise get in the way. The
        ' Node_ID suffix gives each node its own table name.
        conset.SKCLEAR("SKTAGCHPLUSS" & Trim(conset.Node_ID), conset.TranCon)
        ' This runs the whole union on the transaction connection and materialises all nine (or
        ' eighteen) branches into SKTAGCHPLUSS plus the Node_ID.
        conset.SKCREATE(DBSTUFF, conset.TranCon)

        ' The Sno 0 section holds one row per branch, product and subproduct. The inner join to
        ' Product drops scratch rows whose Procode has no product record. The left join to
        ' SubProduct keeps rows without a subproduct, leaving SubProName null. Values are cast to
        ' two decimals and stone weights are rounded to three. This select's INTO creates
        ' SKTAGCHPLUSS1 from the whole union that follows.
        DBSTUFF = "Select 0 Sno,P.ProName,S.SubProName,Null PlusDate," & IIf(blnPlusDate = True, " T.TagId", " Null") & " TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight,cast(sum(T.RateID) as decimal(15,2)) RateID,Null OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,Null OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,Null LotNo,T.ProCode,T.SubCode,Null TagType,Null SizeCode,T.Branch,Null PictPath,0 TagNo," & IIf(blnPlusDate = True, " cast((case when isnull(sum(T.Pieces),0)<>0 then cast(round(isnull(sum(T.RateID),0)/isnull(sum(T.Pieces),0),2) as decimal(15,2)) end) as varchar(100))", " Null") & " Remarks into SKTAGCHPLUSS1" & Trim(conset.Node_ID) & " from SKTAGCHPLUSS" & Trim(conset.Node_ID) & " T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(AllowFrom, "dd/MMM/yyyy") & "' and '" & Format(AllowUpto, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' AND ISNULL(T.SNO,0)<>1 "
        ' The second pass reapplies only the product, subproduct, size, tag type and branch
        ' filters. Metal, division, department and counter were already applied when the scratch
        ' table was filled.
        If Trim(CboProName.Text) <> "" Then
            If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboSubProName.Text) <> "" Then
            If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboSize.Text) <> "" Then
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
            End If
        End If

        If Trim(CboTagType.Text) <> "" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                    DBSTUFF = DBSTUFF & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                Else
                    DBSTUFF = DBSTUFF & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                End If
            End If
        End If
        ' STR still works here because the scratch table is also aliased as T, and it keeps the
        ' Branch column.
        DBSTUFF = DBSTUFF & STR
        ' Grouping by T.Branch yields separate rows for the same product in different branches.
        ' Only the Sno 12 section further down groups without the branch.
        DBSTUFF = DBSTUFF & " group by T.Branch,proname,subproname,t.procode,t.subcode " & IIf(blnPlusDate = True, ",T.TagId", "")

        ' The Sno 1 row totals the same rows and filters as the Sno 0 section without grouping, so
        ' it always returns exactly one row. The selected column list must keep the Sno 0 order,
        ' because union all matches columns by position.
        DBSTUFF = DBSTUFF & " union all Select 1 Sno,'' ProName,'Total' SubProName,Null PlusDate,'' TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight),sum(T.NetWeight),sum(T.LessWeight),cast(sum(T.RateID) as decimal(15,2)) as RateID,'' OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,0 LotNo,0 ProCode,0 SubCode,0 TagType,0 SizeCode,0 Branch,'' PictPath,0 TagNo,'' Remarks from SKTAGCHPLUSS" & Trim(conset.Node_ID) & " T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(AllowFrom, "dd/MMM/yyyy") & "' and '" & Format(AllowUpto, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  AND ISNULL(T.SNO,0)<>1 "
        If Trim(CboProName.Text) <> "" Then
            If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboSubProName.Text) <> "" Then
            If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboSize.Text) <> "" Then
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
            End If
        End If

        If Trim(CboTagType.Text) <> "" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                    DBSTUFF = DBSTUFF & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                Else
                    DBSTUFF = DBSTUFF & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                End If
            End If
        End If

        ' The total row gets the same branch list as the detail rows. If it did not, the total
        ' would disagree with the detail rows above it.
        DBSTUFF = DBSTUFF & STR
        ' The Sno 5 row totals only scratch rows with BType 'MISS' and SNO 1, using the same item
        ' filters as the sections before it.
        DBSTUFF = DBSTUFF & " union all Select 5 Sno,'' ProName,'Missing Tag' SubProName,Null PlusDate,'' TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight),sum(T.NetWeight),sum(T.LessWeight),cast(sum(T.RateID) as decimal(15,2)) as RateID,'' OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,0 LotNo,0 ProCode,0 SubCode,0 TagType,0 SizeCode,0 Branch,'' PictPath,0 TagNo,'' Remarks from SKTAGCHPLUSS" & Trim(conset.Node_ID) & " T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(AllowFrom, "dd/MMM/yyyy") & "' and '" & Format(AllowUpto, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' AND ISNULL(T.BType,'')='MISS'  AND T.SNO=1 "
        If Trim(CboProName.Text) <> "" Then
            If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboSubProName.Text) <> "" Then
            If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboSize.Text) <> "" Then
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
            End If
        End If

        If Trim(CboTagType.Text) <> "" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                    DBSTUFF = DBSTUFF & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                Else
                    DBSTUFF = DBSTUFF & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                End If
            End If
        End If

        DBSTUFF = DBSTUFF & STR
        ' Without a group by, the aggregate gives a single row. The having clause drops that row
        ' whenever its pieces sum to zero or null.
        DBSTUFF = DBSTUFF & "  having isnull(sum(T.Pieces),0)<>0 "
        ' The Sno 6 row subtracts rows whose SNO is 1 from all other rows for pieces, weights and
        ' value. For example, 10 pieces on SNO 0 rows and 2 pieces on SNO 1 rows give 10 - 2 = 8.
        ' The stone and diamond columns are summed without that sign change.
        DBSTUFF = DBSTUFF & " union all Select 6 Sno,'' ProName,'Actual Total' SubProName,Null PlusDate,'' TagId,sum(case when isnull(sno,0)<>1 then T.Pieces else -T.Pieces end) Pieces,sum(case when isnull(sno,0)<>1 then T.GrsWeight else -T.GrsWeight end) GrsWeight,sum(case when isnull(sno,0)<>1 then T.NetWeight else -T.NetWeight end) NetWeight,sum(case when isnull(sno,0)<>1 then T.LessWeight else -T.LessWeight end) LessWeight,cast(sum(case when isnull(sno,0)<>1 then T.RateID else -T.RateID end) as decimal(15,2)) as RateID,'' OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,0 LotNo,0 ProCode,0 SubCode,0 TagType,0 SizeCode,0 Branch,'' PictPath,0 TagNo,'' Remarks from SKTAGCHPLUSS" & Trim(conset.Node_ID) & " T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(AllowFrom, "dd/MMM/yyyy") & "' and '" & Format(AllowUpto, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  "
        If Trim(CboProName.Text) <> "" Then
            If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboSubProName.Text) <> "" Then
            If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboSize.Text) <> "" Then
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
            End If
        End If

        If Trim(CboTagType.Text) <> "" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                    DBSTUFF = DBSTUFF & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                Else
                    DBSTUFF = DBSTUFF & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                End If
            End If
        End If

        ' The branch list and the item filters match the Total row, so this figure and the Total
        ' are computed from the same set of rows.
        DBSTUFF = DBSTUFF & STR
        ' As with Sno 5, this row disappears when its pieces total zero. Within the having clause,
        ' isnull changes a null sum to 0 before the comparison.
        DBSTUFF = DBSTUFF & "  having isnull(sum(T.Pieces),0)<>0 "
        ' The Sno 10 row contains only nulls and a zero TagNo. Grouping by BType with the 'MISS'
        ' condition gives at most one such row, and only when the SNO 1 missing rows have a
        ' nonzero piece total. This row does not apply the item filters or the branch list.
        DBSTUFF = DBSTUFF & " union all Select 10 Sno,Null ProName,Null SubProName,Null PlusDate,Null TagId,Null Pieces,Null GrsWeight,Null NetWeight,Null LessWeight,Null RateID,Null OpenCloseSet,Null StnWtCt,Null DiaWtCt,Null StnWtGm,Null DiaWtGm,Null StonePcs,Null diamondpcs,Null StoneAmt,Null DiamondAmt,Null OrderRepairNo,Null StnWt,Null DiaWt,Null MinusDate,Null LotNo,Null ProCode,Null SubCode,Null TagType,Null SizeCode,Null Branch,Null PictPath,0 TagNo,Null Remarks  from SKTAGCHPLUSS" & Trim(conset.Node_ID) & " T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(AllowFrom, "dd/MMM/yyyy") & "' and '" & Format(AllowUpto, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' and isnull(T.BType,'')='MISS' AND T.SNO=1 group by isnull(T.BType,'') having isnull(sum(T.Pieces),0)<>0 "

        ' The Sno 11 row carries the heading text in SubProName and uses the same condition as Sno
        ' 10, so the two rows appear or vanish together.
        DBSTUFF = DBSTUFF & " union all Select 11 Sno,Null ProName,'MISSING TAG DETAILS' SubProName,Null PlusDate,Null TagId,Null Pieces,Null GrsWeight,Null NetWeight,Null LessWeight,Null RateID,Null OpenCloseSet,Null StnWtCt,Null DiaWtCt,Null StnWtGm,Null DiaWtGm,Null StonePcs,Null diamondpcs,Null StoneAmt,Null DiamondAmt,Null OrderRepairNo,Null StnWt,Null DiaWt,Null MinusDate,Null LotNo,Null ProCode,Null SubCode,Null TagType,Null SizeCode,Null Branch,Null PictPath,0 TagNo,Null Remarks  from SKTAGCHPLUSS" & Trim(conset.Node_ID) & " T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(AllowFrom, "dd/MMM/yyyy") & "' and '" & Format(AllowUpto, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' and isnull(T.BType,'')='MISS'  AND T.SNO=1 group by isnull(T.BType,'') having isnull(sum(T.Pieces),0)<>0 "

        ' The Sno 12 section lists the SNO 1 'MISS' rows per product and subproduct across all
        ' selected branches. Branch is selected as Null, so the output has no branch column to
        ' group on.
        DBSTUFF = DBSTUFF & " union all Select 12 Sno,P.ProName,S.SubProName,Null PlusDate,Null TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight,cast(sum(T.RateID) as decimal(15,2)) RateID,Null OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,Null OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,Null LotNo,T.ProCode,T.SubCode,Null TagType,Null SizeCode,Null Branch,Null PictPath,0 TagNo,Null Remarks  from SKTAGCHPLUSS" & Trim(conset.Node_ID) & " T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(AllowFrom, "dd/MMM/yyyy") & "' and '" & Format(AllowUpto, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' and isnull(T.BType,'')='MISS'  AND T.SNO=1  "
        If Trim(CboProName.Text) <> "" Then
            If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboSubProName.Text) <> "" Then
            If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboSize.Text) <> "" Then
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
            End If
        End If

        If Trim(CboTagType.Text) <> "" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                    DBSTUFF = DBSTUFF & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                Else
                    DBSTUFF = DBSTUFF & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                End If
            End If
        End If
        DBSTUFF = DBSTUFF & STR
        ' Grouping without T.Branch merges the same product from different branches into one row,
        ' unlike the Sno 0 section.
        DBSTUFF = DBSTUFF & " group by proname,subproname,t.procode,t.subcode "
        ' The Sno 13 row totals the Sno 12 section. It uses the same filters but no grouping, so
        ' it gives one row even when no rows match, and that row then has null sums.
        DBSTUFF = DBSTUFF & " union all Select 13 Sno,'' ProName,'Total' SubProName,Null PlusDate,'' TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight),sum(T.NetWeight),sum(T.LessWeight),cast(sum(T.RateID) as decimal(15,2)) as RateID,'' OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,0 LotNo,0 ProCode,0 SubCode,0 TagType,0 SizeCode,0 Branch,'' PictPath,0 TagNo,'' Remarks from SKTAGCHPLUSS" & Trim(conset.Node_ID) & " T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(AllowFrom, "dd/MMM/yyyy") & "' and '" & Format(AllowUpto, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' AND ISNULL(T.BType,'')='MISS'  AND T.SNO=1 "
        If Trim(CboProName.Text) <> "" Then
            If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboSubProName.Text) <> "" Then
            If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboSize.Text) <> "" Then
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                DBSTUFF = DBSTUFF & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
            End If
        End If

        If Trim(CboTagType.Text) <> "" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                    DBSTUFF = DBSTUFF & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                Else
                    DBSTUFF = DBSTUFF & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                End If
            End If
        End If

        ' The statement ends without an ORDER BY. Any consumer that needs the sections in order
        ' has to sort SKTAGCHPLUSS1 by Sno itself.
        DBSTUFF = DBSTUFF & STR

        ' The summary table is cleared just before its SELECT INTO runs. This comes after the
        ' scratch table has been filled, because the statement reads from that table.
        conset.SKCLEAR("SKTAGCHPLUSS1" & Trim(conset.Node_ID), conset.TranCon)
        ' This runs the whole section union and writes every Sno band into SKTAGCHPLUSS1 plus the
        ' Node_ID in one statement.
        conset.SKCREATE(DBSTUFF, conset.TranCon)

        ' After the build, any row with a zero or null value but a nonzero gross weight gets the
        ' gross weight copied into RateID. For example, a row with RateID 0 and GrsWeight 12.500
        ' ends with RateID 12.500. Rows where both are zero keep 0.
        conset.SKCREATE("UpDate SKTAGCHPLUSS1" & Trim(conset.Node_ID) & " Set RateID=GrsWeight where isnull(RateID,0)=0 and isnull(GrsWeight,0)<>0 ", conset.TranCon)

    End Sub

End Class
