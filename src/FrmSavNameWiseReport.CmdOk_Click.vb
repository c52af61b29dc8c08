' Builds a savings report when Ok is clicked. It first reads two account codes from parameter
' control. It then turns the checked scheme, account-number, branch and member selections into
' filters on four query strings, and copies the matching transactions into work tables named with
' the node id. Depending on the check boxes, it then does one of three things: fills LstMaster
' with an address-style listing of open accounts; fills LstAll with a ledger or a
' one-row-per-account summary, with Closing and Total Closing rows; or builds two views that set
' each account's net amount and weight against the same tables in a second database named from
' Conset.TRANDB. The work tables are filled before any display query reads them, and every list
' pass clears its list and rebuilds its columns first.
Imports System.Data.SqlClient
Imports System.Windows.Forms.ListView
Partial Public Class FrmSavNameWiseReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each later step adds to the strings built by the steps before it. The join on selected
    ''' account numbers must come before the where clause, and the branch and member terms begin
    ''' with "and", so they rely on the where clause already being in place.
    ''' </summary>
    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        ' In the ledger passes, the Opening pair holds the current account's issue-side (RecIss I)
        ' amount and weight, and the CurBal pair its other-side totals. Both pairs are cleared
        ' after each Closing row. The BalCash and Bal pairs run over the whole report and feed the
        ' final Total Closing row. The comparison pass reuses the first four as column totals.
        Dim CurBalAmount As Double
        Dim CurBalWeight As Double
        Dim BalWeight As Double
        Dim BalAmount As Double
        Dim BalCashAmount As Double, BalCashWeight As Double
        Dim OpeningAmount As Double
        Dim OpeningWeight As Double
        Dim I%
        Dim OldSavNo As String
        ' Not binds before And, so the report stops only for a non-head-office user with no branch
        ' checked. A head-office user may leave every branch unchecked and get all branches.
        If Not Conset.HeadOffice And CboBranch.CheckedItems.Count = 0 Then
            MsgBox("Invalid Branch Selection")
            CboBranch.Focus()
            Exit Sub
        End If
        Dim SAVCommonQ As String = "", PurchTcusCdeQ As String
        Dim SavCommonQP As String, SavCommonSKTP As String, SavCommonSKTPL As String
        Dim Savings As SqlDataReader = Nothing
        Dim LoopIdx As Integer
        SAVCommonQ = "" : SavCommonQP = "" : SavCommonSKTP = "" : SavCommonSKTPL = ""
        ' Reset before the lookup, so an aborted lookup leaves the field at 0 rather than holding
        ' a code from an earlier run.
        SavAdvRecAcCode = 0
        ' The parameter comes back as text and is read with Val. A missing, blank or non-numeric
        ' value gives 0 and ends the report before any work table is touched.
        SAVCommonQ = Conset.SKPARAMCONTROL("SAVADVANCEACCODE", "ParamLong")
        If Val(SAVCommonQ) = 0 Then MsgBox("Please Set SAVADVANCEACCODE in ParamControl") : Exit Sub
        SavAdvRecAcCode = Val(SAVCommonQ)
        SAVCommonQ = Conset.SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
        If Val(SAVCommonQ) = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Sub
        ' Past this point both codes are known to be non-zero, which the cuscode exclusion added
        ' to the queries later depends on.
        SavCode = Val(SAVCommonQ)
        ' TCusCode serves in turn as a scratch list of scheme codes, branch codes, member codes
        ' and branch codes again, and is cleared before each use.
        TCusCode = ""
        With CboScheme
            ' Each checked entry other than ALL adds the number after its backtick, read with Val
            ' and followed by a comma. Entries "GOLD `3" and "SILVER `7" give "3,7,". An entry
            ' with no backtick makes InStr return 0, so Mid starts at 1 and Val reads the whole
            ' text.
            For LoopIdx = 0 To .Items.Count - 1
                If .Items(LoopIdx).Checked Then
                    ' Only the first ten characters are compared, so any entry whose leading ten
                    ' characters trim to ALL counts as the select-all entry and adds no code.
                    If Trim(Mid(Trim(.Items(LoopIdx).Text), 1, 10)) <> "ALL" Then
                        TCusCode = TCusCode & Val(Trim(Mid(.Items(LoopIdx).Text, InStr(Trim(.Items(LoopIdx).Text), "`") + 1))) & ","
                    End If
                End If
            Next
        End With

        ' Builds the name of the second database: the first five characters of Conset.TRANDB, then
        ' characters six to seven and eight to nine, each read as a number and reduced by one.
        ' Subtraction binds tighter than &, so a made-up "ABCDE2324" becomes "ABCDE2223". A field
        ' of "01" becomes "0", one character shorter.
        PurchTcusCdeQ = Mid(Conset.TRANDB, 1, 5) & Val(Mid(Conset.TRANDB, 6, 2)) - 1 & Val(Mid(Conset.TRANDB, 8, 2)) - 1

        ' The comparison works from the one-row-per-account data, so checking it also checks
        ' chkSavings. The summary branch further down then jumps straight to the comparison and
        ' skips both list passes.
        If ChkPreYearAbstructCompare.Checked = True Then
            chkSavings.Checked = True
        End If

        SAVCommonQ = ""
        ' Every branch below produces the same four base selects, differing only in the letter
        ' case of table names. Each adds the member's CusName from Conset.MAINDB, looked up by
        ' TCuscode, as column Name. SAVCommonQ copies savtran into SKSavTranNR plus node id, and
        ' SavCommonQP reads savtranl to be unioned into it. The two SKT strings do the same from
        ' the second database into SKSavTranNRP.
        If Trim(TCusCode) = "" Then
            SAVCommonQ = "select (select Top 1 CusName from " & Conset.MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,* into SKSavTranNR" & Conset.Node_ID & " from savtran S "
            SavCommonQP = "select (select Top 1 CusName from " & Conset.MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,* from savtranl S "
            SavCommonSKTP = "select (select Top 1 CusName from " & Conset.MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,* into SKSavTranNRP" & Conset.Node_ID & " from " & PurchTcusCdeQ & ".Dbo.savtran S "
            SavCommonSKTPL = "select (select Top 1 CusName from " & Conset.MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,* from " & PurchTcusCdeQ & ".Dbo.savtranl S "
        Else
            If Trim(TCusCode) = "0" Then
                SAVCommonQ = "select (select Top 1 CusName from " & Conset.MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,* into SKSavTranNR" & Conset.Node_ID & " from SavTran S "
                SavCommonQP = "select (select Top 1 CusName from " & Conset.MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,* from SavTranl S "
                SavCommonSKTP = "select (select Top 1 CusName from " & Conset.MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,* into SKSavTranNRP" & Conset.Node_ID & " from " & PurchTcusCdeQ & ".Dbo.SavTran S "
                SavCommonSKTPL = "select (select Top 1 CusName from " & Conset.MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,* from " & PurchTcusCdeQ & ".Dbo.SavTranl S "
            Else
                ' A non-empty list here ends with a comma, since every code is appended with one.
                If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                    SAVCommonQ = "select (select Top 1 CusName from " & Conset.MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,* into SKSavTranNR" & Conset.Node_ID & " from SavTran S "
                    SavCommonQP = "select (select Top 1 CusName from " & Conset.MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,* from SavTranl S "
                    SavCommonSKTP = "select (select Top 1 CusName from " & Conset.MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,* into SKSavTranNRP" & Conset.Node_ID & " from " & PurchTcusCdeQ & ".Dbo.SavTran S "
                    SavCommonSKTPL = "select (select Top 1 CusName from " & Conset.MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,* from " & PurchTcusCdeQ & ".Dbo.SavTranl S "
                Else
                    SAVCommonQ = "select (select Top 1 CusName from " & Conset.MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,* into SKSavTranNR" & Conset.Node_ID & " from SavTran S "
                    SavCommonQP = "select (select Top 1 CusName from " & Conset.MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,* from SavTranl S "
                    SavCommonSKTP = "select (select Top 1 CusName from " & Conset.MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,* into SKSavTranNRP" & Conset.Node_ID & " from " & PurchTcusCdeQ & ".Dbo.SavTran S "
                    SavCommonSKTPL = "select (select Top 1 CusName from " & Conset.MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,* from " & PurchTcusCdeQ & ".Dbo.SavTranl S "
                End If
            End If
        End If
        Conset.SKCLEAR("SKTCuscode" & Trim(Conset.Node_ID), Conset.TranCon)
        Dim SvTcusCode As String = "", SvCnt As Integer
        SvCnt = 0

        With LstSavNo
            ' SKCLEAR is called on the per-node name before the table is created again, so the
            ' create does not meet a leftover table from an earlier run.
            Conset.SKCLEAR("SKTCuscode" & Trim(Conset.Node_ID), Conset.TranCon)
            ' The account-number table is rebuilt empty on each run with one Varchar(50) column,
            ' so numbers from an earlier selection cannot carry over. The node id suffix keeps the
            ' work tables of different nodes apart.
            Conset.SKCREATE("Create Table SKTCuscode" & Trim(Conset.Node_ID) & " (SavNos Varchar(50))", Conset.TranCon)

            ' Starts at index 1 because item 0 acts as select-all: when it is checked every later
            ' item is taken, otherwise only the checked ones are.
            For LoopIdx = 1 To .Items.Count - 1
                If (.Items(LoopIdx).Checked = True Or .Items(0).Checked = True) Then
                    If Trim(Mid(Trim(.Items(LoopIdx).Text), 1, 10)) <> "ALL" Then
                        ' Rows are sent in batches. The count is tested before it is incremented,
                        ' so a batch is flushed when the 1002nd row arrives and holds 1001
                        ' selects. The row that triggered the flush then starts a fresh insert
                        ' statement.
                        If SvCnt > 1000 Then
                            SvCnt = 0
                            Conset.SKCREATE(SvTcusCode, Conset.TranCon)
                            SvTcusCode = ""
                        End If

                        SvCnt = SvCnt + 1
                        ' The first row of a batch opens "insert into ... select", and later rows
                        ' are appended with union all, so each batch is one statement. The account
                        ' number is the text before the backtick, with single quotes doubled so
                        ' that a number containing a quote stays a valid literal.
                        If Trim(SvTcusCode) <> "" Then
                            SvTcusCode = SvTcusCode & " union all "
                            SvTcusCode = SvTcusCode & " Select '" & Replace(Trim(Trim(Mid(.Items(LoopIdx).Text, 1, InStr(Trim(.Items(LoopIdx).Text), "`") - 1))), "'", "''") & "' as SavNos "
                        Else
                            SvTcusCode = " insert into SKTCuscode" & Trim(Conset.Node_ID) & " Select '" & Replace(Trim(Trim(Mid(.Items(LoopIdx).Text, 1, InStr(Trim(.Items(LoopIdx).Text), "`") - 1))), "'", "''") & "' as SavNos "
                        End If
                    End If
                End If
            Next
            ' Sends the last partial batch. If no account was taken, no join is added, and the
            ' report is not narrowed by account number at all.
            If Trim(SvTcusCode) <> "" Then
                Conset.SKCREATE(SvTcusCode, Conset.TranCon)
                ' The account join goes on all four queries, so the previous-year
                ' queries used for the comparison are narrowed by account as well.
                SAVCommonQ = SAVCommonQ & " inner Join SKTCuscode" & Trim(Conset.Node_ID) & " S1 on S1.SavNos=S.SavNo "
                SavCommonQP = SavCommonQP & " inner join SKTCuscode" & Trim(Conset.Node_ID) & "  S1 on S1.SavNos=S.SavNo "
                SavCommonSKTP = SavCommonSKTP & " inner join SKTCuscode" & Trim(Conset.Node_ID) & " S1 on S1.SavNos=S.SavNo "
                SavCommonSKTPL = SavCommonSKTPL & " inner join SKTCuscode" & Trim(Conset.Node_ID) & " S1 on S1.SavNos=S.SavNo "
            End If
        End With

        If Trim(TCusCode) = "" Then
            ' Rows flagged de='Y' or AdjtFlag='T' are dropped. isnull lets rows whose flags are
            ' null through.
            SAVCommonQ = SAVCommonQ & " where isnull(S.de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' "
            SavCommonQP = SavCommonQP & " where isnull(S.de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' "
            SavCommonSKTP = SavCommonSKTP & " where isnull(S.de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' "
            SavCommonSKTPL = SavCommonSKTPL & " where isnull(S.de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' "
        Else
            If Trim(TCusCode) = "0" Then
                SAVCommonQ = SAVCommonQ & " where isnull(S.de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' "
                SavCommonQP = SavCommonQP & " where isnull(S.de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' "
                SavCommonSKTP = SavCommonSKTP & " where isnull(S.de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' "
                SavCommonSKTPL = SavCommonSKTPL & " where isnull(S.de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' "
            Else
                ' Only when at least one real scheme was checked does a schemecode in-list join
                ' the where clause. With only ALL or nothing checked, every scheme is kept.
                If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                    ' Removes the trailing comma, so "3,7," becomes "3,7" inside the in-list.
                    TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                    SAVCommonQ = SAVCommonQ & " where isnull(S.de,'')<>'Y' and schemecode in(" & Trim(TCusCode) & ") and isnull(S.AdjtFlag,'')<>'T' "
                    SavCommonQP = SavCommonQP & " where isnull(S.de,'')<>'Y' and schemecode in(" & Trim(TCusCode) & ") and isnull(S.AdjtFlag,'')<>'T' "
                    SavCommonSKTP = SavCommonSKTP & " where isnull(S.de,'')<>'Y' and schemecode in(" & Trim(TCusCode) & ") and isnull(S.AdjtFlag,'')<>'T' "
                    SavCommonSKTPL = SavCommonSKTPL & " where isnull(S.de,'')<>'Y' and schemecode in(" & Trim(TCusCode) & ") and isnull(S.AdjtFlag,'')<>'T' "
                Else
                    SAVCommonQ = SAVCommonQ & " where isnull(S.de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' "
                    SavCommonQP = SavCommonQP & " where isnull(S.de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' "
                    SavCommonSKTP = SavCommonSKTP & " where isnull(S.de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' "
                    SavCommonSKTPL = SavCommonSKTPL & " where isnull(S.de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' "
                End If
            End If
        End If
        ' Drops rows posted against the savings code or the advance account code. Both codes were
        ' checked to be non-zero, so a row whose null cuscode reads as 0 is never removed by this
        ' test.
        SAVCommonQ = SAVCommonQ & " and isnull(cuscode,0) not in(" & SavCode & "," & SavAdvRecAcCode & ") "
        SavCommonQP = SavCommonQP & " and isnull(cuscode,0) not in(" & SavCode & "," & SavAdvRecAcCode & ") "
        SavCommonSKTP = SavCommonSKTP & " and isnull(cuscode,0) not in(" & SavCode & "," & SavAdvRecAcCode & ") "
        SavCommonSKTPL = SavCommonSKTPL & " and isnull(cuscode,0) not in(" & SavCode & "," & SavAdvRecAcCode & ") "

        TCusCode = ""
        ' The branch list is parsed the same way as the schemes. It stays empty when only ALL or
        ' nothing is checked, and then no branch term is added.
        With CboBranch
            For LoopIdx = 0 To .Items.Count - 1
                If .Items(LoopIdx).Checked Then
                    If Trim(Mid(Trim(.Items(LoopIdx).Text), 1, 10)) <> "ALL" Then
                        TCusCode = TCusCode & Val(Trim(Mid(.Items(LoopIdx).Text, InStr(Trim(.Items(LoopIdx).Text), "`") + 1))) & ","
                    End If
                End If
            Next
        End With
        If Trim(TCusCode) = "" Then
        Else
            If Trim(TCusCode) = "0" Then
            Else
                If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                    TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                    ' The branch term starts with "and", so it relies on the where clause already
                    ' appended to each string.
                    SAVCommonQ = SAVCommonQ & " and branch in(" & TCusCode & ")"
                    SavCommonQP = SavCommonQP & " and branch in(" & TCusCode & ")"
                    SavCommonSKTP = SavCommonSKTP & " and branch in(" & TCusCode & ")"
                    SavCommonSKTPL = SavCommonSKTPL & " and branch in(" & TCusCode & ")"
                Else
                End If
            End If
        End If

        ' The member filter from LstSavName is applied to all four queries.
        TCusCode = ""
        ' Member codes come from LstSavName in the same "text `code" form and filter on TCusCode.
        With LstSavName
            For LoopIdx = 0 To .Items.Count - 1
                If .Items(LoopIdx).Checked Then
                    If Trim(Mid(Trim(.Items(LoopIdx).Text), 1, 10)) <> "ALL" Then
                        TCusCode = TCusCode & Val(Trim(Mid(.Items(LoopIdx).Text, InStr(Trim(.Items(LoopIdx).Text), "`") + 1))) & ","
                    End If
                End If
            Next
        End With

        If Trim(TCusCode) = "" Then
        Else
            If Trim(TCusCode) = "0" Then
            Else
                If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                    TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                    SAVCommonQ = SAVCommonQ & " and TCusCode in(" & Trim(TCusCode) & ") "
                    SavCommonQP = SavCommonQP & " and TCusCode in(" & Trim(TCusCode) & ") "
                    SavCommonSKTP = SavCommonSKTP & " and TCusCode in(" & Trim(TCusCode) & ") "
                    SavCommonSKTPL = SavCommonSKTPL & " and TCusCode in(" & Trim(TCusCode) & ") "
                Else
                End If
            End If
        End If
        ' Cleared so the branch pass of the comparison starts from an empty list.
        TCusCode = ""

        ' Both work tables are cleared first because SELECT ... INTO fails when its target table
        ' already exists.
        Conset.SKCLEAR("SKSavTranNR" & Conset.Node_ID, Conset.TranCon)
        Conset.SKCLEAR("SKSavTranNRP" & Conset.Node_ID, Conset.TranCon)

        ' Only the first select of a union carries INTO, and SQL Server writes the rows of the
        ' whole union into the new table. SKSavTranNR therefore holds rows from both savtran and
        ' savtranl.
        Conset.SKCREATE(SAVCommonQ & " union all " & SavCommonQP, Conset.TranCon)
        ' The second-database table is filled only for the comparison. Every other pass reads
        ' SKSavTranNR alone.
        If ChkPreYearAbstructCompare.Checked = True Then
            Conset.SKCREATE(SavCommonSKTP & " union all " & SavCommonSKTPL, Conset.TranCon)
        End If

        ' LstMaster stays hidden unless the master listing below is chosen.
        LstMaster.Visible = False

        ' Master listing: a single-column text list with several lines per account. The handler
        ' returns right after showing it, so neither the LstAll passes nor the comparison run.
        If ChkMaster.Checked = True Then
            With LstMaster
                .Visible = True : .Height = 505
                LstAll.Visible = False
                ' The one 700-wide column carries today's date in its header.
                .Clear() : .Columns.Add("Master Details - Date : " & Now.ToString("dd/MMM/yyyy"), 700, HorizontalAlignment.Left)
                ' Pend is the whole number of 30-day periods from the account's last posting to
                ' today. A last posting 75 days ago gives datediff 75, which integer division by
                ' 30 turns into 2.
                SAVCommonQ = "select C.DoorNo,M.SavNo,M.Jdate RecDate,Max(RecDate)LastDate,isnull(floor(datediff(day,Max(recdate),'" & Now.ToString("dd/MMM/yyyy") & "')/30),0) Pend,Name ACName,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.PinCode,C.Cell"
                ' SavNo1 turns the part of the account number before the first slash into a
                ' decimal, so accounts sort numerically: "125/3" gives 125.00, and "9" sorts ahead
                ' of "10". TotAmount and TotWeight count issues (RecIss I) as positive and every
                ' other row as negative.
                SAVCommonQ = SAVCommonQ & ",cast((case when CHARINDEX('/',M.savno)>0 then substring(M.savno,1,CHARINDEX('/',M.savno)-1) else M.savno end) as decimal(15,2)) SavNo1,sum(case when RecIss='I' then T.amount else -T.amount end) TotAmount,sum(case when RecIss='I' then T.weight else -T.weight end) TotWeight,M.Amount,"
                SAVCommonQ = SAVCommonQ & "(select top 1 SchemeName from " & Conset.MAINDB & ".Dbo.Scheme where schemecode=T.schemecode) SchemeName "
                ' Lists only accounts still open at the to-date (no closed date, or one after it)
                ' and not flagged de='Y' in SavMaster, with non-zero postings up to that date.
                ' Grouping by the master and address columns gives one row per account, in numeric
                ' account order, then by joining date.
                SAVCommonQ = SAVCommonQ & " from SKSavTranNR" & Conset.Node_ID & " T inner join SavMaster M on M.Savno=T.savno left join " & Conset.MAINDB & ".Dbo.Customer C on C.Cuscode=M.cuscode where (isnull(m.closeddate,'')='' or isnull(m.closeddate,'')>'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(T.Amount,0) <>0 and ISNULL(m.de,'')<>'Y' group by C.DoorNo,C.Add1,C.Add2,C.Add3,C.Area,C.City,C.PinCode,C.Cell,Name,M.Amount,M.SavNo,cast((case when CHARINDEX('/',M.savno)>0 then substring(M.savno,1,CHARINDEX('/',M.savno)-1) else M.savno end) as decimal(15,2)) ,T.TCusCode,T.SchemeCode,t.branch,m.jdate order by SavNo1,M.JDate"
                Savings = Conset.SKDATA(SAVCommonQ, Conset.TranCon)
                Dim MPending As Double = 0
                Dim MPendingNos As Double = 0
                ' Each account becomes a block of lines: its number with the master amount and
                ' joining date, then each non-blank name, address, cell, scheme, total and pending
                ' value, then a dashed separator.
                Do While Savings.Read
                    If Trim(Savings("SavNo") & "") <> "" Then
                        .Items.Add(Trim(Savings("SavNo") & "") & "  [Rs." & Format(Val(Trim(Savings("Amount") & "")), "0") & "] " & Format(Savings("RecDate"), "dd/MMM/yy"))
                    End If
                    If Trim(Savings("AcName") & "") <> "" Then .Items.Add(Trim(Savings("AcName") & ""))
                    If Trim(Savings("DoorNo") & "") <> "" Then .Items.Add(Trim(Savings("DoorNo") & ""))
                    If Trim(Savings("Add1") & "") <> "" Then .Items.Add(Trim(Savings("Add1") & ""))
                    If Trim(Savings("Add2") & "") <> "" Then .Items.Add(Trim(Savings("Add2") & ""))
                    If Trim(Savings("Add3") & "") <> "" Then .Items.Add(Trim(Savings("Add3") & ""))
                    If Trim(Savings("Area") & "") <> "" Then .Items.Add(Trim(Savings("Area") & ""))
                    ' City and pin code share one line in the form "City-Pin". The dash is left
                    ' out when the pin code is blank.
                    If Trim(Savings("City") & "") <> "" Then _
                    .Items.Add(Trim(Savings("City") & "") & IIf(Trim(Savings("Pincode") & "") = "", "", "-" & Trim(Savings("Pincode") & "")))
                    If Trim(Savings("Cell") & "") <> "" Then .Items.Add(Trim(Savings("Cell") & ""))
                    If Trim(Savings("SchemeName") & "") <> "" Then .Items.Add(Trim(Savings("SchemeName") & ""))
                    If Trim(Savings("TotAmount") & "") <> "" Then .Items.Add("Total   : " & Trim(Savings("TotAmount") & ""))
                    If Trim(Savings("Pend") & "") <> "" Then .Items.Add("Pending : " & Trim(Savings("Pend") & ""))
                    ' Adds up the master Amount of each listed account and counts the accounts,
                    ' for the totals printed after the loop.
                    MPending += Val(Trim(Savings("Amount") & ""))
                    MPendingNos += 1
                    .Items.Add("----------------------------------------")
                Loop
                ' The totals are printed only when the summed master amount is non-zero, so the
                ' account count is hidden too when every amount is zero.
                If Val(MPending) <> 0 Then
                    .Items.Add("") : .Items.Add("")
                    .Items.Add("Total Pending Nos    : " + Format(Val(MPendingNos), "0"))
                    .Items.Add("Total Pending Amount : " + Format(Val(MPending), "0"))
                End If
            End With
            ' Shows the report frame at a fixed place and size, then leaves, so nothing below runs
            ' for the master listing.
            With FrameReport : .Visible = True : .Top = 163 : .Left = 3 : .Width = 849 : .Height = 508 : LstMaster.Focus() : End With
            Exit Sub
        Else
            LstAll.Visible = True
        End If

        If chkSavings.Checked = False Then
            ' Ledger query. The first select gives one row per account with sno 0, labelled
            ' Opening, holding the net amount and weight before the from-date. The second gives a
            ' sno 1 row for each posting between the dates. Sorting by SavNo1, sno, RecDate,
            ' RecIss puts each account's opening row ahead of its postings.
            SAVCommonQ = "select 0 sno,'Opening' ACName,Name,'31/Dec/1900' Recdate,SavNo,cast((case when CHARINDEX('/',savno)>0 then substring(savno,1,CHARINDEX('/',savno)-1) else savno end) as decimal(15,2)) SavNo1,sum(case when RecIss='I' then amount else -amount end) Amount,"
            SAVCommonQ = SAVCommonQ & "sum(case when RecIss='I' then weight else -weight end) Weight,(case when isnull(sum(case when RecIss='R' then amount else -amount end),0)<0 then 'I' else 'R' end) RecIss,"
            SAVCommonQ = SAVCommonQ & "'' Remarks,Null ChqNo,Null ChqDate,0 No_Ins,cast(0 as decimal(20,5)) UpStaff,'31/Mar/2010' UpDated,0 RefNo,0 RecIssNo,0 YearControl,0 cuscode,0 rate,tcuscode,0"
            SAVCommonQ = SAVCommonQ & "branch, schemecode from SKSavTranNR" & Conset.Node_ID & " where recdate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and isnull(Amount,0) <>0 group by Name,SavNo,cast((case when CHARINDEX('/',savno)>0 then substring(savno,1,CHARINDEX('/',savno)-1) else savno end) as decimal(15,2)),TCusCode,SchemeCode union all "
            SAVCommonQ = SAVCommonQ & "select 1 sno,(select top 1 CusName from " & Conset.MAINDB & ".dbo.customer where cuscode=S.Cuscode)ACName,Name,Recdate,SavNo,cast((case when CHARINDEX('/',savno)>0 then substring(savno,1,CHARINDEX('/',savno)-1) else savno end) as decimal(15,2)) SavNo1,isnull(sum(case when RecIss='I' then amount else -amount end),0)Amount,isnull(sum(case when RecIss='I' then Weight else -Weight end),0)Weight,RecIss,"
            SAVCommonQ = SAVCommonQ & "Remarks,ChqNo,ChqDate,No_Ins,UpStaff,UpDated,RefNo,RecIssNo,YearControl,cuscode,rate,tcuscode,branch,schemecode from SKSavTranNR" & Conset.Node_ID & " S where recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "'  and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(Amount,0) <>0 group by savno,cast((case when CHARINDEX('/',savno)>0 then substring(savno,1,CHARINDEX('/',savno)-1) else savno end) as decimal(15,2)) ,cuscode,name,recdate,reciss,remarks,ChqNo,ChqDate,No_Ins,UpStaff,Updated,RefNo,RecIssNo,YearControl,Rate,TCusCode,Branch,SchemeCode order by SavNo1,Sno,Recdate,RecIss"
        Else
            If ChkPreYearAbstructCompare.Checked = True Then
                ' The comparison has its own list layout, so the jump skips the summary query and
                ' both LstAll passes.
                GoTo ChkPreYearAbstruct
            End If
            ' Summary query: one sno 1 row per account open at the to-date, with its net amount
            ' and weight. RecDate holds the joining date, Remarks the member's cell number and
            ' Area the member's area, both looked up by TCuscode. Name is a single space because
            ' the member name goes in ACName.
            SAVCommonQ = "select 1 sno,Name ACName,' ' Name,M.Jdate RecDate,M.SavNo,cast((case when CHARINDEX('/',M.savno)>0 then substring(M.savno,1,CHARINDEX('/',M.savno)-1) else M.savno end) as decimal(15,2)) SavNo1,sum(case when RecIss='I' then T.amount else -T.amount end) Amount,"
            SAVCommonQ = SAVCommonQ & "sum(case when RecIss='I' then T.weight else -T.weight end) Weight,(case when isnull(sum(case when RecIss='R' then T.amount else -T.amount end),0)<0 then 'I' else 'R' end) RecIss,"
            SAVCommonQ = SAVCommonQ & "(select top 1 Cell from " & Conset.MAINDB & ".dbo.customer where cuscode=T.TCuscode) Remarks,(select top 1 Area from " & Conset.MAINDB & ".dbo.customer where cuscode=T.TCuscode) Area,Null ChqNo,Null ChqDate,0 No_Ins,cast(0 as decimal(20,5)) UpStaff,'31/Mar/2010' UpDated,0 RefNo,0 RecIssNo,0 YearControl,0 cuscode,0 rate,T.tcuscode,"
            SAVCommonQ = SAVCommonQ & "T.branch, T.schemecode from SKSavTranNR" & Conset.Node_ID & " T inner join SavMaster M on M.Savno=T.savno where isnull(m.de,'')<>'Y' and (isnull(m.closeddate,'')='' or isnull(m.closeddate,'')>'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  and isnull(T.Amount,0) <>0 group by Name,M.SavNo,cast((case when CHARINDEX('/',M.savno)>0 then substring(M.savno,1,CHARINDEX('/',M.savno)-1) else M.savno end) as decimal(15,2)) ,T.TCusCode,T.SchemeCode,t.branch,m.jdate "
            ' Area-wise order groups accounts by area before joining date. The area-wise list
            ' layout below reads this query's Area column.
            If ChkAreaWise.Checked = True Then
                SAVCommonQ = SAVCommonQ & " order by Area,M.Jdate,SavNo1,Sno,RecIss"
            Else
                SAVCommonQ = SAVCommonQ & " order by M.Jdate,SavNo1,Sno,RecIss"
            End If
        End If
        ' Savings now reads the chosen query, and exactly one of the two list passes below
        ' consumes it.
        Savings = Conset.SKDATA(SAVCommonQ, Conset.TranCon)
        I = 0

        ' Clears every running total and the last-seen account number before either list pass
        ' starts.
        OpeningAmount = 0 : OpeningAmount = 0 : CurBalAmount = 0 : OpeningWeight = 0 : CurBalWeight = 0
        BalCashAmount = 0 : BalAmount = 0 : BalCashWeight = 0 : BalWeight = 0 : OldSavNo = ""
        ' The area-wise layout is used only when the summary data was ordered by area. All other
        ' cases, ledger or plain summary, go to the general layout.
        If ChkAreaWise.Checked = True And chkSavings.Checked = True Then
            With LstAll
                .Clear()
                .Columns.Add("CusNo", 1, HorizontalAlignment.Left)
                .Columns.Add("SavNo", 120, HorizontalAlignment.Left)
                .Columns.Add("CusName", 220, HorizontalAlignment.Left)
                .Columns.Add("CellNo", 100, HorizontalAlignment.Left)
                .Columns.Add("Area", 100, HorizontalAlignment.Left)
                .Columns.Add("CAmount", 100, HorizontalAlignment.Right)
                .Columns.Add("DAmount", 100, HorizontalAlignment.Right)
                .Columns.Add("CWeight", 100, HorizontalAlignment.Right)
                .Columns.Add("DWeight", 100, HorizontalAlignment.Right)
                ' R starts at 0 with the cleared list and is advanced after each added item, so
                ' Items(R) addresses the row just added.
                R = 0
                Do While Savings.Read
                    SAVCommonQ = ""
                    ' A null account number is read as an empty string before it is compared with
                    ' the previous one.
                    If Not Savings("SavNo") Is DBNull.Value Then SAVCommonQ = Savings("SavNo")
                    If (UCase(Trim(SAVCommonQ)) <> UCase(Trim(OldSavNo))) And chkSavings.Checked = False Then
                        If Val(OpeningAmount) <> 0 Or Val(OpeningWeight) <> 0 Or Val(CurBalAmount) <> 0 Or Val(CurBalWeight) <> 0 Then
                            .Items.Add("")
                            .Items(.Items.Count - 1).BackColor = Color.Yellow
                            For I = 0 To 13
                                .Items(R).SubItems.Add(I).Text = " "
                            Next
                            .Items(R).SubItems(2).Text = "Closing"
                            If Val(OpeningAmount) <> 0 Then .Items(R).SubItems(3).Text = Format(Val(OpeningAmount), "0.00")
                            If Val(CurBalAmount) <> 0 Then .Items(R).SubItems(4).Text = Format(Val(CurBalAmount), "0.00")
                            If Val(OpeningWeight) <> 0 Then .Items(R).SubItems(5).Text = Format(Val(OpeningWeight), "0.000")
                            If Val(CurBalWeight) <> 0 Then .Items(R).SubItems(6).Text = Format(Val(CurBalWeight), "0.000")
                            OpeningAmount = 0 : CurBalAmount = 0 : OpeningWeight = 0 : CurBalWeight = 0 : R = R + 1
                        End If
                        SAVCommonQ = ""
                        If Not Savings("SavNo") Is DBNull.Value Then SAVCommonQ = Savings("SavNo")
                        OldSavNo = UCase(Trim(SAVCommonQ))
                        .Items.Add("")
                        For I = 0 To 13
                            .Items(R).SubItems.Add(I).Text = " "
                        Next
                        .Items(R).SubItems(1).Text = UCase(Trim(SAVCommonQ))
                        SAVCommonQ = ""
                        If Not Savings("Name") Is DBNull.Value Then SAVCommonQ = Savings("Name")
                        .Items(R).SubItems(2).Text = UCase(Trim(SAVCommonQ))
                        .Items(R).SubItems(9).Text = "ZZZZZ"
                        .Items(.Items.Count - 1).BackColor = Color.Pink
                        R = R + 1
                        SAVCommonQ = ""

                        If Not Savings("TCusCode") Is DBNull.Value Then SAVCommonQ = Savings("TCusCode")
                        ' The row's text sits in the narrow first column and holds the member code
                        ' TCusCode.
                        .Items.Add(Trim(SAVCommonQ))

                    Else
                        SAVCommonQ = ""
                        If Not Savings("TCusCode") Is DBNull.Value Then SAVCommonQ = Savings("TCusCode")
                        .Items.Add(Trim(SAVCommonQ))
                    End If
                    SAVCommonQ = ""
                    If Not Savings("sno") Is DBNull.Value Then SAVCommonQ = Savings("sno")
                    ' A sno of 0 marks an opening row: its first data cell stays blank and the row
                    ' is coloured aqua.
                    If Val(SAVCommonQ) = 0 Then
                        .Items(R).SubItems.Add(0).Text = "" : .Items(.Items.Count - 1).BackColor = Color.Aqua
                    Else
                        If chkSavings.Checked = False Then
                            SAVCommonQ = ""
                            ' Ledger rows show the posting date here. Summary rows show the
                            ' account number instead.
                            If Not Savings("RecDate") Is DBNull.Value Then SAVCommonQ = Format(Savings("RecDate"), "dd/MMM/yyyy")
                            .Items(R).SubItems.Add(0).Text = Trim(SAVCommonQ)
                        Else
                            SAVCommonQ = ""
                            If Not Savings("SavNo") Is DBNull.Value Then SAVCommonQ = Savings("SavNo")
                            .Items(R).SubItems.Add(0).Text = Trim(SAVCommonQ)
                        End If
                    End If
                    SAVCommonQ = ""
                    If Not Savings("ACName") Is DBNull.Value Then SAVCommonQ = Savings("ACName")
                    ' The order of the SubItems.Add calls decides the column. The number passed is
                    ' only initial text and is replaced at once by .Text, so Add(n) fills column
                    ' n+1: ACName lands in CusName, Remarks (the cell number) in CellNo and Area
                    ' in Area.
                    .Items(R).SubItems.Add(1).Text = Trim(SAVCommonQ)
                    SAVCommonQ = ""
                    If Not Savings("Remarks") Is DBNull.Value Then SAVCommonQ = Savings("Remarks")
                    .Items(R).SubItems.Add(2).Text = Trim(SAVCommonQ)
                    SAVCommonQ = ""
                    If Not Savings("Area") Is DBNull.Value Then SAVCommonQ = Savings("Area")
                    .Items(R).SubItems.Add(3).Text = Trim(SAVCommonQ)

                    ' RecIss is read as text, with null turned into "". A null therefore counts as
                    ' a non-issue row and goes to the DAmount and DWeight columns.
                    If IIf(Savings("RecIss") & "" = "", "", Savings("RecIss")) = "I" Then
                        SAVCommonQ = ""
                        If Not Savings("Amount") Is DBNull.Value Then SAVCommonQ = Savings("Amount")
                        ' Non-zero amounts are written with two decimals and zero becomes blank.
                        ' Val of a blank is 0, so the totals are unaffected. The format must not
                        ' add a thousands separator, because Val stops at the first comma.
                        If Val(SAVCommonQ) > 0 Then
                            SAVCommonQ = Format(Val(SAVCommonQ), "0.00")
                        Else
                            If Val(SAVCommonQ) < 0 Then
                                SAVCommonQ = Format(Val(SAVCommonQ), "0.00")
                            Else
                                SAVCommonQ = ""
                            End If
                        End If
                        ' Issue amounts add to both the per-account issue total and the
                        ' report-wide one.
                        OpeningAmount = Val(OpeningAmount) + Val(SAVCommonQ)
                        BalCashAmount = Val(BalCashAmount) + Val(SAVCommonQ)
                        ' Issue rows fill CAmount and CWeight and leave DAmount and DWeight blank.
                        ' The other branch does the reverse, so every row has the same number of
                        ' cells.
                        .Items(R).SubItems.Add(4).Text = Trim(SAVCommonQ)
                        .Items(R).SubItems.Add(5).Text = ""
                        SAVCommonQ = ""
                        If Not Savings("Weight") Is DBNull.Value Then SAVCommonQ = Savings("Weight")
                        If Val(SAVCommonQ) > 0 Then
                            SAVCommonQ = Format(Val(SAVCommonQ), "0.000")
                        Else
                            If Val(SAVCommonQ) < 0 Then
                                SAVCommonQ = Format(Val(SAVCommonQ), "0.000")
                            Else
                                SAVCommonQ = ""
                            End If
                        End If
                        OpeningWeight = Val(OpeningWeight) + Val(SAVCommonQ)
                        BalCashWeight = Val(BalCashWeight) + Val(SAVCommonQ)
                        .Items(R).SubItems.Add(6).Text = Trim(SAVCommonQ)
                        .Items(R).SubItems.Add(7).Text = ""
                    Else
                        .Items(R).SubItems.Add(4).Text = ""
                        SAVCommonQ = ""
                        If Not Savings("Amount") Is DBNull.Value Then SAVCommonQ = Savings("Amount")
                        If Val(SAVCommonQ) > 0 Then
                            SAVCommonQ = Format(Val(SAVCommonQ), "0.00")
                        Else
                            If Val(SAVCommonQ) < 0 Then
                                SAVCommonQ = Format(Val(SAVCommonQ), "0.00")
                            Else
                                SAVCommonQ = ""
                            End If
                        End If
                        ' Non-issue amounts add to the per-account total and the report-wide total
                        ' on the other side.
                        CurBalAmount = Val(CurBalAmount) + Val(SAVCommonQ)
                        BalAmount = Val(BalAmount) + Val(SAVCommonQ)
                        .Items(R).SubItems.Add(5).Text = Trim(SAVCommonQ)
                        .Items(R).SubItems.Add(6).Text = ""
                        SAVCommonQ = ""
                        If Not Savings("Weight") Is DBNull.Value Then SAVCommonQ = Savings("Weight")
                        If Val(SAVCommonQ) > 0 Then
                            SAVCommonQ = Format(Val(SAVCommonQ), "0.000")
                        Else
                            If Val(SAVCommonQ) < 0 Then
                                SAVCommonQ = Format(Val(SAVCommonQ), "0.000")
                            Else
                                SAVCommonQ = ""
                            End If
                        End If
                        CurBalWeight = Val(CurBalWeight) + Val(SAVCommonQ)
                        BalWeight = Val(BalWeight) + Val(SAVCommonQ)
                        .Items(R).SubItems.Add(7).Text = Trim(SAVCommonQ)
                    End If
                    ' The row index moves on once per data row, keeping it equal to the index of
                    ' the next item added.
                    R = R + 1
                Loop
                ' After the last row the final account still needs its yellow Closing row, written
                ' into the area layout's four amount and weight columns.
                If Val(OpeningAmount) <> 0 Or Val(OpeningWeight) <> 0 Or Val(CurBalAmount) <> 0 Or Val(CurBalWeight) <> 0 Then
                    .Items.Add("")
                    .Items(.Items.Count - 1).BackColor = Color.Yellow
                    For I = 0 To 13
                        .Items(R).SubItems.Add(I).Text = " "
                    Next
                    .Items(R).SubItems(2).Text = "Closing"
                    If Val(OpeningAmount) <> 0 Then .Items(R).SubItems(5).Text = Format(Val(OpeningAmount), "0.00")
                    If Val(CurBalAmount) <> 0 Then .Items(R).SubItems(6).Text = Format(Val(CurBalAmount), "0.00")
                    If Val(OpeningWeight) <> 0 Then .Items(R).SubItems(7).Text = Format(Val(OpeningWeight), "0.000")
                    If Val(CurBalWeight) <> 0 Then .Items(R).SubItems(8).Text = Format(Val(CurBalWeight), "0.000")
                    OpeningAmount = 0 : CurBalAmount = 0 : OpeningWeight = 0 : CurBalWeight = 0 : R = R + 1
                End If

                ' The report-wide totals are not cleared per account. Any non-zero one produces a
                ' cyan Total Closing row as the last line.
                If Val(BalCashAmount) <> 0 Or Val(BalCashWeight) <> 0 Or Val(BalAmount) <> 0 Or Val(BalWeight) <> 0 Then
                    .Items.Add("")
                    .Items(.Items.Count - 1).BackColor = Color.Cyan
                    For I = 0 To 13
                        .Items(R).SubItems.Add(I).Text = " "
                    Next
                    .Items(R).SubItems(2).Text = "Total Closing"
                    If Val(BalCashAmount) <> 0 Then .Items(R).SubItems(5).Text = Format(Val(BalCashAmount), "0.00")
                    If Val(BalAmount) <> 0 Then .Items(R).SubItems(6).Text = Format(Val(BalAmount), "0.00")
                    If Val(BalCashWeight) <> 0 Then .Items(R).SubItems(7).Text = Format(Val(BalCashWeight), "0.000")
                    If Val(BalWeight) <> 0 Then .Items(R).SubItems(8).Text = Format(Val(BalWeight), "0.000")
                    BalCashAmount = 0 : BalAmount = 0 : BalCashWeight = 0 : BalWeight = 0 : R = R + 1
                End If

            End With
        Else
            With LstAll
                .Clear()
                ' Fifteen columns. CusNo is one pixel wide and holds each row's TCusCode, while
                ' the header and total rows leave it empty.
                .Columns.Add("CusNo", 1, HorizontalAlignment.Left)
                .Columns.Add("RecDate", 120, HorizontalAlignment.Left)
                .Columns.Add("AccName", 220, HorizontalAlignment.Left)
                .Columns.Add("Ins", 50, HorizontalAlignment.Right)
                .Columns.Add("CAmount", 100, HorizontalAlignment.Right)
                .Columns.Add("CWeight", 100, HorizontalAlignment.Right)
                .Columns.Add("DAmount", 100, HorizontalAlignment.Right)
                .Columns.Add("DWeight", 100, HorizontalAlignment.Right)
                .Columns.Add("Rate", 85, HorizontalAlignment.Right)
                .Columns.Add("Remarks", 100, HorizontalAlignment.Left)
                .Columns.Add("ChqNo", 150, HorizontalAlignment.Left)
                .Columns.Add("ChqDate", 100, HorizontalAlignment.Left)
                .Columns.Add("PName", 200, HorizontalAlignment.Left)
                .Columns.Add("Sav_No", 100, HorizontalAlignment.Left)
                .Columns.Add("RecNo", 75, HorizontalAlignment.Right)

                R = 0

                Do While Savings.Read
                    SAVCommonQ = ""
                    If Not Savings("SavNo") Is DBNull.Value Then SAVCommonQ = Savings("SavNo")
                    ' In ledger mode, a new account number (compared trimmed and upper-cased)
                    ' first closes the previous account with a yellow Closing row, if any of its
                    ' totals is non-zero. It then adds a pink header row with the account number
                    ' and member name. Summary mode skips this, since each account is one row.
                    If (UCase(Trim(SAVCommonQ)) <> UCase(Trim(OldSavNo))) And chkSavings.Checked = False Then
                        If Val(OpeningAmount) <> 0 Or Val(OpeningWeight) <> 0 Or Val(CurBalAmount) <> 0 Or Val(CurBalWeight) <> 0 Then
                            .Items.Add("")
                            .Items(.Items.Count - 1).BackColor = Color.Yellow
                            For I = 0 To 13
                                .Items(R).SubItems.Add(I).Text = " "
                            Next
                            .Items(R).SubItems(2).Text = "Closing"
                            If Val(OpeningAmount) <> 0 Then .Items(R).SubItems(4).Text = Format(Val(OpeningAmount), "0.00")
                            If Val(CurBalAmount) <> 0 Then .Items(R).SubItems(6).Text = Format(Val(CurBalAmount), "0.00")
                            If Val(OpeningWeight) <> 0 Then .Items(R).SubItems(5).Text = Format(Val(OpeningWeight), "0.000")
                            If Val(CurBalWeight) <> 0 Then .Items(R).SubItems(7).Text = Format(Val(CurBalWeight), "0.000")
                            OpeningAmount = 0 : CurBalAmount = 0 : OpeningWeight = 0 : CurBalWeight = 0 : R = R + 1
                        End If

                        SAVCommonQ = ""
                        If Not Savings("SavNo") Is DBNull.Value Then SAVCommonQ = Savings("SavNo")
                        OldSavNo = UCase(Trim(SAVCommonQ))
                        .Items.Add("")
                        ' Fourteen blank cells fill columns 1 to 14, so the assignments by index
                        ' that follow stay in range.
                        For I = 0 To 13
                            .Items(R).SubItems.Add(I).Text = " "
                        Next
                        .Items(R).SubItems(1).Text = UCase(Trim(SAVCommonQ))
                        SAVCommonQ = ""
                        If Not Savings("Name") Is DBNull.Value Then SAVCommonQ = Savings("Name")
                        .Items(R).SubItems(2).Text = UCase(Trim(SAVCommonQ))
                        .Items(R).SubItems(9).Text = "ZZZZZ"
                        .Items(.Items.Count - 1).BackColor = Color.Pink
                        R = R + 1
                        SAVCommonQ = ""
                        If Not Savings("TCusCode") Is DBNull.Value Then SAVCommonQ = Savings("TCusCode")
                        ' The data row after the header is added here, with the member code as its
                        ' text.
                        .Items.Add(Trim(SAVCommonQ))
                    Else
                        SAVCommonQ = ""
                        If Not Savings("TCusCode") Is DBNull.Value Then SAVCommonQ = Savings("TCusCode")
                        .Items.Add(Trim(SAVCommonQ))
                    End If
                    SAVCommonQ = ""
                    If Not Savings("sno") Is DBNull.Value Then SAVCommonQ = Savings("sno")
                    ' An opening row (sno 0) gets a blank date cell and an aqua colour.
                    If Val(SAVCommonQ) = 0 Then
                        .Items(R).SubItems.Add(0).Text = "" : .Items(.Items.Count - 1).BackColor = Color.Aqua
                    Else
                        ' In summary mode the RecDate column shows the account number instead of a
                        ' date.
                        If chkSavings.Checked = False Then
                            SAVCommonQ = ""
                            If Not Savings("RecDate") Is DBNull.Value Then SAVCommonQ = Format(Savings("RecDate"), "dd/MMM/yyyy")
                            .Items(R).SubItems.Add(0).Text = Trim(SAVCommonQ)
                        Else
                            SAVCommonQ = ""
                            If Not Savings("SavNo") Is DBNull.Value Then SAVCommonQ = Savings("SavNo")
                            .Items(R).SubItems.Add(0).Text = Trim(SAVCommonQ)
                        End If
                    End If
                    SAVCommonQ = ""
                    If Not Savings("ACName") Is DBNull.Value Then SAVCommonQ = Savings("ACName")
                    .Items(R).SubItems.Add(1).Text = Trim(SAVCommonQ)


                    SAVCommonQ = ""
                    ' The instalment count is shown as a whole number, and blank when it is zero.
                    If Not Savings("No_Ins") Is DBNull.Value Then SAVCommonQ = Savings("No_Ins")
                    If Val(SAVCommonQ) <> 0 Then
                        SAVCommonQ = Format(Val(SAVCommonQ), "0")
                    Else
                        SAVCommonQ = ""
                    End If
                    .Items(R).SubItems.Add(2).Text = Trim(SAVCommonQ)

                    ' As in the area layout, issue rows fill CAmount and CWeight, and other rows
                    ' fill DAmount and DWeight. Each branch adds four cells, so Rate and the later
                    ' columns stay aligned.
                    If IIf(Savings("RecIss") & "" = "", "", Savings("RecIss")) = "I" Then
                        SAVCommonQ = ""
                        If Not Savings("Amount") Is DBNull.Value Then SAVCommonQ = Savings("Amount")
                        If Val(SAVCommonQ) > 0 Then
                            SAVCommonQ = Format(Val(SAVCommonQ), "0.00")
                        Else
                            If Val(SAVCommonQ) < 0 Then
                                SAVCommonQ = Format(Val(SAVCommonQ), "0.00")
                            Else
                                SAVCommonQ = ""
                            End If
                        End If
                        ' Issue amounts feed the account's Opening total and the report's BalCash
                        ' total. Both show in the C columns of the Closing and Total Closing rows.
                        OpeningAmount = Val(OpeningAmount) + Val(SAVCommonQ)
                        BalCashAmount = Val(BalCashAmount) + Val(SAVCommonQ)
                        .Items(R).SubItems.Add(3).Text = Trim(SAVCommonQ)

                        SAVCommonQ = ""
                        If Not Savings("Weight") Is DBNull.Value Then SAVCommonQ = Savings("Weight")
                        If Val(SAVCommonQ) > 0 Then
                            SAVCommonQ = Format(Val(SAVCommonQ), "0.000")
                        Else
                            If Val(SAVCommonQ) < 0 Then
                                SAVCommonQ = Format(Val(SAVCommonQ), "0.000")
                            Else
                                SAVCommonQ = ""
                            End If
                        End If
                        OpeningWeight = Val(OpeningWeight) + Val(SAVCommonQ)
                        BalCashWeight = Val(BalCashWeight) + Val(SAVCommonQ)
                        .Items(R).SubItems.Add(4).Text = Trim(SAVCommonQ)
                        .Items(R).SubItems.Add(5).Text = ""
                        .Items(R).SubItems.Add(6).Text = ""
                    Else
                        .Items(R).SubItems.Add(3).Text = ""
                        .Items(R).SubItems.Add(4).Text = ""
                        SAVCommonQ = ""
                        If Not Savings("Amount") Is DBNull.Value Then SAVCommonQ = Savings("Amount")
                        If Val(SAVCommonQ) > 0 Then
                            SAVCommonQ = Format(Val(SAVCommonQ), "0.00")
                        Else
                            If Val(SAVCommonQ) < 0 Then
                                SAVCommonQ = Format(Val(SAVCommonQ), "0.00")
                            Else
                                SAVCommonQ = ""
                            End If
                        End If
                        ' Non-issue amounts feed CurBal and Bal, which appear in the D columns of
                        ' the closing rows.
                        CurBalAmount = Val(CurBalAmount) + Val(SAVCommonQ)
                        BalAmount = Val(BalAmount) + Val(SAVCommonQ)
                        .Items(R).SubItems.Add(5).Text = Trim(SAVCommonQ)
                        SAVCommonQ = ""
                        If Not Savings("Weight") Is DBNull.Value Then SAVCommonQ = Savings("Weight")
                        If Val(SAVCommonQ) > 0 Then
                            SAVCommonQ = Format(Val(SAVCommonQ), "0.000")
                        Else
                            If Val(SAVCommonQ) < 0 Then
                                SAVCommonQ = Format(Val(SAVCommonQ), "0.000")
                            Else
                                SAVCommonQ = ""
                            End If
                        End If
                        CurBalWeight = Val(CurBalWeight) + Val(SAVCommonQ)
                        BalWeight = Val(BalWeight) + Val(SAVCommonQ)
                        .Items(R).SubItems.Add(6).Text = Trim(SAVCommonQ)
                    End If
                    SAVCommonQ = ""
                    ' Rate is shown with two decimals, and blank when it is zero.
                    If Not Savings("Rate") Is DBNull.Value Then SAVCommonQ = Savings("Rate")
                    If Val(SAVCommonQ) <> 0 Then
                        SAVCommonQ = Format(Val(SAVCommonQ), "0.00")
                    Else
                        SAVCommonQ = ""
                    End If
                    .Items(R).SubItems.Add(7).Text = Trim(SAVCommonQ)

                    SAVCommonQ = ""
                    If Not Savings("Remarks") Is DBNull.Value Then SAVCommonQ = Savings("Remarks")
                    ' In summary mode the Remarks column shows the joining date and PName shows
                    ' the cell number carried in Remarks. In ledger mode they show Remarks and the
                    ' member name.
                    If chkSavings.Checked = False Then
                        .Items(R).SubItems.Add(8).Text = Trim(SAVCommonQ)
                    Else
                        SAVCommonQ = ""
                        If Not Savings("RecDate") Is DBNull.Value Then SAVCommonQ = Format(Savings("RecDate"), "dd/MMM/yyyy")
                        .Items(R).SubItems.Add(8).Text = Trim(SAVCommonQ)
                    End If
                    SAVCommonQ = ""
                    If Not Savings("ChqNo") Is DBNull.Value Then SAVCommonQ = Savings("ChqNo")
                    .Items(R).SubItems.Add(9).Text = Trim(SAVCommonQ)
                    SAVCommonQ = ""
                    If Not Savings("ChqDate") Is DBNull.Value Then SAVCommonQ = Format(Savings("ChqDate"), "dd/MMM/yyyy")
                    .Items(R).SubItems.Add(10).Text = Trim(SAVCommonQ)
                    SAVCommonQ = ""
                    If chkSavings.Checked = False Then
                        If Not Savings("Name") Is DBNull.Value Then SAVCommonQ = Savings("Name")
                        .Items(R).SubItems.Add(11).Text = Trim(SAVCommonQ)
                    Else
                        If Not Savings("Remarks") Is DBNull.Value Then SAVCommonQ = Savings("Remarks")
                        .Items(R).SubItems.Add(11).Text = Trim(SAVCommonQ)
                    End If
                    SAVCommonQ = ""
                    If Not Savings("SavNo") Is DBNull.Value Then SAVCommonQ = Savings("SavNo")
                    .Items(R).SubItems.Add(12).Text = Trim(SAVCommonQ)

                    SAVCommonQ = ""
                    ' The last cell, RecNo, carries RecIssNo, which the summary query sets to 0.
                    If Not Savings("RecIssNo") Is DBNull.Value Then SAVCommonQ = Savings("RecIssNo")
                    .Items(R).SubItems.Add(13).Text = Trim(SAVCommonQ)

                    R = R + 1
                Loop
                ' Closes the last account of the ledger, since no following account number comes
                ' to trigger its Closing row.
                If Val(OpeningAmount) <> 0 Or Val(OpeningWeight) <> 0 Or Val(CurBalAmount) <> 0 Or Val(CurBalWeight) <> 0 Then
                    .Items.Add("")
                    .Items(.Items.Count - 1).BackColor = Color.Yellow
                    For I = 0 To 13
                        .Items(R).SubItems.Add(I).Text = " "
                    Next
                    .Items(R).SubItems(2).Text = "Closing"
                    If Val(OpeningAmount) <> 0 Then .Items(R).SubItems(4).Text = Format(Val(OpeningAmount), "0.00")
                    If Val(CurBalAmount) <> 0 Then .Items(R).SubItems(6).Text = Format(Val(CurBalAmount), "0.00")
                    If Val(OpeningWeight) <> 0 Then .Items(R).SubItems(5).Text = Format(Val(OpeningWeight), "0.000")
                    If Val(CurBalWeight) <> 0 Then .Items(R).SubItems(7).Text = Format(Val(CurBalWeight), "0.000")
                    OpeningAmount = 0 : CurBalAmount = 0 : OpeningWeight = 0 : CurBalWeight = 0 : R = R + 1
                End If

                ' The Total Closing row uses the same column positions as the per-account Closing
                ' rows.
                If Val(BalCashAmount) <> 0 Or Val(BalCashWeight) <> 0 Or Val(BalAmount) <> 0 Or Val(BalWeight) <> 0 Then
                    .Items.Add("")
                    .Items(.Items.Count - 1).BackColor = Color.Cyan
                    For I = 0 To 13
                        .Items(R).SubItems.Add(I).Text = " "
                    Next
                    .Items(R).SubItems(2).Text = "Total Closing"
                    If Val(BalCashAmount) <> 0 Then .Items(R).SubItems(4).Text = Format(Val(BalCashAmount), "0.00")
                    If Val(BalAmount) <> 0 Then .Items(R).SubItems(6).Text = Format(Val(BalAmount), "0.00")
                    If Val(BalCashWeight) <> 0 Then .Items(R).SubItems(5).Text = Format(Val(BalCashWeight), "0.000")
                    If Val(BalWeight) <> 0 Then .Items(R).SubItems(7).Text = Format(Val(BalWeight), "0.000")
                    BalCashAmount = 0 : BalAmount = 0 : BalCashWeight = 0 : BalWeight = 0 : R = R + 1
                End If
            End With
        End If
' Reached by falling through after either list pass or by the jump from the summary branch. The
' block below runs only for the comparison.
ChkPreYearAbstruct:
        If ChkPreYearAbstructCompare.Checked = True Then
            TCusCode = ""
            With CboBranch
                For LoopIdx = 0 To .Items.Count - 1
                    If .Items(LoopIdx).Checked Then
                        If Trim(Mid(Trim(.Items(LoopIdx).Text), 1, 10)) <> "ALL" Then
                            TCusCode = TCusCode & Val(Trim(Mid(.Items(LoopIdx).Text, InStr(Trim(.Items(LoopIdx).Text), "`") + 1))) & ","
                        End If
                    End If
                Next
            End With


            ' The branch list is turned into " and M.branch in(...)", and applied to both halves
            ' of the first view. When nothing usable is checked it is empty.
            If Trim(TCusCode) = "" Then
            Else
                If Trim(TCusCode) = "0" Then
                    TCusCode = ""
                Else
                    If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                        TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                        TCusCode = " and M.branch in(" & TCusCode & ")"
                    Else
                        TCusCode = ""
                    End If
                End If
            End If
            ' SKSavComp lists the account numbers open at the to-date, with non-zero postings, in
            ' either SKSavTranNR or SKSavTranNRP. It uses the same open-account rule as the
            ' summary pass. Plain union removes duplicates, so an account found on both sides
            ' appears once.
            Conset.SKCLEAR("SKSavComp" & Trim(Conset.Node_ID), Conset.TranCon)
            SAVCommonQ = " create view SKSavComp" & Trim(Conset.Node_ID) & " as"
            SAVCommonQ = SAVCommonQ & " select M.SavNo,cast((case when CHARINDEX('/',M.savno)>0 then substring(M.savno,1,CHARINDEX('/',M.savno)-1) else M.savno end) as decimal(15,2)) SavNo1"
            SAVCommonQ = SAVCommonQ & " from SKSavTranNR" & Trim(Conset.Node_ID) & " T "
            SAVCommonQ = SAVCommonQ & " inner join SavMaster M on M.Savno=T.savno "
            SAVCommonQ = SAVCommonQ & " where (isnull(m.closeddate,'')='' or isnull(m.closeddate,'')>'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  "
            SAVCommonQ = SAVCommonQ & " and ISNULL(m.de,'')<>'Y' " & TCusCode
            SAVCommonQ = SAVCommonQ & " and isnull(T.Amount,0) <>0 group by Name,M.SavNo,"
            SAVCommonQ = SAVCommonQ & " cast((case when CHARINDEX('/',M.savno)>0 then substring(M.savno,1,CHARINDEX('/',M.savno)-1) else M.savno end) as decimal(15,2)) ,T.TCusCode,T.SchemeCode,t.branch,m.jdate"
            SAVCommonQ = SAVCommonQ & " union "
            SAVCommonQ = SAVCommonQ & " select M.SavNo,cast((case when CHARINDEX('/',M.savno)>0 then substring(M.savno,1,CHARINDEX('/',M.savno)-1) else M.savno end) as decimal(15,2)) SavNo1"
            SAVCommonQ = SAVCommonQ & " from SKSavTranNRP" & Trim(Conset.Node_ID) & " T "
            ' The second half joins the second database's SavMaster, so an account's open status
            ' is judged from the master on its own side.
            SAVCommonQ = SAVCommonQ & " inner join " & PurchTcusCdeQ & ".dbo.SavMaster M on M.Savno=T.savno "
            SAVCommonQ = SAVCommonQ & " where (isnull(m.closeddate,'')='' or isnull(m.closeddate,'')>'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'  "
            SAVCommonQ = SAVCommonQ & " and ISNULL(m.de,'')<>'Y' " & TCusCode
            SAVCommonQ = SAVCommonQ & " and isnull(T.Amount,0) <>0 group by Name,M.SavNo,"
            SAVCommonQ = SAVCommonQ & " cast((case when CHARINDEX('/',M.savno)>0 then substring(M.savno,1,CHARINDEX('/',M.savno)-1) else M.savno end) as decimal(15,2)) ,T.TCusCode,T.SchemeCode,t.branch,m.jdate"
            ' If SKCREATE reports False, the user is told and the handler stops before the
            ' dependent view is built.
            If Conset.SKCREATE(SAVCommonQ, Conset.TranCon) = False Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "J.Smith") : Exit Sub

            Conset.SKCLEAR("SKSavComp1" & Trim(Conset.Node_ID), Conset.TranCon)
            ' SKSavComp1 adds four correlated sums per account, up to the to-date: net amount and
            ' weight from SKSavTranNR as CAmount and CWeight, and from SKSavTranNRP as PAmount and
            ' PWeight. An account with no rows on one side gets null there.
            SAVCommonQ = " create view SKSavComp1" & Trim(Conset.Node_ID) & " as"
            SAVCommonQ = SAVCommonQ & " select D.SavNo,D.SavNo1,"
            SAVCommonQ = SAVCommonQ & " (select sum(case when RecIss='I' then amount else -amount end) from SKSavTranNR" & Trim(Conset.Node_ID) & " where SavNo=D.Savno  and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ) CAmount,"
            SAVCommonQ = SAVCommonQ & " (select sum(case when RecIss='I' then amount else -amount end) from SKSavTranNRP" & Trim(Conset.Node_ID) & " where SavNo=D.Savno  and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ) PAmount,"
            SAVCommonQ = SAVCommonQ & " (select sum(case when RecIss='I' then Weight else -Weight end) from SKSavTranNR" & Trim(Conset.Node_ID) & " where SavNo=D.Savno  and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ) CWeight,"
            SAVCommonQ = SAVCommonQ & " (select sum(case when RecIss='I' then Weight else -Weight end) from SKSavTranNRP" & Trim(Conset.Node_ID) & " where SavNo=D.Savno  and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' ) PWeight"
            SAVCommonQ = SAVCommonQ & " from SKSavComp" & Trim(Conset.Node_ID) & " D "
            ' This view selects from SKSavComp, so it must be created after that view.
            If Conset.SKCREATE(SAVCommonQ, Conset.TranCon) = False Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "J.Smith") : Exit Sub

            ' Lists only accounts whose amount or weight differs, with nulls read as 0. CAmount
            ' 5000 against PAmount 5000, with equal weights, is dropped. 5000 against null is kept
            ' as a difference of 5000.
            SAVCommonQ = "select * from SKSavComp1" & Trim(Conset.Node_ID) & " D where (isnull((isnull(CAmount,0)-isnull(Pamount,0)),0)<>0 or isnull((isnull(CWeight,0)-isnull(PWeight,0)),0)<>0) order by D.SavNo1,D.SavNo"
            With LstAll
                Savings = Conset.SKDATA(SAVCommonQ, Conset.TranCon)
                ' The four totals are reused as the sums of CAmount, PAmount, CWeight and PWeight.
                OpeningAmount = 0 : CurBalAmount = 0 : OpeningWeight = 0 : CurBalWeight = 0
                .Clear()
                .Columns.Add("CusNo", 1, HorizontalAlignment.Left)
                .Columns.Add("SavNo", 120, HorizontalAlignment.Left)
                .Columns.Add("CurYearAmt", 150, HorizontalAlignment.Right)
                .Columns.Add("PreYearAmt", 150, HorizontalAlignment.Right)
                .Columns.Add("CurYearWt", 150, HorizontalAlignment.Right)
                .Columns.Add("PreYearWt", 150, HorizontalAlignment.Right)
                R = 0

                Do While Savings.Read
                    SAVCommonQ = ""
                    If Not Savings("SavNo") Is DBNull.Value Then SAVCommonQ = Savings("SavNo")
                    ' The narrow first column gets the serial number R+1, and the figures follow
                    ' in the next five columns.
                    .Items.Add(R + 1)

                    .Items(R).SubItems.Add(UCase(Trim(SAVCommonQ)))
                    ' Figures are shown as the database returns them, without formatting. A null
                    ' shows blank, and Val reads it as 0 for the totals.
                    .Items(R).SubItems.Add(Trim(Savings("CAmount") & ""))
                    .Items(R).SubItems.Add(Trim(Savings("PAmount") & ""))

                    .Items(R).SubItems.Add(Trim(Savings("CWeight") & ""))
                    .Items(R).SubItems.Add(Trim(Savings("PWeight") & ""))

                    OpeningAmount = OpeningAmount + Val(Savings("CAmount") & "")
                    CurBalAmount = CurBalAmount + Val(Savings("PAmount") & "")
                    OpeningWeight = OpeningWeight + Val(Savings("CWeight") & "")
                    CurBalWeight = CurBalWeight + Val(Savings("PWeight") & "")

                    R = R + 1
                Loop
                ' The pink TOTAL row appears only when some total is non-zero, and any zero total
                ' in it is left blank.
                If OpeningAmount <> 0 Or OpeningWeight <> 0 Or CurBalAmount <> 0 Or CurBalWeight <> 0 Then
                    .Items.Add(" ")
                    .Items(R).SubItems.Add("TOTAL")
                    .Items(R).SubItems.Add(IIf(Val(OpeningAmount) = 0, "", Format(OpeningAmount, "0.00")))
                    .Items(R).SubItems.Add(IIf(Val(CurBalAmount) = 0, "", Format(CurBalAmount, "0.00")))
                    .Items(R).SubItems.Add(IIf(Val(OpeningWeight) = 0, "", Format(OpeningWeight, "0.000")))
                    .Items(R).SubItems.Add(IIf(Val(CurBalWeight) = 0, "", Format(CurBalWeight, "0.000")))
                    .Items(.Items.Count - 1).BackColor = Color.Pink
                End If
            End With
        End If
        ' Shows the frame and focuses LstAll for both list passes and the comparison, since the
        ' master listing has already left.
        With FrameReport : .Visible = True : .Top = 163 : .Left = 3 : .Width = 849 : .Height = 508 : LstAll.Height = 505 : LstAll.Focus() : End With
        Exit Sub
    End Sub

End Class
