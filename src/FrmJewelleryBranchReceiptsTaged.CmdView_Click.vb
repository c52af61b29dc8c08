' Loads jewellery items that another branch has sent, filters them by the form's criteria, and
' shows them in a summary grid and a per-tag detail grid. The click handler first validates the
' receipt type, the cash counter and both branch selections. It resolves each branch's company
' code and database names from the Branch table into shared form fields, and picks the party
' account whose DealerSeal matches a reference built from the two branch codes. It then builds one
' UNION ALL query over the tagged, non-tagged, tag-stone and non-tag-stone tables and runs it on
' the transfer branch's connection into a per-node scratch table. That table is copied to the
' local transaction database through a linked-server name and read back through a fresh connection
' to fill MsfSummary and Msf. The steps must run in this order, because each query uses names and
' codes set by the lookups before it.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports C1.Win.C1FlexGrid
Partial Public Class FrmJewelleryBranchReceiptsTaged
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole load in one pass: checks and lookups first, then the remote scratch-table
    ''' build, the local copy, and finally the two grid fills. A failed check shows a message and
    ''' returns before either grid is rebound, so the grids keep whatever the previous view put in
    ''' them.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' SSQL is used only at the end for the two grid queries; Srclse carries the long union
        ' query that builds the scratch table.
        Dim SSQL As String = ""
        Dim SqlParam As String
        ' Cleared at the start so status text from an earlier run does not stay on screen while
        ' this one works.
        LblProcessing.Text = ""
        ' An empty receipt type stops here. The type later decides both the dealer-reference
        ' prefix and the Itype codes that each union branch accepts.
        If Trim(cboOnlineType.Text) = "" Then
            MsgBox("Invalid Receipt Type") : Exit Sub
        End If
        ' Cash counters of the current node that are not marked inactive ('N'); because of isnull,
        ' a null Active flag counts as active. The query returns Name, Code and a constant Sno
        ' column for the fill helper.
        SqlParam = "select CashCounter Name,CashcounterCode Code, 0 Sno from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_ID) & "'"
        ' The counter list is loaded only when nothing is chosen yet, and then the first entry
        ' becomes the selection; a counter already shown is left as it is. When this node has no
        ' active counter, the view is aborted.
        If CboCashCounter.Text = "" Then
            ' FillComboBox returns the combo it filled, and that return value is assigned back to
            ' CboCashCounter.
            CboCashCounter = FillComboBox(CboCashCounter, SqlParam, MainCon, "")
            If CboCashCounter.Items.Count = 0 Then
                MsgBox("CASH COUNTER INVALID") : Exit Sub
            End If
            ' Setting the text to the first item means later code sees a chosen counter even when
            ' the user picked none.
            CboCashCounter.Text = CboCashCounter.Items.Item(0)
        End If
        ' Ref holds two unrelated values in turn: first the dealer reference used to find the
        ' party account, and later the name of the rate column spliced into the union queries.
        Dim Ref As String = ""
        ' Bill numbers are reduced to digits and commas, with empty entries dropped, so
        ' '12,, 15a,' becomes '12,15'. Text with no digits gives NULL, which matches no bill.
        Dim BillList As String = Regex.Replace(Regex.Replace(Trim(TxtBillNo.Text), "[^0-9,]", ""), ",+", ",").Trim(","c)
        If BillList = "" Then BillList = "NULL"
        ' Combo entries carry their code after a backtick, as in 'Name`12', so the text after the
        ' first backtick is read with Val, which gives 12. If there is no backtick, Mid returns
        ' the whole text, which Val reads as 0 unless it starts with a digit. A zero code stops
        ' the view.
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Branch Selection") : Exit Sub
        End If
        ' One reader variable is reused for every lookup in this handler, each time pointing at a
        ' new result.
        Dim Drd As SqlDataReader
        ' Both company codes are reset so that a failed lookup cannot reuse the previous run's
        ' values; the empty-code check after the read depends on this reset.
        CompanyCode = ""
        TransferCompCode = ""
        ' The branch name is the text before the backtick, with single quotes doubled so that a
        ' name containing an apostrophe still forms a valid literal. Only the first matching
        ' Branch row is read.
        Drd = SKDATA("Select * from .dbo.Branch with (nolock) where Branch='" & Replace(Trim(Mid(CboBranch.Text, 1, InStr(Trim(CboBranch.Text), "`") - 1)), "'", "''") & "' ", MainCon)
        ' If no row matches, the other Transfer* fields keep the previous run's values and only
        ' TransferCompCode is blank; the check below then stops the view.
        If Drd.Read Then
            ' The source branch's company code fixes the databases used on the transfer side. Its
            ' main database is the code plus 'MAIN', and its transaction database is the code plus
            ' the last four characters of TRANDB. For example, code 'K7' with TRANDB 'PQRS0009'
            ' gives 'K7MAIN' and 'K70009', because Mid from Len-3 returns the final four
            ' characters.
            TransferCompCode = UCase(Trim(Drd.Item("compcode") & ""))
            TransferMainDB = TransferCompCode & "MAIN"
            TransferTranDB = TransferCompCode & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3)
            ' The server name is kept in upper case and is later used as the first part of a
            ' four-part table name when the scratch table is copied back.
            TransferServer = UCase(Trim(Drd.Item("ServerName") & ""))
        End If
        ' An empty code means either that no Branch row matched or that its compcode was blank;
        ' both cases stop here.
        If Trim(TransferCompCode) = "" Then
            MsgBox("Invalid Company") : Exit Sub
        End If
        ' TransferConChks is called only after the Transfer* names above are set, and its outcome
        ' is read from the shared TransferConChk flag just after. The later steps query through
        ' TransferMainCon and TransferTranCon.
        TransferConChks()
        ' A False flag stops the view before any query is sent over the transfer connections.
        If TransferConChk = False Then
            MsgBox("Transfer Branch Invalid") : Exit Sub
        End If

        ' StkCompCode is reset so that the blank check after the destination lookup reflects this
        ' run only.
        StkCompCode = ""
        ' The destination text must contain a backtick because the name is cut at InStr minus one.
        ' Without a backtick that length would be -1, and Mid rejects a negative length with an
        ' exception.
        If InStr(Trim(CboToBranch.Text), "`") = 0 Then
            MsgBox("Invalid Branch Selection") : Exit Sub
        End If
        ' Same lookup as for the source branch, through MainCon, on the text before the backtick
        ' of the destination combo.
        Drd = SKDATA("Select * from .dbo.Branch with (nolock) where Branch='" & Replace(Trim(Mid(CboToBranch.Text, 1, InStr(Trim(CboToBranch.Text), "`") - 1)), "'", "''") & "' ", MainCon)
        If Drd.Read Then
            ' The destination branch supplies StkBranch from BranchCode, plus its own company code
            ' and database names, built the same way as for the source. StkCompCode is later
            ' matched against TransCompCode in every union branch.
            StkBranch = CInt(Val(Drd.Item("BranchCode") & ""))
            StkCompCode = UCase(Trim(Drd.Item("compcode") & ""))
            StkMainDB = StkCompCode & "MAIN"
            StkTranDb = StkCompCode & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3)
        End If
        ' A blank destination company code stops the view, just as a blank source code did.
        If Trim(StkCompCode) = "" Then
            MsgBox("Invalid Company") : Exit Sub
        End If
        ' For consignment sales and consignment sales returns, the reference is 'BS' + source code
        ' + '-' + destination code. Any other type reverses the order behind 'BI'. With source 3
        ' and destination 7 these give 'BS3-7' and 'BI7-3'. Both codes pass through Val, so the
        ' string holds only digits, the prefix and the dash.
        If UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES" Then
            Ref = "BS" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "-" & Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1)))
        ElseIf UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES RETURN" Then
            ' Returns use the same 'BS' order as consignment sales, so both types find the same
            ' party account.
            Ref = "BS" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "-" & Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1)))
        Else
            ' Every other receipt type puts the destination code first behind 'BI'.
            Ref = "BI" & Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) & "-" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        End If

        ' The party account is the AcHeadMaster row, read on the local transaction connection,
        ' whose DealerSeal equals the reference and which is not flagged de='Y'. If that row is
        ' missing, or its customer is missing or flagged in the main customer table, the view
        ' stops with a message asking for the head master to be updated.
        Drd = SKDATA("Select * From AcHeadMaster where DealerSeal='" & Trim(Ref) & "' and isnull(de,'')<>'Y' ", TranCon)
        ' Drd now reads from TranCon, not MainCon; the CusCode it yields feeds the combo query
        ' before the reader is closed.
        If Drd.Read Then
            ' The combo is filled with the customer joined on CusCode. The CusCode value passes
            ' through Val, so it is spliced as a plain number.
            CmbPartyP = FillComboBox1(CmbPartyP, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and A.CusCode=" & Val(Drd.Item("CusCode") & ""), TranCon, "", 1)
            ' The reader is closed before the combo text is set and before Drd is pointed at the
            ' next query.
            Drd.Close()
            If CmbPartyP.Items.Count > 0 Then
                CmbPartyP.Text = CmbPartyP.Items.Item(0)
            Else
                MsgBox("Invalid Branch Selection Kindly UpDate Account HeadMaster") : Exit Sub
            End If

        Else
            ' When no AcHeadMaster row is found, the reader is closed before leaving.
            MsgBox("Invalid Branch Selection Kindly UpDate Account HeadMaster")
            Drd.Close() : Exit Sub
        End If

        ' With the box ticked, the RateId column is read as the rate; otherwise PurRate is read.
        ' The chosen name is inserted as is into the tagged and non-tagged selects, where it is
        ' cast to decimal(15,2) and exposed as RateId whichever column was chosen.
        If ChkSelPurRate.Checked = True Then
            Ref = "RateID"
        Else
            Ref = "PurRate"
        End If
        ' TransferStrEstimate becomes a prefix placed in front of every source table name, read
        ' from the transfer branch's main database. A missing ESTIMATECODE row stops the view. A
        ' blank ParamText leaves the prefix empty, so the tables are named without qualification
        ' and resolve in the database of the connection that runs the union.
        TransferStrEstimate = ""
        Drd = SKDATA("Select * from ParamControl where ParamCode='ESTIMATECODE'", TransferMainCon)
        If Drd.Read Then
            TransferStrEstimate = Trim(Drd.Item("ParamText") & "")
        Else
            MsgBox("Transfer Branch Not Exitst") : Exit Sub
        End If

        ' A non-empty code is turned into a linked-server prefix: '[' + ESTIMATESERVER + '].' +
        ' code + the last four characters of TRANDB + '.Dbo.'. For example, code 'EST', server
        ' 'S1' and TRANDB 'PQRS0009' give '[S1].EST0009.Dbo.', so the first source table becomes
        ' [S1].EST0009.Dbo.TAGEDBRANCH. A missing ESTIMATESERVER row stops the view.
        If Trim(TransferStrEstimate) <> "" Then
            Drd = SKDATA("Select * from ParamControl where ParamCode='ESTIMATESERVER'", TransferMainCon)
            If Drd.Read Then
                TransferStrEstimate = "[" & Trim(Drd.Item("ParamText") & "") & "]." & TransferStrEstimate
            Else
                MsgBox("Transfer Branch Not Exitst") : Exit Sub
            End If
            ' The TRANDB suffix uses the same last-four-character cut as the Transfer and Stk
            ' transaction database names.
            TransferStrEstimate += Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
        End If




        ' Srclse collects the six-branch UNION ALL statement one clause at a time; the clauses are
        ' appended in the order the SQL needs them.
        Dim Srclse As String
        Dim TVt As Integer = 0
        ' A separate connection on TranStr is opened here and used only for the two grid fills.
        ' Each error exit below closes it, and it is closed once both grids are filled.
        Dim SRcon As New SqlConnection
        Srclse = ""

        SRcon.ConnectionString = TranStr
        SRcon.Open()
        Dim RecCnt As Integer = 0
        ' TmpSSQL holds the table-name prefix for each pass. The loop runs once with DbCnt = 0, so
        ' only slot 0 is filled. That pass adds the INTO clause to the first select, and the BckUp
        ' conditions guarded by DbCnt > 0 are not added.
        Dim TmpSSQL(100) As String
        TVt = 0
        Srclse = ""
        Dim DbCnt As Integer
        ' The loop bounds fix a single pass; DbCnt takes only the value 0.
        For DbCnt = 0 To 0
            TmpSSQL(DbCnt) = ""
            TmpSSQL(DbCnt) = TransferStrEstimate
            ' On the single pass Srclse is still empty here, so no leading 'union all' is added
            ' before the first branch.
            If Trim(Srclse) <> "" Then Srclse = Srclse & " union all "
            ' First union branch: tagged items. Its SELECT ... INTO creates SKTAGEDBRANCHRecd +
            ' Node_ID from the whole UNION ALL, so its column list fixes the names and types of
            ' the scratch table. Every later branch must give the same number of columns in the
            ' same order. Rows must fall in the date range, not be flagged De='Y', have a nonzero
            ' SendRefNo, and have a zero or null BRecdRefNo.
            Srclse = Srclse & " Select convert(varchar,T.AuditDate,103) AuditDate,T.BillNo,Remarks,IDATE,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,cast(" & Trim(Ref) & " as Decimal(15,2)) RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate IDate1,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath " & IIf(DbCnt = 0, " into SKTAGEDBRANCHRecd" & Trim(Node_ID) & " ", "") & " from " & TmpSSQL(DbCnt) & "TAGEDBRANCH T where IDATE Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and isnull(T.SendRefNo,0)<>0  and isnull(T.BRecdRefNo,0)=0 "


            ' Each filter below is added only when its control holds a value; an empty control
            ' leaves that column unrestricted. The same set of filters is repeated for all six
            ' branches, so a change to one filter has to be made in every block to keep the
            ' branches selecting matching rows.
            If Trim(TxtNode_Id.Text) <> "" Then
                ' The node text is quoted with single quotes doubled, so an apostrophe typed in
                ' the box stays part of the compared value.
                Srclse = Srclse & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
            End If
            ' The test is on the raw text box, but the values spliced in come from the cleaned
            ' BillList, and they are matched against RecIssNo, not BillNo.
            If Trim(TxtBillNo.Text) <> "" Then
                Srclse = Srclse & " and isnull(T.RecIssNo,0) in(" & BillList & ") "
            End If
            ' Direction is fixed here: TransCompCode must equal the destination company and
            ' CompCode the source company, so swapping the two branch combos selects a different
            ' set of rows.
            Srclse = Srclse & " and isnull(T.TransCompCode,'')='" & Trim(StkCompCode) & "' and CompCode='" & TransferCompCode & "' "
            ' The receipt type picks the accepted Itype codes: consignment sales return takes
            ' 'DR', consignment sales takes 'BS' and 'SA', and every other type takes 'BI'. The
            ' comparison is on the trimmed, upper-cased text, so letter case in the combo does not
            ' matter.
            If UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES RETURN" Then
                Srclse = Srclse & " and isnull(T.Itype,'') in('DR') "
            ElseIf UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES" Then
                Srclse = Srclse & " and isnull(T.Itype,'') in('BS','SA') "
            Else
                Srclse = Srclse & " and isnull(T.Itype,'') in('BI') "
            End If

            ' The metal filter keeps only product codes whose Metal equals the text after the
            ' backtick. Unlike the numeric filters, the metal value stays text and is quoted, and
            ' an entry without a backtick adds no filter at all.
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    ' TransferMainDB is the source branch's main database set during the branch
                    ' lookup, so the metal list comes from the source side, while the product
                    ' names shown in the grids come from MAINDB.
                    Srclse = Srclse & " and t.Procode in(select Procode from " & TransferMainDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                End If
            End If
            ' The product, sub-product, size, tag type and counter filters all read the code after
            ' the backtick and apply only when it is above zero, so a blank or non-numeric code is
            ' ignored. For 'Rings`14' the condition becomes t.Procode=14.
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1)))
                End If
            End If
            ' The earlier branch check has already rejected a zero source code, so this filter is
            ' present for any positive code: IBranch must equal the source branch code.
            If Trim(CboBranch.Text) <> "" Then
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and isnull(t.IBranch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                End If
            End If
            ' The lot filter reads the whole combo text with Val instead of the part after a
            ' backtick, and applies for any nonzero number, negative values included. A text of
            ' '12' gives lotno=12.
            If Val(CboLot.Text) <> 0 Then
                Srclse = Srclse & " and isnull(t.lotno,0)=" & Val(CboLot.Text)
            End If
            ' The tag id is matched as whole text, with quotes doubled; no partial or pattern
            ' match is made.
            If Trim(TxtTagNo.Text) <> "" Then
                Srclse = Srclse & " and isnull(t.TAGID,'')='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' "
            End If

            ' The maker filter depends only on a backtick being present, so an entry such as
            ' 'Name`' with nothing after it adds t.MAKER=0.
            If InStr(Trim(CmbParty.Text), "`") > 0 Then
                Srclse = Srclse & " and t.MAKER=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            End If
            ' Numeric boxes are read with Val, which stops at the first character that cannot
            ' continue a number: '12.5g' gives 12.5 and '1,200' gives 1. A value of zero or less
            ' adds no filter.
            If Val(TxtPcs.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
            End If
            ' Gross weight is filtered only when both boxes are positive: the gross box is the
            ' lower bound and the net box the upper. With 10 and 20 the condition is GrsWeight
            ' between 10 and 20; with 20 and 10, BETWEEN matches nothing.
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
            End If
            ' Stone and diamond totals are compared by exact equality with the columns of the
            ' table in this branch, so a decimal typed with more places than the stored value will
            ' not match.
            If Val(TxtTotDiaAmt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
            End If
            If Val(TxtTotStWt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
            End If
            ' The order/repair number must match the stored text exactly, after trimming the box
            ' and doubling any quotes.
            If Trim(TxtOrdRepNo.Text) <> "" Then
                Srclse = Srclse & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
            End If

            ' When both tag numbers are positive they give a range; when only one is positive it
            ' gives an exact match on that number. With 100 and 150, tags 100 to 150 are kept;
            ' with only the 'to' box set to 150, just tag 150 is kept.
            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
            Else
                If Val(TxtFrTagNo.Text) > 0 Then
                    Srclse = Srclse & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
                ElseIf Val(TxtToTagNo.Text) > 0 Then
                    Srclse = Srclse & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
                End If
            End If

            ' The remaining filters are exact matches on LessWeight, RateId, MarketRate and the
            ' WasFix/WasPer/WasPcs/WasGm, McFix/McPer/McPcs/McGm and HMFix/HMPer/HMPcs/HMGm
            ' columns. Each is added only for a positive value.
            If Val(TxtLessWt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
            End If
            ' TxtRateId is compared with the RateId column itself, not with whichever rate column
            ' the checkbox chose for display.
            If Val(TxtRateId.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
            End If
            If Val(TxtRate.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
            End If
            If Val(TxtWasFix.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
            End If
            If Val(TxtWasPer.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
            End If
            If Val(TxtWasPcs.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
            End If
            If Val(TxtWasgm.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
            End If
            If Val(TxtMCfix.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
            End If
            If Val(TxtMCper.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
            End If
            If Val(TxtMCpcs.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
            End If
            If Val(TxtMCgm.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
            End If
            If Val(TxtHMfix.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
            End If
            If Val(TxtHMper.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
            End If
            If Val(TxtHMpcs.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
            End If
            If Val(TxtHMgm.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
            End If
            ' Second branch: non-tagged items, limited to RecIss='I'. Remarks is NULL here, and
            ' the rate is wrapped in isnull, so a missing value shows as 0.00, while the tagged
            ' branch leaves a missing rate as NULL. Its IDate lines up with IDate1 of the first
            ' branch, so the scratch table keeps that name. Dates are formatted as dd/MMM/yyyy, so
            ' the month reaches the server as letters.
            Srclse = Srclse & " union all Select convert(varchar,T.AuditDate,103) AuditDate,T.BillNo,Null Remarks,IDATE,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,cast(isnull(" & Trim(Ref) & ",0) as decimal(15,2)) RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & TmpSSQL(DbCnt) & "NonTAGEDBRANCH T where IDATE Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(DbCnt > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I'  and isnull(T.SendRefNo,0)<>0  and isnull(T.BRecdRefNo,0)=0 "
            If Trim(TxtNode_Id.Text) <> "" Then
                Srclse = Srclse & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
            End If
            If Trim(TxtBillNo.Text) <> "" Then
                Srclse = Srclse & " and isnull(T.RecIssNo,0) in(" & BillList & ") "
            End If
            Srclse = Srclse & " and isnull(T.TransCompCode,'')='" & Trim(StkCompCode) & "' and CompCode='" & TransferCompCode & "' "
            If UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES RETURN" Then
                Srclse = Srclse & " and isnull(T.Itype,'') in('DR') "
            ElseIf UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES" Then
                Srclse = Srclse & " and isnull(T.Itype,'') in('BS','SA') "
            Else
                Srclse = Srclse & " and isnull(T.Itype,'') in('BI') "
            End If
            If Trim(cboMetal.Text) <> "" Then

                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    Srclse = Srclse & " and t.Procode in(select Procode from " & TransferMainDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                End If
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1)))
                End If
            End If
            If Trim(CboBranch.Text) <> "" Then
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and isnull(t.IBranch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                End If
            End If
            If Val(CboLot.Text) <> 0 Then
                Srclse = Srclse & " and isnull(t.lotno,0)=" & Val(CboLot.Text)
            End If
            If Trim(TxtTagNo.Text) <> "" Then
                Srclse = Srclse & " and isnull(t.TAGID,'')='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' "
            End If
            If InStr(Trim(CmbParty.Text), "`") > 0 Then
                Srclse = Srclse & " and t.MAKER=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            End If
            If Val(TxtPcs.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
            End If
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
            End If
            If Val(TxtTotDiaAmt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
            End If
            If Val(TxtTotStWt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
            End If
            If Trim(TxtOrdRepNo.Text) <> "" Then
                Srclse = Srclse & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
            End If

            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
            Else
                If Val(TxtFrTagNo.Text) > 0 Then
                    Srclse = Srclse & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
                ElseIf Val(TxtToTagNo.Text) > 0 Then
                    Srclse = Srclse & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
                End If
            End If


            If Val(TxtLessWt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
            End If
            If Val(TxtRateId.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
            End If
            If Val(TxtRate.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
            End If
            If Val(TxtWasFix.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
            End If
            If Val(TxtWasPer.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
            End If
            If Val(TxtWasPcs.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
            End If
            If Val(TxtWasgm.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
            End If
            If Val(TxtMCfix.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
            End If
            If Val(TxtMCper.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
            End If
            If Val(TxtMCpcs.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
            End If
            If Val(TxtMCgm.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
            End If
            If Val(TxtHMfix.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
            End If
            If Val(TxtHMper.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
            End If
            If Val(TxtHMpcs.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
            End If
            If Val(TxtHMgm.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
            End If
            ' Third branch: stones on tagged items (DiaStone='T'). Stone weight, pieces and amount
            ' are summed per tag into the stone columns, while Pieces, the weights and the rate
            ' are zero, so stone rows add nothing to the tag piece or weight totals.
            Srclse = Srclse & " union all Select convert(varchar,T.AuditDate,103) AuditDate,T.BillNo,Remarks,IDATE,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0.00 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & TmpSSQL(DbCnt) & "TAGSTONEBRANCH T where isnull(DiaStone,'')='T' and IDATE Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and isnull(T.SendRefNo,0)<>0  and isnull(T.BRecdRefNo,0)=0 "
            If Trim(TxtNode_Id.Text) <> "" Then
                Srclse = Srclse & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
            End If
            ' RecIssNo is read from the stone table here, so a stone row appears only when its own
            ' bill number is in the list.
            If Trim(TxtBillNo.Text) <> "" Then
                Srclse = Srclse & " and isnull(T.RecIssNo,0) in(" & BillList & ") "
            End If
            Srclse = Srclse & " and isnull(T.TransCompCode,'')='" & Trim(StkCompCode) & "' and CompCode='" & TransferCompCode & "' "
            If UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES RETURN" Then
                Srclse = Srclse & " and isnull(T.Itype,'') in('DR') "
            ElseIf UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES" Then
                Srclse = Srclse & " and isnull(T.Itype,'') in('BS','SA') "
            Else
                Srclse = Srclse & " and isnull(T.Itype,'') in('BI') "
            End If
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    Srclse = Srclse & " and t.Procode in(select Procode from " & TransferMainDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                End If
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1)))
                End If
            End If
            If Trim(CboBranch.Text) <> "" Then
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and isnull(t.IBranch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                End If
            End If
            If Val(CboLot.Text) <> 0 Then
                Srclse = Srclse & " and isnull(t.lotno,0)=" & Val(CboLot.Text)
            End If
            If Trim(TxtTagNo.Text) <> "" Then
                Srclse = Srclse & " and isnull(t.TAGID,'')='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' "
            End If
            If InStr(Trim(CmbParty.Text), "`") > 0 Then
                Srclse = Srclse & " and t.MAKER=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            End If
            ' In the stone branches, the piece and weight filters test the stone table's own
            ' columns, so the same typed value is also required of each stone row.
            If Val(TxtPcs.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
            End If
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
            End If
            If Val(TxtTotDiaAmt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
            End If
            If Val(TxtTotStWt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
            End If
            If Trim(TxtOrdRepNo.Text) <> "" Then
                Srclse = Srclse & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
            End If

            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
            Else
                If Val(TxtFrTagNo.Text) > 0 Then
                    Srclse = Srclse & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
                ElseIf Val(TxtToTagNo.Text) > 0 Then
                    Srclse = Srclse & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
                End If
            End If

            If Val(TxtLessWt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
            End If
            If Val(TxtRateId.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
            End If
            If Val(TxtRate.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
            End If
            If Val(TxtWasFix.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
            End If
            If Val(TxtWasPer.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
            End If
            If Val(TxtWasPcs.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
            End If
            If Val(TxtWasgm.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
            End If
            If Val(TxtMCfix.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
            End If
            If Val(TxtMCper.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
            End If
            If Val(TxtMCpcs.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
            End If
            If Val(TxtMCgm.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
            End If
            If Val(TxtHMfix.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
            End If
            If Val(TxtHMper.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
            End If
            If Val(TxtHMpcs.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
            End If
            If Val(TxtHMgm.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
            End If
            ' Stone rows are grouped on the tag-level columns, Remarks included, giving one row
            ' per distinct combination of them. The GROUP BY comes after every filter, which is
            ' why all conditions are appended before it.
            Srclse = Srclse & " group by convert(varchar,T.AuditDate,103),T.BillNo,IDATE,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"
            ' Fourth branch: diamonds on tagged items (DiaStone='D'), summed into the diamond
            ' columns while the stone columns stay zero. The stone table's Pieces becomes
            ' DiamondPcs here, where the third branch made it StonePcs.
            Srclse = Srclse & " union all Select convert(varchar,T.AuditDate,103) AuditDate,T.BillNo,Remarks,IDATE,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0.00 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & TmpSSQL(DbCnt) & "TAGSTONEBRANCH T where isnull(DiaStone,'')='D' and  IDATE Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and isnull(T.SendRefNo,0)<>0  and isnull(T.BRecdRefNo,0)=0 "
            If Trim(TxtNode_Id.Text) <> "" Then
                Srclse = Srclse & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
            End If
            ' As with stones, bill numbers are matched against the diamond rows' own RecIssNo.
            If Trim(TxtBillNo.Text) <> "" Then
                Srclse = Srclse & " and isnull(T.RecIssNo,0) in(" & BillList & ") "
            End If
            Srclse = Srclse & " and isnull(T.TransCompCode,'')='" & Trim(StkCompCode) & "' and CompCode='" & TransferCompCode & "' "
            If UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES RETURN" Then
                Srclse = Srclse & " and isnull(T.Itype,'') in('DR') "
            ElseIf UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES" Then
                Srclse = Srclse & " and isnull(T.Itype,'') in('BS','SA') "
            Else
                Srclse = Srclse & " and isnull(T.Itype,'') in('BI') "
            End If
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    Srclse = Srclse & " and t.Procode in(select Procode from " & TransferMainDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                End If
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1)))
                End If
            End If
            If Trim(CboBranch.Text) <> "" Then
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and isnull(t.IBranch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                End If
            End If
            If Val(CboLot.Text) <> 0 Then
                Srclse = Srclse & " and isnull(t.lotno,0)=" & Val(CboLot.Text)
            End If
            If Trim(TxtTagNo.Text) <> "" Then
                Srclse = Srclse & " and isnull(t.TAGID,'')='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' "
            End If
            If InStr(Trim(CmbParty.Text), "`") > 0 Then
                Srclse = Srclse & " and t.MAKER=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            End If
            If Val(TxtPcs.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
            End If
            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
            End If
            If Val(TxtTotDiaAmt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
            End If
            If Val(TxtTotStWt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
            End If
            If Trim(TxtOrdRepNo.Text) <> "" Then
                Srclse = Srclse & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
            End If

            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
            Else
                If Val(TxtFrTagNo.Text) > 0 Then
                    Srclse = Srclse & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
                ElseIf Val(TxtToTagNo.Text) > 0 Then
                    Srclse = Srclse & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
                End If
            End If

            If Val(TxtLessWt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
            End If
            If Val(TxtRateId.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
            End If
            If Val(TxtRate.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
            End If
            If Val(TxtWasFix.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
            End If
            If Val(TxtWasPer.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
            End If
            If Val(TxtWasPcs.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
            End If
            If Val(TxtWasgm.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
            End If
            If Val(TxtMCfix.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
            End If
            If Val(TxtMCper.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
            End If
            If Val(TxtMCpcs.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
            End If
            If Val(TxtMCgm.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
            End If
            If Val(TxtHMfix.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
            End If
            If Val(TxtHMper.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
            End If
            If Val(TxtHMpcs.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
            End If
            If Val(TxtHMgm.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
            End If
            Srclse = Srclse & " group by convert(varchar,T.AuditDate,103),T.BillNo,IDATE,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"


            ' Fifth branch: stones on non-tagged items, restricted to RecIss='I' like the
            ' non-tagged branch. It returns NULL Remarks, so Remarks is left out of its GROUP BY.
            Srclse = Srclse & " union all Select convert(varchar,T.AuditDate,103) AuditDate,T.BillNo,Null Remarks,IDATE,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0.00 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & TmpSSQL(DbCnt) & "NonTAGSTONEBRANCH T where isnull(DiaStone,'')='T' and  IDATE Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(DbCnt > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I'  and isnull(T.SendRefNo,0)<>0  and isnull(T.BRecdRefNo,0)=0 "
            If Trim(TxtNode_Id.Text) <> "" Then
                Srclse = Srclse & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
            End If
            If Trim(TxtBillNo.Text) <> "" Then
                Srclse = Srclse & " and isnull(T.RecIssNo,0) in(" & BillList & ") "
            End If
            Srclse = Srclse & " and isnull(T.TransCompCode,'')='" & Trim(StkCompCode) & "' and CompCode='" & TransferCompCode & "' "
            If UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES RETURN" Then
                Srclse = Srclse & " and isnull(T.Itype,'') in('DR') "
            ElseIf UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES" Then
                Srclse = Srclse & " and isnull(T.Itype,'') in('BS','SA') "
            Else
                Srclse = Srclse & " and isnull(T.Itype,'') in('BI') "
            End If
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    Srclse = Srclse & " and t.Procode in(select Procode from " & TransferMainDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                End If
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1)))
                End If
            End If
            If Trim(CboBranch.Text) <> "" Then
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and isnull(t.IBranch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                End If
            End If
            If Val(CboLot.Text) <> 0 Then
                Srclse = Srclse & " and isnull(t.lotno,0)=" & Val(CboLot.Text)
            End If
            If Trim(TxtTagNo.Text) <> "" Then
                Srclse = Srclse & " and isnull(t.TAGID,'')='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' "
            End If
            If InStr(Trim(CmbParty.Text), "`") > 0 Then
                Srclse = Srclse & " and t.MAKER=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            End If

            If Val(TxtPcs.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
            End If

            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
            End If
            If Val(TxtTotDiaAmt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
            End If
            If Val(TxtTotStWt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
            End If
            If Trim(TxtOrdRepNo.Text) <> "" Then
                Srclse = Srclse & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
            End If

            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
            Else
                If Val(TxtFrTagNo.Text) > 0 Then
                    Srclse = Srclse & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
                ElseIf Val(TxtToTagNo.Text) > 0 Then
                    Srclse = Srclse & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
                End If
            End If

            If Val(TxtLessWt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
            End If
            If Val(TxtRateId.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
            End If
            If Val(TxtRate.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
            End If
            If Val(TxtWasFix.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
            End If
            If Val(TxtWasPer.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
            End If
            If Val(TxtWasPcs.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
            End If
            If Val(TxtWasgm.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
            End If
            If Val(TxtMCfix.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
            End If
            If Val(TxtMCper.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
            End If
            If Val(TxtMCpcs.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
            End If
            If Val(TxtMCgm.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
            End If
            If Val(TxtHMfix.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
            End If
            If Val(TxtHMper.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
            End If
            If Val(TxtHMpcs.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
            End If
            If Val(TxtHMgm.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
            End If
            Srclse = Srclse & " group by convert(varchar,T.AuditDate,103),T.BillNo,IDATE,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            ' Sixth branch: diamonds on non-tagged items. It mirrors the fifth branch but fills
            ' the diamond columns.
            Srclse = Srclse & " union all Select convert(varchar,T.AuditDate,103) AuditDate,T.BillNo,Null Remarks,IDATE,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0.00 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & TmpSSQL(DbCnt) & "NonTAGSTONEBRANCH T where isnull(DiaStone,'')='D' and  IDATE Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(DbCnt > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "  and RecIss='I'  and isnull(T.SendRefNo,0)<>0  and isnull(T.BRecdRefNo,0)=0 "
            If Trim(TxtNode_Id.Text) <> "" Then
                Srclse = Srclse & " and isnull(T.Node_Id,'')='" & Replace(Trim(TxtNode_Id.Text), "'", "''") & "' "
            End If
            If Trim(TxtBillNo.Text) <> "" Then
                Srclse = Srclse & " and isnull(T.RecIssNo,0) in(" & BillList & ") "
            End If
            Srclse = Srclse & " and isnull(T.TransCompCode,'')='" & Trim(StkCompCode) & "' and CompCode='" & TransferCompCode & "' "
            If UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES RETURN" Then
                Srclse = Srclse & " and isnull(T.Itype,'') in('DR') "
            ElseIf UCase(Trim(cboOnlineType.Text)) = "CONSIGNMENT SALES" Then
                Srclse = Srclse & " and isnull(T.Itype,'') in('BS','SA') "
            Else
                Srclse = Srclse & " and isnull(T.Itype,'') in('BI') "
            End If
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    Srclse = Srclse & " and t.Procode in(select Procode from " & TransferMainDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                End If
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
                End If
            End If
            If Trim(CboPCounter.Text) <> "" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1)))
                End If
            End If
            If Trim(CboBranch.Text) <> "" Then
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    Srclse = Srclse & " and isnull(t.IBranch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                End If
            End If
            If Val(CboLot.Text) <> 0 Then
                Srclse = Srclse & " and isnull(t.lotno,0)=" & Val(CboLot.Text)
            End If
            If Trim(TxtTagNo.Text) <> "" Then
                Srclse = Srclse & " and isnull(t.TAGID,'')='" & Replace(Trim(TxtTagNo.Text), "'", "''") & "' "
            End If
            If InStr(Trim(CmbParty.Text), "`") > 0 Then
                Srclse = Srclse & " and t.MAKER=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            End If

            If Val(TxtPcs.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.pieces,0)=" & Val(TxtPcs.Text)
            End If

            If Val(TxtGrsWt.Text) > 0 And Val(TxtNetWt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.GrsWeight,0) between " & Val(TxtGrsWt.Text) & " and " & Val(TxtNetWt.Text)
            End If
            If Val(TxtTotDiaAmt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.DiamondAmt,0)=" & Val(TxtTotDiaAmt.Text)
            End If
            If Val(TxtTotDiaWt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.DiamondWt,0)=" & Val(TxtTotDiaWt.Text)
            End If
            If Val(TxtTotStAmt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.StoneAmt,0)=" & Val(TxtTotStAmt.Text)
            End If
            If Val(TxtTotStWt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.StoneWt,0)=" & Val(TxtTotStWt.Text)
            End If
            If Trim(TxtOrdRepNo.Text) <> "" Then
                Srclse = Srclse & " and isnull(t.OrderRepairNo,'')='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "'"
            End If

            If Val(TxtFrTagNo.Text) > 0 And Val(TxtToTagNo.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.tagno,0) between " & Val(TxtFrTagNo.Text) & " and " & Val(TxtToTagNo.Text)
            Else
                If Val(TxtFrTagNo.Text) > 0 Then
                    Srclse = Srclse & " and isnull(t.tagno,0) =" & Val(TxtFrTagNo.Text)
                ElseIf Val(TxtToTagNo.Text) > 0 Then
                    Srclse = Srclse & " and isnull(t.tagno,0) =" & Val(TxtToTagNo.Text)
                End If
            End If

            If Val(TxtLessWt.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.LessWeight,0)=" & Val(TxtLessWt.Text)
            End If
            If Val(TxtRateId.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.RateId,0)=" & Val(TxtRateId.Text)
            End If
            If Val(TxtRate.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.MarketRate,0)=" & Val(TxtRate.Text)
            End If
            If Val(TxtWasFix.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.WasFix,0)=" & Val(TxtWasFix.Text)
            End If
            If Val(TxtWasPer.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.WasPer,0)=" & Val(TxtWasPer.Text)
            End If
            If Val(TxtWasPcs.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.WasPcs,0)=" & Val(TxtWasPcs.Text)
            End If
            If Val(TxtWasgm.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.WasGm,0)=" & Val(TxtWasgm.Text)
            End If
            If Val(TxtMCfix.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.McFix,0)=" & Val(TxtMCfix.Text)
            End If
            If Val(TxtMCper.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.McPer,0)=" & Val(TxtMCper.Text)
            End If
            If Val(TxtMCpcs.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.McPcs,0)=" & Val(TxtMCpcs.Text)
            End If
            If Val(TxtMCgm.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.McGm,0)=" & Val(TxtMCgm.Text)
            End If
            If Val(TxtHMfix.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.HMFix,0)=" & Val(TxtHMfix.Text)
            End If
            If Val(TxtHMper.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.HMPer,0)=" & Val(TxtHMper.Text)
            End If
            If Val(TxtHMpcs.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.HMPcs,0)=" & Val(TxtHMpcs.Text)
            End If
            If Val(TxtHMgm.Text) > 0 Then
                Srclse = Srclse & " and isnull(t.HMGm,0)=" & Val(TxtHMgm.Text)
            End If
            ' Once the loop ends, Srclse holds one statement: six branches, each with its own
            ' WHERE clause, and for the four stone and diamond branches also its own GROUP BY.
            Srclse = Srclse & " group by convert(varchar,T.AuditDate,103),T.BillNo,IDATE,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
        Next

        ' The scratch table is built on the transfer branch's transaction connection. SKCLEAR is
        ' called with its name first because SELECT ... INTO fails when the target table already
        ' exists. A False result from SKCREATE shows a message, closes SRcon and ends the view.
        SKCLEAR("SKTAGEDBRANCHRecd" & Trim(Node_ID), TransferTranCon)
        If SKCREATE(Srclse, TransferTranCon) = False Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Raman") : SRcon.Close() : Exit Sub
        SKCLEAR("SKTAGEDBRANCHRecd" & Trim(Node_ID), TranCon)
        ' The remote scratch table is copied into a same-named table on the local transaction
        ' connection through the four-part name
        ' [TransferServer].TransferTranDB.Dbo.SKTAGEDBRANCHRecd + Node_ID. This requires
        ' TransferServer to be reachable as a linked server from that connection. The date and De
        ' conditions are applied again to the copy.
        Srclse = "Select * into SKTAGEDBRANCHRecd" & Trim(Node_ID) & " from [" & TransferServer & "]." & TransferTranDB & ".Dbo.SKTAGEDBRANCHRecd" & Trim(Node_ID) & " T Where IDATE Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
        If SKCREATE(Srclse, TranCon) = False Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Raman") : SRcon.Close() : Exit Sub

        ' A second local table keeps one row per distinct TagId, IDate, ProCode and SubCode taken
        ' from the copied rows, so a tag with stone and diamond rows appears once. It is cleared
        ' first for the same SELECT ... INTO reason.
        SKCLEAR("SKTAGEDBRANCHRecdSKSKSK" & Trim(Node_ID), TranCon)
        Srclse = "Select T.TagId,Idate,T.ProCode,T.SubCode into SKTAGEDBRANCHRecdSKSKSK" & Trim(Node_ID) & " from SKTAGEDBRANCHRecd" & Trim(Node_ID) & " T Where IDATE Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
        Srclse = Srclse & " group by TagId,idate,t.procode,t.subcode "
        If SKCREATE(Srclse, TranCon) = False Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Raman") : SRcon.Close() : Exit Sub

        Dim Da As SqlDataAdapter
        Dim ds As DataSet
        Dim Dt As SqlDataAdapter
        Dim Dtst As DataSet


        ' Summary query in three parts on the local copy: Sno 0 lines per product and sub-product,
        ' Sno 1 lines per product labelled 'Total', and one Sno 999 'Grand Total' line. Names come
        ' from MAINDB by left join, so rows with unknown codes still count under a NULL name.
        ' Columns that mean nothing at this level are returned as NULL or constants to keep the
        ' parts aligned.
        SSQL = "Select 0 Sno,P.ProName,S.SubProName,Null PlusDate,Null TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight,cast(sum(isnull(T.Pieces,0)*isnull(T.RateID,0)) as decimal(15,2)) RateID,Null OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,Null OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,Null LotNo,T.ProCode,T.SubCode,Null TagType,Null SizeCode,Null Branch,Null PictPath,0 TagNo,Null Remarks from SKTAGEDBRANCHRecd" & Trim(Node_ID) & " T left outer join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where IDATE Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
        ' Grouping on both names and codes gives one line per product/sub-product pair. In every
        ' part, RateID is the sum of Pieces times RateID: 3 pieces at 1500.00 and 2 at 2000.00
        ' give 8500.00. Stone and diamond rows carry zero pieces and add nothing.
        SSQL = SSQL & " group by proname,subproname,t.procode,t.subcode "

        ' Per-product totals. Stone and diamond weights are summed and then rounded to three
        ' decimals, as in the per-sub-product lines.
        SSQL = SSQL & " union all Select 1 Sno,P.ProName,'Total' SubProName,Null PlusDate,'' TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight),sum(T.NetWeight),sum(T.LessWeight),cast(sum(isnull(T.Pieces,0)*isnull(T.RateID,0)) as decimal(15,2)),'' OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,0 LotNo,T.ProCode,0 SubCode,0 TagType,0 SizeCode,0 Branch,'' PictPath,0 TagNo,'' Remarks from SKTAGEDBRANCHRecd" & Trim(Node_ID) & " T left outer join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where IDATE Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
        SSQL = SSQL & " group by P.proname,t.procode "

        SSQL = SSQL & " union all Select 999 Sno,'' ProName,'Grand Total' SubProName,Null PlusDate,'' TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight),sum(T.NetWeight),sum(T.LessWeight),cast(sum(isnull(T.Pieces,0)*isnull(T.RateID,0)) as decimal(15,2)),'' OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,0 LotNo,0 ProCode,0 SubCode,0 TagType,0 SizeCode,0 Branch,'' PictPath,0 TagNo,'' Remarks from SKTAGEDBRANCHRecd" & Trim(Node_ID) & " T left outer join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where IDATE Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
        ' Ordering by Sno first puts every per-sub-product line before every product total, with
        ' the grand total last, rather than placing each total under its own product.
        SSQL = SSQL & " Order By Sno,ProName,SubProName "
        ' Read through SRcon into a DataSet table named SKTAGEDBRANCHRecdSum + Node_ID, and the
        ' grid is bound by that same name.
        Da = New SqlDataAdapter(SSQL, SRcon)
        ds = New DataSet
        Da.Fill(ds, "SKTAGEDBRANCHRecdSum" & Node_ID)
        With MsfSummary
            ' DataSource is set to Nothing first, so the grid is unbound before the new table is
            ' bound.
            .DataSource = Nothing
            .DataSource = ds.Tables("SKTAGEDBRANCHRecdSum" & Node_ID)
            StrToolTip.SetToolTip(Me.MsfSummary, "F4 --> Excel Posting")
            ' Columns are addressed by position, so these widths and hidden flags depend on the
            ' order of the summary SELECT list; adding or moving a selected column shifts what
            ' each index refers to. Only Remarks is looked up by name.
            .Cols(0).Width = 0
            .Cols(1).Width = 150 : .Cols(2).Width = 300
            .Cols(3).Visible = False
            .Cols(4).Visible = False
            .Cols(5).Width = 75
            .Cols(6).Width = 100 : .Cols(7).Width = 100
            .Cols(8).Width = 75
            .Cols(9).Width = 125
            .Cols(8).Visible = False
            .Cols("Remarks").Width = 200
            ' For the listed company codes, positions 6 to Count-2 are hidden here. With the loop
            ' below hiding position 10 onward, these codes see nothing past position 5.
            If UCase(Trim(compcode)) = "SRR03" Or UCase(Trim(compcode)) = "SRR25" Or UCase(Trim(compcode)) = "SRR04" Or UCase(Trim(compcode)) = "SRR12" Or UCase(Trim(compcode)) = "SRR57" Or UCase(Trim(compcode)) = "SRR67" Or UCase(Trim(compcode)) = "SRR05" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                Dim TagIdLop As Integer = 0
                For TagIdLop = 6 To .Cols.Count - 2
                    .Cols(TagIdLop).Visible = False
                Next
            End If

            ' Both outcomes hide column 9.
            If UCase(Trim(compcode)) = "SRR61" Or UCase(Trim(compcode)) = "SRR62" Or UCase(Trim(compcode)) = "SRR63" Then
                .Cols(9).Visible = False
            Else
                .Cols(9).Visible = False
            End If

            ' Everything from position 10 onward is hidden for every company, so those columns
            ' stay in the bound table but are not shown.
            For [LooP] = 10 To .Cols.Count - 1
                .Cols([LooP]).Visible = False
            Next [LooP]
            ' Two named styles mark the total lines: Sno 1 rows are coloured yellow and the Sno
            ' 999 row cyan, across every column.
            Dim TagIdStyle As CellStyle = Nothing
            TagIdStyle = .Styles.Add("Yellow")
            TagIdStyle.BackColor = Color.Yellow

            Dim TagIdStyle1 As CellStyle = Nothing
            TagIdStyle1 = .Styles.Add("Cyan")
            TagIdStyle1.BackColor = Color.Cyan

            ' Row 0 is the header, so data rows start at 1. Sno is read by column name, and Val
            ' turns an empty cell into 0, which matches neither style.
            For i = 1 To .Rows.Count - 1
                If Val(.Item(i, "Sno") & "") = 1 Then
                    For ColLoop = 0 To .Cols.Count - 1
                        .SetCellStyle(i, ColLoop, TagIdStyle)
                    Next
                ElseIf Val(.Item(i, "Sno") & "") = 999 Then
                    For ColLoop = 0 To .Cols.Count - 1
                        .SetCellStyle(i, ColLoop, TagIdStyle1)
                    Next
                End If
            Next
            .Refresh()
        End With

        ' Detail query: one Sno 0 line per tag plus one Sno 1 'Total' line. Rows from the six
        ' branches that share every grouped column merge, so a tag line carries its pieces and
        ' weights from the tag branch and its stone and diamond sums from the stone branches. A
        ' stone row whose Remarks or BillNo differs from the tag row stays on its own line. A
        ' blank Sele column is placed second.
        SSQL = "Select 0 Sno,' ' Sele,P.ProName,S.SubProName,convert(varchar, IDATE, 103) PlusDate,T.TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight,cast(sum(T.RateId) as Decimal(15,2)) RateID,T.OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,T.OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Idate MinusDate,T.LotNo,T.ProCode,T.SubCode,T.TagType,T.SizeCode,T.Branch,T.PictPath,T.TagNo,T.Remarks,T.BillNo,isnull(T.AuditDate,'') AuditDate from SKTAGEDBRANCHRecd" & Trim(Node_ID) & " T left Outer join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where IDATE Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
        SSQL = SSQL & " group by isnull(T.AuditDate,''),T.BillNo,proname,subproname,IDATE,TagId,T.TagNo,opencloseset,orderrepairno,idate,lotno,t.procode,t.subcode,t.tagtype,t.sizecode,t.Branch,t.pictpath,T.Remarks "
        ' Per tag line, RateID is the plain sum of RateId, while the Total line uses Pieces times
        ' RateID. A tag of 2 pieces at 1500.00 shows 1500.00 on its line and adds 3000.00 to the
        ' total.
        SSQL = SSQL & " union all Select 1 Sno,' ' Sele,'' ProName,'Total' SubProName,Null PlusDate,'' TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight),sum(T.NetWeight),sum(T.LessWeight),cast(sum(isnull(T.Pieces,0)*isnull(T.RateID,0)) as Decimal(15,2)),'' OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,0 LotNo,0 ProCode,0 SubCode,0 TagType,0 SizeCode,0 Branch,'' PictPath,0 TagNo,'' Remarks,'' BillNo,Null AuditDate from SKTAGEDBRANCHRecd" & Trim(Node_ID) & " T left Outer join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where IDATE Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
        ' Sorting on Sno before TagNo keeps the Total line last, with tag lines in TagNo order
        ' above it.
        SSQL = SSQL & " Order By Sno,TagNo"

        ' The detail table is filled through the same SRcon connection, into a DataSet table named
        ' SKTAGEDBRANCHRecd + Node_ID.
        Dt = New SqlDataAdapter(SSQL, SRcon)
        Dtst = New DataSet
        Dt.Fill(Dtst, "SKTAGEDBRANCHRecd" & Node_ID)
        ' SRcon is closed once both fills are done; from here on the grids work only from the
        ' filled DataSets.
        SRcon.Close()
        With Msf
            .DataSource = Nothing
            .DataSource = Dtst.Tables("SKTAGEDBRANCHRecd" & Node_ID)
            StrToolTip.SetToolTip(Me.Msf, "F4 --> Excel Posting")
            ' Positions here are one higher than in the summary grid because of the Sele column,
            ' which is why the hidden ranges start at 7 and 11 instead of 6 and 10.
            .Cols(0).Width = 0
            .Cols(1).Width = 50 : .Cols(2).Width = 150 : .Cols(3).Width = 300
            .Cols(5).Width = 50
            .Cols(6).Width = 75
            .Cols(7).Width = 100 : .Cols(8).Width = 100
            .Cols(9).Width = 75
            .Cols(10).Width = 125
            .Cols(11).Width = 50 : .Cols(12).Width = 50
            .Cols(9).Visible = False
            .Cols("Remarks").Width = 200
            ' For the listed codes, positions 7 to Count-2 are hidden. With the loop below, this
            ' leaves nothing past position 6 visible.
            If UCase(Trim(compcode)) = "SRR03" Or UCase(Trim(compcode)) = "SRR25" Or UCase(Trim(compcode)) = "SRR04" Or UCase(Trim(compcode)) = "SRR12" Or UCase(Trim(compcode)) = "SRR57" Or UCase(Trim(compcode)) = "SRR67" Or UCase(Trim(compcode)) = "SRR05" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                Dim TagIdLop As Integer = 0
                For TagIdLop = 7 To .Cols.Count - 2
                    .Cols(TagIdLop).Visible = False
                Next
            End If

            ' Both outcomes hide column 10.
            If UCase(Trim(compcode)) = "SRR61" Or UCase(Trim(compcode)) = "SRR62" Or UCase(Trim(compcode)) = "SRR63" Then
                .Cols(10).Visible = False
            Else
                .Cols(10).Visible = False
            End If

            For [LooP] = 11 To .Cols.Count - 1
                .Cols([LooP]).Visible = False
            Next [LooP]
            Dim TagIdStyle As CellStyle = Nothing
            TagIdStyle = .Styles.Add("Yellow")
            TagIdStyle.BackColor = Color.Yellow
            ' Only the Sno 1 Total line is highlighted in this grid, which has no grand-total
            ' line.
            For i = 1 To .Rows.Count - 1
                If Val(.Item(i, "Sno") & "") = 1 Then
                    For ColLoop = 0 To .Cols.Count - 1
                        .SetCellStyle(i, ColLoop, TagIdStyle)
                    Next
                End If
                ' For five of the listed codes, the Remarks cell of every row is reformatted, the
                ' Total line included. The Total line's empty Remarks has no backticks and passes
                ' through unchanged.
                If UCase(Trim(compcode)) = "SRR04" Or UCase(Trim(compcode)) = "SRR12" Or UCase(Trim(compcode)) = "SRR57" Or UCase(Trim(compcode)) = "SRR67" Or UCase(Trim(compcode)) = "SRR05" Then
                    Dim strda As String = ""
                    Dim strbi As String = ""
                    Dim strr As String = ""
                    ' Remarks is read by column name, and concatenating with an empty string turns
                    ' a null cell into empty text before the backtick count.
                    strda = Trim(.Item(i, "Remarks") & "")
                    ' Remarks containing at least four backticks are rewritten as field1/last two
                    ' characters of field3/field4, with the fields split on the backtick. For
                    ' example, 'AB`CD`EFG`HI`JK' becomes 'AB/FG/HI', and field2 is skipped. Text
                    ' with fewer backticks is kept as it is.
                    If Len(Trim(strda)) - Len(Replace(Trim(strda), "`", "")) >= 4 Then
                        If Trim(strda) <> "" Then
                            ' Field1 is cut off first. The next two steps move past the first and
                            ' second backticks, leaving strda at field3 onward.
                            strbi = Mid(Trim(strda), 1, InStr(Trim(strda), "`") - 1) & "/"
                            strda = Mid(Trim(strda), InStr(Trim(strda), "`") + 1)
                            strda = Mid(Trim(strda), InStr(Trim(strda), "`") + 1)
                            strr = Mid(Trim(strda), 1, InStr(Trim(strda), "`") - 1)
                            ' An empty field3 adds nothing, so 'AB`CD``HI`JK' becomes 'AB//HI'.
                            If Trim(strr) <> "" Then
                                ' A one-character field3 is kept as it is, so 'AB`CD`E`HI`JK'
                                ' gives 'AB/E/HI'.
                                If Len(Trim(strr)) = 1 Then
                                    strbi = strbi & Trim(strr)
                                ElseIf Len(Trim(strr)) > 1 Then
                                    strbi = strbi & Mid(Trim(strr), Len(Trim(strr)) - 1)
                                Else
                                    strbi = strbi & Trim(strr)
                                End If
                            End If
                            strda = Mid(Trim(strda), InStr(Trim(strda), "`") + 1)
                            ' Field4 ends at the next backtick, which exists because at least four
                            ' backticks were counted; anything after it is dropped.
                            strbi = strbi & "/" & Mid(Trim(strda), 1, InStr(Trim(strda), "`") - 1)
                        End If
                    Else
                        strbi = strda
                    End If

                    ' The rebuilt text replaces that row's Remarks cell in the detail grid.
                    .Item(i, "Remarks") = strbi
                End If

            Next
            .Refresh()
            ' Focus moves to the detail grid, and DataFind is set to True only here, after both
            ' grids are filled. Every early exit above leaves it as it was.
            .Focus()
            DataFind = True
        End With

    End Sub

End Class
