' Handles keys pressed in the CboBranch combo of a branch receipt screen. On Enter it validates
' the receipt type, the cash counter, the CboBranch branch (the transfer side) and the CboToBranch
' branch (the stock side), and reads each branch's company code and database names from the Branch
' table. It then builds one UNION ALL statement over six branch tables of the transfer company and
' stores the result with SELECT INTO in a work table named SKTAGEDBRANCHRecd followed by Node_ID.
' That work table supplies the date range for the two date pickers and the comma-separated issue
' numbers in TxtBillNo. On F1 it refills the CboBranch list according to the company code, the
' receipt type and the CboToBranch code, then opens the list.
Imports System.Data.SqlClient

Partial Public Class FrmJewelleryBranchReceiptsTaged
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only Enter and F1 are handled; other keys pass through. Both paths read the code part of
    ''' combo texts shaped as a name, a backtick and a numeric code, such as "North`5": InStr finds
    ''' the backtick at 6, Mid from 7 gives "5", and Val gives 5. When there is no backtick, InStr
    ''' returns 0, Mid from 1 returns the whole text, and a name that starts with a letter gives Val
    ''' 0. The checks below treat 0 as no selection.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        ' The Enter path is the search. The grid reset and every check below run only for this
        ' key.
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            Dim CounterStr As String = ""
            ' Both grids are unbound first, so rows from an earlier search do not stay on screen
            ' if this search stops at a validation message.
            MsfSummary.DataSource = Nothing : Msf.DataSource = Nothing
            ' The receipt type drives the Itype filter in all six parts of the query, so an empty
            ' type stops the handler before any shared field is changed.
            If Trim(cboOnlineType.Text) = "" Then MsgBox("Invalid Receipt Type") : Exit Sub
            ' Lists the active cash counters of this node. The isnull turns a NULL Active into '',
            ' so only rows marked 'N' are left out.
            CounterStr = "select CashCounter Name,CashcounterCode Code, 0 Sno from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_ID) & "'"
            ' The list is filled only when no counter is shown, so a counter the user already
            ' picked is kept. After filling, the first item becomes the current counter, and an
            ' empty list stops the handler.
            If CboCashCounter.Text = "" Then
                CboCashCounter = FillComboBox(CboCashCounter, CounterStr, MainCon, "")
                If CboCashCounter.Items.Count = 0 Then MsgBox("CASH COUNTER INVALID") : Exit Sub
                CboCashCounter.Text = CboCashCounter.Items(0)
            End If
            Dim ChkRate As String = ""
            ' Rejects a CboBranch entry whose code after the backtick reads as zero or is not
            ' numeric. This happens before any database lookup.
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) = 0 Then MsgBox("Invalid Branch Selection") : Exit Sub
            ' Both codes are cleared so that a Branch lookup that finds no row leaves
            ' TransferCompCode empty. That triggers the 'Invalid Company' exit instead of reusing
            ' the code from an earlier Enter.
            CompanyCode = ""
            TransferCompCode = ""
            ' The reader from each SKDATA call below is assigned to this one variable, and most
            ' uses read only its first row.
            Dim SKCMD As SqlClient.SqlDataReader
            ' Looks up the CboBranch branch by its name, the text before the backtick. Single
            ' quotes are doubled so that a name containing an apostrophe stays inside the SQL
            ' string literal.
            SKCMD = SKDATA("Select * from .dbo.Branch with (nolock) where Branch='" & Replace(Trim(Mid(CboBranch.Text, 1, InStr(Trim(CboBranch.Text), "`") - 1)), "'", "''") & "' ", MainCon)
            ' If no Branch row matches, TransferMainDB, TransferTranDB and TransferServer keep
            ' their earlier values. Only TransferCompCode was cleared, and its check below stops
            ' the handler.
            If SKCMD.Read Then
                ' The company code is trimmed and upper-cased, and both database names are built
                ' from it. These are shared fields, so they keep their values after the handler
                ' returns.
                TransferCompCode = UCase(Trim(SKCMD!compcode & ""))
                TransferMainDB = TransferCompCode & "MAIN"
                ' Keeps the last four characters of TRANDB and puts the transfer company code in
                ' front. With TRANDB "ABCT0001" (length 8), Mid starts at 5 and yields "0001", so
                ' company "XYZ" gives "XYZ0001".
                TransferTranDB = TransferCompCode & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3)
                TransferServer = UCase(Trim(SKCMD!ServerName & ""))
            End If
            If Trim(TransferCompCode) = "" Then MsgBox("Invalid Company") : Exit Sub
            ' TransferConChks is called for its effect on TransferConChk, which is read on the
            ' next line. The ParamControl reads and the work-table statements below run on
            ' TransferMainCon and TransferTranCon, so none of them may run when the check is
            ' False.
            TransferConChks()
            If TransferConChk = False Then MsgBox("Transfer Branch Invalid") : Exit Sub

            ' Follows the same reset-then-lookup pattern for the CboToBranch branch. A text
            ' without a backtick is rejected first, because Mid with a length of -1 would raise an
            ' error when cutting out the name.
            StkCompCode = ""
            If InStr(Trim(CboToBranch.Text), "`") = 0 Then MsgBox("Invalid Branch Selection") : Exit Sub
            ' Looks up the CboToBranch branch by the name before the backtick, with quotes doubled
            ' as for CboBranch.
            SKCMD = SKDATA("Select * from .dbo.Branch with (nolock) where Branch='" & Replace(Trim(Mid(CboToBranch.Text, 1, InStr(Trim(CboToBranch.Text), "`") - 1)), "'", "''") & "' ", MainCon)
            ' StkCompCode was cleared above, but StkBranch, StkMainDB and StkTranDb keep older
            ' values when no row matches. The 'Invalid Company' check below stops the handler in
            ' that case.
            If SKCMD.Read Then
                ' StkBranch holds the numeric branch code. The other three fields follow the
                ' transfer-side naming rule: company code plus "MAIN", and company code plus the
                ' last four characters of TRANDB.
                StkBranch = Val(SKCMD!BranchCode & "")
                StkCompCode = UCase(Trim(SKCMD!compcode & ""))
                StkMainDB = StkCompCode & "MAIN"
                StkTranDb = StkCompCode & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3)
            End If
            If Trim(StkCompCode) = "" Then MsgBox("Invalid Company") : Exit Sub
            If ChkSelPurRate.Checked = True Then ChkRate = "RateID" Else ChkRate = "PurRate"
            ' TransferStrEstimate becomes the prefix placed before every table name in the query.
            ' When the ESTIMATECODE text is empty, the prefix stays empty and the tables are named
            ' bare, so they resolve in the database that TransferTranCon uses. A missing
            ' ESTIMATECODE row in the transfer main database stops the handler.
            TransferStrEstimate = ""
            SKCMD = SKDATA("Select * from ParamControl where ParamCode='ESTIMATECODE'", TransferMainCon)
            If SKCMD.Read Then
                TransferStrEstimate = Trim(SKCMD!ParamText & "")
            Else
                MsgBox("Transfer Branch Not Exitst") : Exit Sub
            End If
            ' When a code is present, the prefix is built in two steps: the ESTIMATESERVER text
            ' goes in front in brackets, then the last four characters of TRANDB and ".Dbo." are
            ' added at the end. With server "S1", code "EST" and TRANDB ending in "0001", the
            ' prefix is "[S1].EST0001.Dbo.", which makes "[S1].EST0001.Dbo.TAGEDBRANCH". A missing
            ' ESTIMATESERVER row also stops the handler.
            If Trim(TransferStrEstimate) <> "" Then
                SKCMD = SKDATA("Select * from ParamControl where ParamCode='ESTIMATESERVER'", TransferMainCon)
                If SKCMD.Read Then
                    TransferStrEstimate = "[" & Trim(SKCMD!ParamText & "") & "]." & TransferStrEstimate
                Else
                    MsgBox("Transfer Branch Not Exitst") : Exit Sub
                End If
                TransferStrEstimate = TransferStrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
            ' TmpStr collects the whole statement. AryTrans(TZ) holds the table prefix for each
            ' pass of the loop.
            Dim TmpStr As String = ""
            Dim TB As Integer = 0, AryTrans() As String = New String(100) {}
            TB = 0 : TmpStr = ""
            Dim TZ As Integer
            ' The loop runs only for TZ = 0, so every IIf on TZ below takes its TZ = 0 branch, and
            ' the INTO clause is written once, on the first SELECT.
            For TZ = 0 To 0
                AryTrans(TZ) = ""
                AryTrans(TZ) = TransferStrEstimate
                ' TmpStr is still empty on the first pass, so no leading UNION ALL is written.
                If Trim(TmpStr) <> "" Then TmpStr = TmpStr & " union all "
                ' This is the first of six SELECTs joined by UNION ALL. It takes TAGEDBRANCH rows
                ' where De is not 'Y', SendRefNo is non-zero, and BRecdRefNo is zero or NULL. In
                ' SQL Server, the INTO on the first SELECT of a union receives the rows of the
                ' whole union, so this clause creates the work table with the columns RecIssNo and
                ' IDATE.
                TmpStr = TmpStr & " Select T.RecIssNo,IDATE " & IIf(TZ = 0, " into SKTAGEDBRANCHRecd" & Trim(Node_ID) & " ", "") & " from " & AryTrans(TZ) & "TAGEDBRANCH T where isnull(T.De,'')<>'Y'  and isnull(T.SendRefNo,0)<>0  and isnull(T.BRecdRefNo,0)=0 "
                ' Optional node filter. When TxtNode_Id is blank, rows of every node are taken.
                If Trim(TxtNode_Id.Text) <> "" Then TmpStr = TmpStr & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
                ' Ties rows to this pair of companies: TransCompCode must equal the CboToBranch
                ' company and CompCode must equal the CboBranch company.
                TmpStr = TmpStr & " and isnull(T.TransCompCode,'')='" & Trim(StkCompCode) & "' and CompCode='" & TransferCompCode & "' "

                ' Maps receipt type to Itype. "CONSIGNMENT SALES RETURN" keeps DR, "CONSIGNMENT
                ' SALES" keeps BS and SA, and every other type keeps BI. The comparison uses the
                ' trimmed, upper-cased text, so letter case in the combo does not matter.
                If UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES RETURN" Then
                    TmpStr = TmpStr & " and isnull(T.Itype,'') in('DR') "
                ElseIf UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES" Then
                    TmpStr = TmpStr & " and isnull(T.Itype,'') in('BS','SA') "
                Else
                    TmpStr = TmpStr & " and isnull(T.Itype,'') in('BI') "
                End If

                ' Metal is filtered through a subquery on the Product table of the transfer main
                ' database. The text after the backtick is compared as text with Metal, not
                ' converted with Val as the other codes are. Without a backtick, no metal filter
                ' is added.
                If Trim(cboMetal.Text) <> "" Then
                    If InStr(Trim(cboMetal.Text), "`") > 0 Then
                        TmpStr = TmpStr & " and t.Procode in(select Procode from " & TransferMainDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                    End If
                End If
                ' The product, sub-product, size, tag type, counter and branch filters share one
                ' rule. The code after the backtick is used only when Val reads it as above zero,
                ' so a blank combo or a name with no numeric code adds nothing.
                If Trim(CboProName.Text) <> "" Then
                    If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboSubProName.Text) <> "" Then
                    If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboSize.Text) <> "" Then
                    If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboTagType.Text) <> "" Then
                    If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboPCounter.Text) <> "" Then
                    If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1)))
                    End If
                End If
                ' In the tagged tables, the CboBranch code is matched against iBranch. The
                ' NonTAGEDBRANCH and NonTAGSTONEBRANCH parts match it against Branch instead.
                If Trim(CboBranch.Text) <> "" Then
                    If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.iBranch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                    End If
                End If
                ' The lot filter tests <> 0 rather than > 0, so a negative lot number still
                ' filters.
                If Val(CboLot.Text) <> 0 Then TmpStr = TmpStr & " and isnull(t.lotno,0)=" & Val(CboLot.Text)
                ' The tag id is matched as trimmed text, with quotes doubled.
                If Trim(TxtTagNo.Text) <> "" Then TmpStr = TmpStr & " and isnull(t.TAGID,'')='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' "
                ' The maker filter is added whenever the party text contains a backtick, even when
                ' the code after it reads as 0.
                If InStr(Trim(CmbParty.Text), "`") > 0 Then TmpStr = TmpStr & " and t.MAKER=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                ' The numeric text boxes filter only when Val reads a positive number, so blank or
                ' zero means no filter. Val stops at the first character it cannot read, so
                ' "12.5g" filters on 12.5.
                If Val(TxtPcs.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
                ' The gross weight filter needs both boxes: TxtGrsWt is the lower bound and
                ' TxtNetWt the upper bound of GrsWeight. For example, 10 and 12 give "between 10
                ' and 12". With only one box filled, no weight filter is added.
                If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
                If Val(TxtTotDiaAmt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
                If Val(TxtTotDiaWt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
                If Val(TxtTotStAmt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
                If Val(TxtTotStWt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
                If Trim(TxtOrdRepNo.Text) <> "" Then TmpStr = TmpStr & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
                ' Tag number uses a range when both boxes are positive. When only one is positive,
                ' that value becomes an exact match, so From 100 with To blank gives tagno = 100.
                If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                    TmpStr = TmpStr & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
                Else
                    If Val(TxtFrTagNo.Text) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
                    ElseIf Val(TxtToTagNo.Text) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
                    End If
                End If
                ' The filters from here to the end of the block are exact matches on LessWeight,
                ' RateId, MarketRate and the Was, Mc and HM columns, each fed by its own text box.
                If Val(TxtLessWt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
                If Val(TxtRateId.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
                If Val(TxtRate.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
                If Val(TxtWasFix.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
                If Val(TxtWasPer.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
                If Val(TxtWasPcs.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
                If Val(TxtWasgm.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
                If Val(TxtMCfix.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
                If Val(TxtMCper.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
                If Val(TxtMCpcs.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
                If Val(TxtMCgm.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
                If Val(TxtHMfix.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
                If Val(TxtHMper.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
                If Val(TxtHMpcs.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
                If Val(TxtHMgm.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
                ' Second SELECT, on NonTAGEDBRANCH, with the same base conditions plus RecIss =
                ' 'I'. This part and the first are not grouped, so one RecIssNo can appear several
                ' times in the work table. The final reads use DISTINCT and MIN/MAX, which absorb
                ' those repeats.
                TmpStr = TmpStr & " union all Select T.RecIssNo,IDATE from " & AryTrans(TZ) & "NonTAGEDBRANCH T where isnull(T.De,'')<>'Y'  " & IIf(TZ > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I'  and isnull(T.SendRefNo,0)<>0  and isnull(T.BRecdRefNo,0)=0 "
                ' The node, company-pair, Itype and optional filters of the first block are
                ' repeated in all six blocks. A filter change must be made in each block, or the
                ' parts of the union will select by different rules.
                If Trim(TxtNode_Id.Text) <> "" Then TmpStr = TmpStr & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
                ' Same company pair as the first block, so rows of other companies are excluded
                ' here as well.
                TmpStr = TmpStr & " and isnull(T.TransCompCode,'')='" & Trim(StkCompCode) & "' and CompCode='" & TransferCompCode & "' "

                ' Same receipt-type mapping as the first block.
                If UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES RETURN" Then
                    TmpStr = TmpStr & " and isnull(T.Itype,'') in('DR') "
                ElseIf UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES" Then
                    TmpStr = TmpStr & " and isnull(T.Itype,'') in('BS','SA') "
                Else
                    TmpStr = TmpStr & " and isnull(T.Itype,'') in('BI') "
                End If

                ' The metal subquery again reads the transfer main database's Product table,
                ' matched on this table's Procode.
                If Trim(cboMetal.Text) <> "" Then
                    If InStr(Trim(cboMetal.Text), "`") > 0 Then
                        TmpStr = TmpStr & " and t.Procode in(select Procode from " & TransferMainDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                    End If
                End If
                If Trim(CboProName.Text) <> "" Then
                    If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboSubProName.Text) <> "" Then
                    If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboSize.Text) <> "" Then
                    If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboTagType.Text) <> "" Then
                    If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboPCounter.Text) <> "" Then
                    If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1)))
                    End If
                End If
                ' In this non-tagged table, the CboBranch code is compared with Branch rather than
                ' iBranch.
                If Trim(CboBranch.Text) <> "" Then
                    If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                    End If
                End If
                If Val(CboLot.Text) <> 0 Then TmpStr = TmpStr & " and isnull(t.lotno,0)=" & Val(CboLot.Text)
                If Trim(TxtTagNo.Text) <> "" Then TmpStr = TmpStr & " and isnull(t.TAGID,'')='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' "
                If InStr(Trim(CmbParty.Text), "`") > 0 Then TmpStr = TmpStr & " and t.MAKER=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                If Val(TxtPcs.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
                ' Same gross weight rule: both boxes must be positive, and TxtNetWt is the upper
                ' bound.
                If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
                If Val(TxtTotDiaAmt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
                If Val(TxtTotDiaWt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
                If Val(TxtTotStAmt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
                If Val(TxtTotStWt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
                If Trim(TxtOrdRepNo.Text) <> "" Then TmpStr = TmpStr & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
                ' Same tag number rule: a range when both boxes are set, otherwise an exact match
                ' on whichever one is set.
                If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                    TmpStr = TmpStr & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
                Else
                    If Val(TxtFrTagNo.Text) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
                    ElseIf Val(TxtToTagNo.Text) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
                    End If
                End If
                If Val(TxtLessWt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
                If Val(TxtRateId.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
                If Val(TxtRate.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
                If Val(TxtWasFix.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
                If Val(TxtWasPer.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
                If Val(TxtWasPcs.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
                If Val(TxtWasgm.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
                If Val(TxtMCfix.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
                If Val(TxtMCper.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
                If Val(TxtMCpcs.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
                If Val(TxtMCgm.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
                If Val(TxtHMfix.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
                If Val(TxtHMper.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
                If Val(TxtHMpcs.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
                If Val(TxtHMgm.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)

                ' Third SELECT, on TAGSTONEBRANCH rows with DiaStone 'T'. It has the same base
                ' conditions as the first block, no RecIss condition, and iBranch for the branch
                ' filter.
                TmpStr = TmpStr & " union all Select T.RecIssNo,IDATE from " & AryTrans(TZ) & "TAGSTONEBRANCH T where isnull(DiaStone,'')='T' and isnull(T.De,'')<>'Y'  and isnull(T.SendRefNo,0)<>0  and isnull(T.BRecdRefNo,0)=0 "
                ' Node filter for the stone rows, taken from the same TxtNode_Id text.
                If Trim(TxtNode_Id.Text) <> "" Then TmpStr = TmpStr & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
                ' Same company pair as the other blocks.
                TmpStr = TmpStr & " and isnull(T.TransCompCode,'')='" & Trim(StkCompCode) & "' and CompCode='" & TransferCompCode & "' "

                ' Same receipt-type mapping as the first block.
                If UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES RETURN" Then
                    TmpStr = TmpStr & " and isnull(T.Itype,'') in('DR') "
                ElseIf UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES" Then
                    TmpStr = TmpStr & " and isnull(T.Itype,'') in('BS','SA') "
                Else
                    TmpStr = TmpStr & " and isnull(T.Itype,'') in('BI') "
                End If

                If Trim(cboMetal.Text) <> "" Then
                    If InStr(Trim(cboMetal.Text), "`") > 0 Then
                        TmpStr = TmpStr & " and t.Procode in(select Procode from " & TransferMainDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                    End If
                End If
                If Trim(CboProName.Text) <> "" Then
                    If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboSubProName.Text) <> "" Then
                    If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboSize.Text) <> "" Then
                    If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboTagType.Text) <> "" Then
                    If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboPCounter.Text) <> "" Then
                    If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1)))
                    End If
                End If
                ' Like the tagged block, this stone table matches the CboBranch code against
                ' iBranch.
                If Trim(CboBranch.Text) <> "" Then
                    If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.iBranch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                    End If
                End If
                If Val(CboLot.Text) <> 0 Then TmpStr = TmpStr & " and isnull(t.lotno,0)=" & Val(CboLot.Text)
                If Trim(TxtTagNo.Text) <> "" Then TmpStr = TmpStr & " and isnull(t.TAGID,'')='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' "
                If InStr(Trim(CmbParty.Text), "`") > 0 Then TmpStr = TmpStr & " and t.MAKER=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                If Val(TxtPcs.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
                If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
                If Val(TxtTotDiaAmt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
                If Val(TxtTotDiaWt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
                If Val(TxtTotStAmt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
                If Val(TxtTotStWt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
                If Trim(TxtOrdRepNo.Text) <> "" Then TmpStr = TmpStr & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
                If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                    TmpStr = TmpStr & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
                Else
                    If Val(TxtFrTagNo.Text) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
                    ElseIf Val(TxtToTagNo.Text) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
                    End If
                End If
                If Val(TxtLessWt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
                If Val(TxtRateId.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
                If Val(TxtRate.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
                If Val(TxtWasFix.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
                If Val(TxtWasPer.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
                If Val(TxtWasPcs.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
                If Val(TxtWasgm.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
                If Val(TxtMCfix.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
                If Val(TxtMCper.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
                If Val(TxtMCpcs.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
                If Val(TxtMCgm.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
                If Val(TxtHMfix.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
                If Val(TxtHMper.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
                If Val(TxtHMpcs.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
                If Val(TxtHMgm.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)

                ' This GROUP BY belongs only to the TAGSTONEBRANCH SELECT just built, not to the
                ' whole union. Within a UNION ALL, each SELECT keeps its own GROUP BY, so this
                ' part yields one row per RecIssNo and IDATE pair.
                TmpStr = TmpStr & " group by T.RecIssNo,IDATE"

                ' Fourth SELECT: TAGSTONEBRANCH with the same conditions as the third, but
                ' DiaStone 'D'.
                TmpStr = TmpStr & " union all Select T.RecIssNo,IDATE from " & AryTrans(TZ) & "TAGSTONEBRANCH T where isnull(DiaStone,'')='D' and isnull(T.De,'')<>'Y'  and isnull(T.SendRefNo,0)<>0  and isnull(T.BRecdRefNo,0)=0 "
                ' Node filter for the DiaStone 'D' rows.
                If Trim(TxtNode_Id.Text) <> "" Then TmpStr = TmpStr & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
                ' Same company pair as the other blocks.
                TmpStr = TmpStr & " and isnull(T.TransCompCode,'')='" & Trim(StkCompCode) & "' and CompCode='" & TransferCompCode & "' "

                ' Same receipt-type mapping as the first block.
                If UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES RETURN" Then
                    TmpStr = TmpStr & " and isnull(T.Itype,'') in('DR') "
                ElseIf UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES" Then
                    TmpStr = TmpStr & " and isnull(T.Itype,'') in('BS','SA') "
                Else
                    TmpStr = TmpStr & " and isnull(T.Itype,'') in('BI') "
                End If

                If Trim(cboMetal.Text) <> "" Then
                    If InStr(Trim(cboMetal.Text), "`") > 0 Then
                        TmpStr = TmpStr & " and t.Procode in(select Procode from " & TransferMainDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                    End If
                End If
                If Trim(CboProName.Text) <> "" Then
                    If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboSubProName.Text) <> "" Then
                    If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboSize.Text) <> "" Then
                    If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboTagType.Text) <> "" Then
                    If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboPCounter.Text) <> "" Then
                    If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1)))
                    End If
                End If
                ' Matched on iBranch, as in the third block.
                If Trim(CboBranch.Text) <> "" Then
                    If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.iBranch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                    End If
                End If
                If Val(CboLot.Text) <> 0 Then TmpStr = TmpStr & " and isnull(t.lotno,0)=" & Val(CboLot.Text)
                If Trim(TxtTagNo.Text) <> "" Then TmpStr = TmpStr & " and isnull(t.TAGID,'')='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' "
                If InStr(Trim(CmbParty.Text), "`") > 0 Then TmpStr = TmpStr & " and t.MAKER=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                If Val(TxtPcs.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
                If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
                If Val(TxtTotDiaAmt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
                If Val(TxtTotDiaWt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
                If Val(TxtTotStAmt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
                If Val(TxtTotStWt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
                If Trim(TxtOrdRepNo.Text) <> "" Then TmpStr = TmpStr & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
                If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                    TmpStr = TmpStr & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
                Else
                    If Val(TxtFrTagNo.Text) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
                    ElseIf Val(TxtToTagNo.Text) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
                    End If
                End If
                If Val(TxtLessWt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
                If Val(TxtRateId.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
                If Val(TxtRate.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
                If Val(TxtWasFix.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
                If Val(TxtWasPer.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
                If Val(TxtWasPcs.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
                If Val(TxtWasgm.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
                If Val(TxtMCfix.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
                If Val(TxtMCper.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
                If Val(TxtMCpcs.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
                If Val(TxtMCgm.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
                If Val(TxtHMfix.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
                If Val(TxtHMper.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
                If Val(TxtHMpcs.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
                If Val(TxtHMgm.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)

                ' Groups only the DiaStone 'D' rows of TAGSTONEBRANCH, giving one row per RecIssNo
                ' and IDATE.
                TmpStr = TmpStr & " group by T.RecIssNo,IDATE"

                ' Fifth SELECT: NonTAGSTONEBRANCH rows with DiaStone 'T'. It adds RecIss = 'I'
                ' and, like the second block, uses Branch for the branch filter.
                TmpStr = TmpStr & " union all Select T.RecIssNo,IDATE from " & AryTrans(TZ) & "NonTAGSTONEBRANCH T where isnull(DiaStone,'')='T' and isnull(T.De,'')<>'Y'  " & IIf(TZ > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I'  and isnull(T.SendRefNo,0)<>0  and isnull(T.BRecdRefNo,0)=0 "
                ' Node filter for the non-tagged stone rows.
                If Trim(TxtNode_Id.Text) <> "" Then TmpStr = TmpStr & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
                ' Same company pair as the other blocks.
                TmpStr = TmpStr & " and isnull(T.TransCompCode,'')='" & Trim(StkCompCode) & "' and CompCode='" & TransferCompCode & "' "

                ' Same receipt-type mapping as the first block.
                If UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES RETURN" Then
                    TmpStr = TmpStr & " and isnull(T.Itype,'') in('DR') "
                ElseIf UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES" Then
                    TmpStr = TmpStr & " and isnull(T.Itype,'') in('BS','SA') "
                Else
                    TmpStr = TmpStr & " and isnull(T.Itype,'') in('BI') "
                End If

                If Trim(cboMetal.Text) <> "" Then
                    If InStr(Trim(cboMetal.Text), "`") > 0 Then
                        TmpStr = TmpStr & " and t.Procode in(select Procode from " & TransferMainDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                    End If
                End If
                If Trim(CboProName.Text) <> "" Then
                    If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboSubProName.Text) <> "" Then
                    If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboSize.Text) <> "" Then
                    If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboTagType.Text) <> "" Then
                    If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboPCounter.Text) <> "" Then
                    If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1)))
                    End If
                End If
                ' Compared with Branch, matching the other non-tagged block.
                If Trim(CboBranch.Text) <> "" Then
                    If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                    End If
                End If
                If Val(CboLot.Text) <> 0 Then TmpStr = TmpStr & " and isnull(t.lotno,0)=" & Val(CboLot.Text)
                If Trim(TxtTagNo.Text) <> "" Then TmpStr = TmpStr & " and isnull(t.TAGID,'')='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' "
                If InStr(Trim(CmbParty.Text), "`") > 0 Then TmpStr = TmpStr & " and t.MAKER=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                If Val(TxtPcs.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
                If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
                If Val(TxtTotDiaAmt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
                If Val(TxtTotDiaWt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
                If Val(TxtTotStAmt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
                If Val(TxtTotStWt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
                If Trim(TxtOrdRepNo.Text) <> "" Then TmpStr = TmpStr & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
                If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                    TmpStr = TmpStr & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
                Else
                    If Val(TxtFrTagNo.Text) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
                    ElseIf Val(TxtToTagNo.Text) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
                    End If
                End If
                If Val(TxtLessWt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
                If Val(TxtRateId.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
                If Val(TxtRate.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
                If Val(TxtWasFix.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
                If Val(TxtWasPer.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
                If Val(TxtWasPcs.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
                If Val(TxtWasgm.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
                If Val(TxtMCfix.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
                If Val(TxtMCper.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
                If Val(TxtMCpcs.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
                If Val(TxtMCgm.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
                If Val(TxtHMfix.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
                If Val(TxtHMper.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
                If Val(TxtHMpcs.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
                If Val(TxtHMgm.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)

                ' Groups the fifth SELECT on its own, one row per RecIssNo and IDATE.
                TmpStr = TmpStr & " group by T.RecIssNo,IDATE"

                ' Sixth and last SELECT: NonTAGSTONEBRANCH rows with DiaStone 'D', otherwise the
                ' same as the fifth.
                TmpStr = TmpStr & " union all Select T.RecIssNo,IDATE from " & AryTrans(TZ) & "NonTAGSTONEBRANCH T where isnull(DiaStone,'')='D' and isnull(T.De,'')<>'Y'  " & IIf(TZ > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "  and RecIss='I'  and isnull(T.SendRefNo,0)<>0  and isnull(T.BRecdRefNo,0)=0 "
                ' Node filter for the last block.
                If Trim(TxtNode_Id.Text) <> "" Then TmpStr = TmpStr & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
                ' Same company pair as the other blocks.
                TmpStr = TmpStr & " and isnull(T.TransCompCode,'')='" & Trim(StkCompCode) & "' and CompCode='" & TransferCompCode & "' "

                ' Same receipt-type mapping as the first block.
                If UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES RETURN" Then
                    TmpStr = TmpStr & " and isnull(T.Itype,'') in('DR') "
                ElseIf UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES" Then
                    TmpStr = TmpStr & " and isnull(T.Itype,'') in('BS','SA') "
                Else
                    TmpStr = TmpStr & " and isnull(T.Itype,'') in('BI') "
                End If

                If Trim(cboMetal.Text) <> "" Then
                    If InStr(Trim(cboMetal.Text), "`") > 0 Then
                        TmpStr = TmpStr & " and t.Procode in(select Procode from " & TransferMainDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                    End If
                End If
                If Trim(CboProName.Text) <> "" Then
                    If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboSubProName.Text) <> "" Then
                    If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboSize.Text) <> "" Then
                    If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboTagType.Text) <> "" Then
                    If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboPCounter.Text) <> "" Then
                    If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1)))
                    End If
                End If
                ' Compared with Branch, as in the fifth block.
                If Trim(CboBranch.Text) <> "" Then
                    If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                    End If
                End If
                If Val(CboLot.Text) <> 0 Then TmpStr = TmpStr & " and isnull(t.lotno,0)=" & Val(CboLot.Text)
                If Trim(TxtTagNo.Text) <> "" Then TmpStr = TmpStr & " and isnull(t.TAGID,'')='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' "
                If InStr(Trim(CmbParty.Text), "`") > 0 Then TmpStr = TmpStr & " and t.MAKER=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                If Val(TxtPcs.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
                If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
                If Val(TxtTotDiaAmt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
                If Val(TxtTotDiaWt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
                If Val(TxtTotStAmt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
                If Val(TxtTotStWt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
                If Trim(TxtOrdRepNo.Text) <> "" Then TmpStr = TmpStr & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
                If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                    TmpStr = TmpStr & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
                Else
                    If Val(TxtFrTagNo.Text) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
                    ElseIf Val(TxtToTagNo.Text) > 0 Then
                        TmpStr = TmpStr & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
                    End If
                End If
                If Val(TxtLessWt.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
                If Val(TxtRateId.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
                If Val(TxtRate.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
                If Val(TxtWasFix.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
                If Val(TxtWasPer.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
                If Val(TxtWasPcs.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
                If Val(TxtWasgm.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
                If Val(TxtMCfix.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
                If Val(TxtMCper.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
                If Val(TxtMCpcs.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
                If Val(TxtMCgm.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
                If Val(TxtHMfix.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
                If Val(TxtHMper.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
                If Val(TxtHMpcs.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
                If Val(TxtHMgm.Text) > 0 Then TmpStr = TmpStr & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)

                ' Closes the last SELECT. Nothing is added after the loop, so the statement ends
                ' with this GROUP BY.
                TmpStr = TmpStr & " group by T.RecIssNo,IDATE"
            Next
            ' Appending Node_ID gives each node its own work table name. SKCLEAR is called with
            ' that name before SKCREATE because SELECT ... INTO fails when its target table
            ' already exists.
            SKCLEAR("SKTAGEDBRANCHRecd" & Trim(Node_ID), TransferTranCon)
            ' When SKCREATE returns False, the handler stops with a critical message, and the date
            ' pickers and TxtBillNo keep their earlier values.
            If SKCREATE(TmpStr, TransferTranCon) = False Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "J.Smith") : Exit Sub

            ' This first read only tests whether the union returned any row at all.
            SKCMD = SKDATA("Select * from SKTAGEDBRANCHRecd" & Trim(Node_ID), TransferTranCon)
            If SKCMD.Read Then
                ' MIN and MAX of IDate give the earliest and latest dates among the selected rows.
                ' Format turns each one into day, month name and year text, which is converted
                ' back to a date when assigned to Value.
                SKCMD = SKDATA("Select Min(IDate) FrDate,Max(IDate) ToDate from SKTAGEDBRANCHRecd" & Trim(Node_ID), TransferTranCon)
                If SKCMD.Read Then
                    DtpFrDate.Value = Format(SKCMD!FrDate, "dd/MMM/yyyy")
                    DtpToDate.Value = Format(SKCMD!ToDate, "dd/MMM/yyyy")
                End If

                ' Builds an ascending, comma-separated list of distinct issue numbers. For
                ' example, rows with 15, 12 and 15 become "12,15". Val writes each RecIssNo as a
                ' number.
                SKCMD = SKDATA("Select distinct RecIssNo from SKTAGEDBRANCHRecd" & Trim(Node_ID) & " Order by RecIssNo", TransferTranCon)
                TxtBillNo.Text = ""
                Do While SKCMD.Read = True
                    ' A comma is written only before the second and later numbers.
                    If Trim(TxtBillNo.Text) <> "" Then TxtBillNo.Text = TxtBillNo.Text & ","
                    TxtBillNo.Text = TxtBillNo.Text & Val(SKCMD!RecIssNo & "")
                Loop
            Else
                ' With no rows, the date pickers and TxtBillNo are left as they were.
                MsgBox("No Record Found")
            End If
            ' Focus moves to CboTransport in both outcomes, rows found or not.
            CboTransport.Focus()
        ElseIf e.KeyCode = Windows.Forms.Keys.F1 Then
            ' For this fixed set of eight company codes, the allowed CboBranch entries depend on
            ' the receipt type and the CboToBranch code. Every other company gets the general list
            ' in the Else part.
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRR18" Then
                ' Consignment sales return is allowed only when CboToBranch is branch 2, and then
                ' offers branch 8 alone. Any other CboToBranch code shows a message and stops.
                If UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES RETURN" Then
                    If Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 2 Then
                        CboBranch = FillComboBox1(CboBranch, "SELECT BRANCH NAME,BRANCHCODE CODE from .dbo.Branch with (nolock) where BRANCHCODE =8 ORDER BY NAME", MainCon, "", 1)
                    Else
                        MsgBox("CONSIGNMENT SALES RETURN Not Allowed") : Exit Sub
                    End If
                ElseIf UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES" Then
                    If Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 8 Then
                        CboBranch = FillComboBox1(CboBranch, "SELECT BRANCH NAME,BRANCHCODE CODE from .dbo.Branch with (nolock) where BRANCHCODE =2 ORDER BY NAME", MainCon, "", 1)
                    Else
                        MsgBox("CONSIGNMENT SALES Not Allowed") : Exit Sub
                    End If
                End If
                ' INWARD maps the CboToBranch code to the branches it may receive from: 2 lists 5
                ' and 8, 5 lists 2 and 8, 8 lists 2 and 5, 104 lists 102, and 102 lists 104. Codes
                ' 1 and 4 leave the list unchanged. An unlisted code shows "Branch Issue MisMatch"
                ' and stops before the list is opened.
                If UCase(Trim(cboOnlineType.Text)) = "INWARD" Then
                    If Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 1 Then
                    ElseIf Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 4 Then
                    ElseIf Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 2 Then
                        CboBranch = FillComboBox1(CboBranch, "SELECT BRANCH NAME,BRANCHCODE CODE from .dbo.Branch with (nolock) where BRANCHCODE in(5,8) ORDER BY NAME", MainCon, "", 1)
                    ElseIf Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 5 Then
                        CboBranch = FillComboBox1(CboBranch, "SELECT BRANCH NAME,BRANCHCODE CODE from .dbo.Branch with (nolock) where BRANCHCODE in(2,8) ORDER BY NAME", MainCon, "", 1)
                    ElseIf Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 8 Then
                        CboBranch = FillComboBox1(CboBranch, "SELECT BRANCH NAME,BRANCHCODE CODE from .dbo.Branch with (nolock) where BRANCHCODE in(2,5) ORDER BY NAME", MainCon, "", 1)
                    ElseIf Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 8 Or Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 3 Or Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 6 Then
                        CboBranch = FillComboBox1(CboBranch, "SELECT BRANCH NAME,BRANCHCODE CODE from .dbo.Branch with (nolock) where BRANCHCODE in(3,6,8) and BranchCode not in(" & Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) & ") ORDER BY NAME", MainCon, "", 1)
                    ElseIf Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 104 Then
                        CboBranch = FillComboBox1(CboBranch, "SELECT BRANCH NAME,BRANCHCODE CODE from .dbo.Branch with (nolock) where BRANCHCODE in(102) and BranchCode not in(" & Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) & ") ORDER BY NAME", MainCon, "", 1)
                    ElseIf Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) = 102 Then
                        CboBranch = FillComboBox1(CboBranch, "SELECT BRANCH NAME,BRANCHCODE CODE from .dbo.Branch with (nolock) where BRANCHCODE in(104) and BranchCode not in(" & Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) & ") ORDER BY NAME", MainCon, "", 1)
                    Else
                        MsgBox("Branch Issue MisMatch") : Exit Sub
                    End If
                End If
            Else
                ' Lists all active branches except the CboToBranch branch and the codes in the
                ' MULTYBRANCHCODE parameter, or DefaultBranch when that parameter's text is blank.
                ' With CboToBranch code 3 and MULTYBRANCHCODE "1,2", the conditions read NOT IN(3)
                ' and not in(1,2). With a blank parameter and DefaultBranch 4, the second becomes
                ' not in(4). The parameter text goes in unchanged, so it must be a comma-separated
                ' list of numbers.
                CboBranch = FillComboBox1(CboBranch, "SELECT BRANCH NAME,BRANCHCODE CODE from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BRANCHCODE NOT IN(" & Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) & ") and BranchCode not in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ORDER BY NAME", MainCon, "", 1)
            End If
            ' The first entry becomes the current text. An empty list leaves the text as it was.
            If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
            ' SendKeys F4 opens the drop-down of the focused combo. That combo is CboBranch, since
            ' the key press came from it and no message box was shown on this path.
            SendKeys.Send("{F4}")
        End If
    End Sub

End Class
