' Builds a savings-scheme summary in the MsfReport grid, counting accounts per branch and then
' adding shop and agent booking figures. It reads three customer codes from parameter settings and
' turns the checked scheme, branch and receipt-type list items into SQL IN filters. It then copies
' the matching transactions from SavTran and SavTranL into a report table named with Node_ID. A
' second table of that kind tags each savings master record as opening, shop booking, agent
' booking, closing or running for the chosen date range. When ChkAbstruct is checked, the grid is
' rebuilt with one row per branch from those tags, and the transaction table then fills shop and
' agent booking columns, matched on a hidden branch-code column, followed by a totals row and an
' optional per-agent list.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class frmSavingsAbstruct
    Inherits System.Windows.Forms.Form

    Private Sub OutStandingNew()
        Dim ssql As String = ""
        Dim Mrs As SqlDataReader = Nothing
        Dim tSqlRecd, ADate As String
        Dim sFnYr, CCUS As Double
        Dim I, J, K As Integer
        Dim SchSno As Integer
        Dim RR As Integer
        Dim BrCodes As String = ""

        Dim OP, SH, AG, CL, RN, TOT, SHOP, SHOPW, AGENT, AGENTW As Double
        Dim mSTOTOP, mBTOT, mRTOT As Double
        Dim gbTotOP, gbTotSH, gbTotAG, gbTotCLS, gbtotShpTot, gbtotShpTotw, gbtotAgTot, gbtotAgTotW As Double
        Dim tbTotOP, tbTotShpTot, tbTotShpTotW, tbtotAgTot, tbtotAgTotW As Double
        Dim c3F1, c4F1, c4F2 As Double
        Dim gtot21, gtot22, gtot23 As Double

        Dim B, GREEN, PINK, GRAY As CellStyle
        Dim YELLOW As CellStyle = Nothing
        GREEN = Nothing
        B = Nothing
        YELLOW = Nothing

        ' Five colour styles are added to the grid by name on each run; yellow marks the
        ' date-range and header rows, green the branch-name cell of rows whose Sno is 0, and cyan
        ' the totals row.
        YELLOW = MsfReport.Styles.Add("Yellow")
        YELLOW.BackColor = Color.FromArgb(255, 255, 192)

        GREEN = Nothing
        GREEN = MsfReport.Styles.Add("Green")
        GREEN.BackColor = Color.FromArgb(192, 255, 192)

        B = Nothing
        B = MsfReport.Styles.Add("cyan")
        B.BackColor = Color.FromArgb(192, 255, 255)

        GRAY = Nothing
        GRAY = MsfReport.Styles.Add("LightGray")
        GRAY.BackColor = Color.LightGray

        PINK = Nothing
        PINK = MsfReport.Styles.Add("Pink")
        PINK.BackColor = Color.MistyRose

        ssql = ""
        ' Each of the three codes must read as a nonzero number, otherwise a message is shown and
        ' the report stops before any table is touched. The bonus code (sFnYr), difference code
        ' (CCUS) and savings code (savCode) later decide which transactions are copied, through
        ' their cuscode.
        ssql = SKPARAMCONTROL("SAVINGSBONUSCODE", "ParamLong")
        If Val(ssql) = 0 Then MsgBox("Please Set SAVINGSBONUSCODE in ParamControl") : Exit Sub
        sFnYr = Val(ssql)

        ssql = ""
        ssql = SKPARAMCONTROL("SAVINGSDIFFCODE", "ParamLong")
        If Val(ssql) = 0 Then MsgBox("Please Set SAVINGSDIFFCODE in ParamControl") : Exit Sub
        CCUS = Val(ssql)

        ssql = ""
        tSqlRecd = ""

        ssql = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
        If Val(ssql) = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Sub
        savCode = Val(ssql)

        ' TCusCode serves as a scratch list three times, for scheme codes, then branch codes, then
        ' receipt types, and is emptied before each use.
        TCusCode = ""

        With CboScheme
            ' Every checked item except one whose first ten characters trim to ALL adds the number
            ' after its backtick, so an item ending in `12 adds "12,". Text with no backtick is
            ' read whole, and Val of a non-numeric text gives 0.
            For K = 0 To .Items.Count - 1
                If .Items(K).Checked = True Then
                    If Trim(Mid(Trim(.Items(K).Text), 1, 10)) <> "ALL" Then
                        TCusCode = TCusCode & Val(Trim(Mid(.Items(K).Text, InStr(Trim(.Items(K).Text), "`") + 1))) & ","
                    End If
                End If
            Next
        End With

        ' This call comes before the SELECT INTO below, because SQL Server refuses SELECT INTO
        ' when the target table already exists.
        Call SKCLEAR("SKSavTranAB" & Node_ID, RepTranCon)

        ' WHERE 1=2 copies only the column layout of SavTran, plus the looked-up customer Name,
        ' into an empty table whose name ends in Node_ID. Rows are inserted later, once all
        ' filters are known.
        ssql = "select RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,TCusCode,SavNo,Flag,No_Ins,ChqNo,Remarks,AgentCode into  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " from savtran S where 1=2 "
        Call SKCREATE(ssql, TranCon)

        ssql = ""

        ' MTCusCode collects the filter for every SavMaster query. It starts with its own WHERE,
        ' so each later part appends an "and ..." clause and each query is just "from savmaster"
        ' followed by it.
        Dim MTCusCode As String = " where isnull(de,'') <>'Y' "
        ' When no scheme is checked, or only items that parse to 0, no scheme filter is added.
        ' Transactions are taken up to the to-date with no lower bound, because the opening
        ' figures need the earlier ones. Deleted rows, rows flagged AdjtFlag 'T' and rows with an
        ' amount of zero or less are left out.
        If Trim(TCusCode) = "" Then

            ssql = "select S.RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,isnull(S.AgentCode,0) AgentCode from savtran S where isnull(de,'')<>'Y' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(S.AdjtFlag,'')<>'T' and isnull(S.Amount,0)>0 "
            tSqlRecd = "select S.RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,isnull(S.AgentCode,0) AgentCode from savtranl S where isnull(de,'')<>'Y'  and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(S.AdjtFlag,'')<>'T' and isnull(S.Amount,0)>0 "
        ElseIf Trim(TCusCode) = "0," Then
            ssql = "select S.RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,isnull(S.AgentCode,0) AgentCode from SavTran S where isnull(de,'')<>'Y' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(S.AdjtFlag,'')<>'T' and isnull(S.Amount,0)>0 "
            tSqlRecd = "select S.RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,isnull(S.AgentCode,0) AgentCode from SavTranl S where isnull(de,'')<>'Y' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(S.AdjtFlag,'')<>'T' and isnull(S.Amount,0)>0 "
        Else
            ' The loop always leaves a trailing comma, which is cut here, so "12,15," becomes
            ' "12,15". That list then filters both transaction queries and the SavMaster filter
            ' alike.
            If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                ssql = "select S.RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,isnull(S.AgentCode,0) AgentCode from SavTran S where isnull(de,'')<>'Y' and schemecode in(" & Trim(TCusCode) & ") and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(S.AdjtFlag,'')<>'T' and isnull(S.Amount,0)>0 "
                tSqlRecd = "select S.RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,isnull(S.AgentCode,0) AgentCode from SavTranl S where isnull(de,'')<>'Y' and schemecode in(" & Trim(TCusCode) & ") and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(S.AdjtFlag,'')<>'T' and isnull(S.Amount,0)>0 "
                MTCusCode = MTCusCode & "  and schemecode in(" & Trim(TCusCode) & ") "

            Else
                ssql = "select S.RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,isnull(S.AgentCode,0) AgentCode from SavTran S where isnull(de,'')<>'Y' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(S.AdjtFlag,'')<>'T' and isnull(S.Amount,0)>0 "
                tSqlRecd = "select S.RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,isnull(S.AgentCode,0) AgentCode from SavTranl S where isnull(de,'')<>'Y' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(S.AdjtFlag,'')<>'T' and isnull(S.Amount,0)>0 "
            End If
        End If

        TCusCode = ""
        With CboBranch
            ' Item 0 is never listed itself; while it is checked, every other item is included, so
            ' all branches go into an explicit list instead of dropping the filter.
            For K = 1 To .Items.Count - 1
                If .Items(K).Checked = True Or .Items(0).Checked Then
                    If Trim(Mid(Trim(.Items(K).Text), 1, 10)) <> "ALL" Then
                        TCusCode = TCusCode & Val(Trim(Mid(.Items(K).Text, InStr(Trim(.Items(K).Text), "`") + 1))) & ","
                    End If
                End If
            Next
        End With

        ' An empty list or a lone "0," adds no branch filter and leaves BrCodes empty, so the
        ' agent list at the end is not branch-limited either.
        If Trim(TCusCode) = "" Then
        ElseIf Trim(TCusCode) = "0," Then
        Else
            If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                BrCodes = Trim(TCusCode)
                ' When checked, the branch filter applies to the account master, so it limits both
                ' the account counts and, through the savno subquery, the transactions. Otherwise
                ' only the transactions' own branch is filtered, and the account counts in
                ' SKSavMastAB cover all branches.
                If ChkBranchSavingsOnly.Checked = True Then
                    MTCusCode = MTCusCode & " and branch in(" & Trim(TCusCode) & ") "
                Else
                    ssql = ssql & " and branch in(" & TCusCode & ")"
                    tSqlRecd = tSqlRecd & " and branch in(" & TCusCode & ")"
                End If
            Else
            End If
        End If

        TCusCode = ""

        With LstRecdType
            For K = 0 To .Items.Count - 1
                If .Items(K).Checked = True Then
                    If Trim(Mid(Trim(.Items(K).Text), 1, 10)) <> "ALL" Then
                        ' Receipt types are compared as text, so each is quoted with any embedded
                        ' single quote doubled, for example a type O'K becomes 'O''K'.
                        TCusCode = TCusCode & "'" & Replace(Trim(Mid(.Items(K).Text, InStr(Trim(.Items(K).Text), "`") + 1)), "'", "''") & "',"
                    End If
                End If
            Next
        End With

        If Trim(TCusCode) = "" Then
        ElseIf Trim(TCusCode) = "0," Then
        Else
            If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                ' The receipt-type filter goes only into the SavMaster filter, so it reaches the
                ' transactions solely through the savno subquery below.
                MTCusCode = MTCusCode & "  and isnull(RecdTypes,'') in(" & Trim(TCusCode) & ") "
            End If
        End If

        ' Only transactions whose cuscode is one of the three parameter codes are kept, and only
        ' for accounts that pass the SavMaster filter; a missing cuscode counts as 0 and so is
        ' dropped.
        ssql = ssql & " and isnull(cuscode,0) in(" & savCode & "," & sFnYr & "," & CCUS & ") and savno in(select distinct savno from savmaster " & MTCusCode & " ) "
        tSqlRecd = tSqlRecd & " and isnull(cuscode,0) in(" & savCode & "," & sFnYr & "," & CCUS & ") and savno in(select distinct savno from savmaster " & MTCusCode & " ) "

        ' Rows from SavTran and SavTranL land in the same table, so every later query sees both
        ' sources together.
        Call SKCREATE("Insert into  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " " & ssql, TranCon)
        Call SKCREATE("Insert into  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " " & tSqlRecd, TranCon)

        ' Each UNION ALL part tags a SavMaster row with one category, and one account can appear
        ' in several. For example, an account joined before the from-date and closed inside the
        ' range yields both an OPENING and a CLOSING row, but no RUNNING row.
        ssql = "select 'OPENING' DETAILS,SavNo,Jdate,Amount,SchemeCode,Cuscode,WeightCash,Branch,Metal into  " & RepTranDB & ".Dbo.SKSavMastAB" & Node_ID & " from savmaster " & MTCusCode & " and Jdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and (isnull(closeddate,'')='' or closeddate>='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "')"
        ' Bookings are split by agent: accounts with no agent code (or 0) are shop bookings and
        ' all others are agent bookings.
        ssql = ssql & " union all select 'SH_BOOKING' DETAILS,SavNo,Jdate,Amount,SchemeCode,Cuscode,WeightCash,Branch,Metal from savmaster " & MTCusCode & " and Jdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(agentcode,0)= 0 "        '' CHECKED
        ssql = ssql & " union all select 'AG_BOOKING' DETAILS,SavNo,Jdate,Amount,SchemeCode,Cuscode,WeightCash,Branch,Metal from savmaster " & MTCusCode & " and Jdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(agentcode,0)<>0 "        '' CHECKED
        ssql = ssql & " union all select 'CLOSING' DETAILS,SavNo,Jdate,Amount,SchemeCode,Cuscode,WeightCash,Branch,Metal from savmaster " & MTCusCode & " and closeddate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
        ssql = ssql & " union all select 'RUNNING' DETAILS,SavNo,Jdate,Amount,SchemeCode,Cuscode,WeightCash,Branch,Metal from savmaster  " & MTCusCode & " and Jdate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and (isnull(closeddate,'')='' or closeddate>'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')"

        ' The master summary table is cleared before the SELECT INTO that recreates it.
        Call SKCLEAR("SKSavMastAB" & Node_ID, RepTranCon)
        Call SKCREATE(ssql, TranCon)

        I = 0
        TOT = 0
        SchSno = 9999999

        ' Only this block clears and lays out the grid; the steps after it fill and total the rows
        ' created here, locating them by the branch code in column 18.
        If ChkAbstruct.Checked = True Then
            ' Each sum adds 1 per matching tag and gives NULL when a branch has none; the reader
            ' then returns an empty string, which Val turns into 0. Branches are ordered by
            ' BranchOrder from the Branch table, then by code.
            ssql = "select 3 Sno," & _
                "sum(case when isnull(Details,'')='OPENING' then 1 end) Opening," & _
                "sum(case when isnull(Details,'')='SH_BOOKING' then 1 end) Sh_Book," & _
                "sum(case when isnull(Details,'')='AG_BOOKING' then 1 end) Ag_Book," & _
                "sum(case when isnull(Details,'')='CLOSING' then 1 end) Closing," & _
                "sum(case when isnull(Details,'')='RUNNING' then 1 end) Running,Branch,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=M.Branch) BranchName,(Select top 1 BranchOrder from " & MAINDB & ".Dbo.Branch where BranchCode=M.Branch) BranchOrder from  " & RepTranDB & ".Dbo.SKSavMastAB" & Node_ID & " M group by Branch ORDER BY BranchOrder,Branch "
            Mrs = SKDATA(ssql, TranCon)

            OP = 0
            SH = 0
            CL = 0
            RN = 0
            AG = 0
            TOT = 0
            SHOP = 0
            SHOPW = 0
            AGENT = 0
            AGENTW = 0
            mSTOTOP = 0
            mBTOT = 0
            mRTOT = 0
            gbTotOP = 0
            gbTotSH = 0
            gbTotCLS = 0
            tbTotOP = 0
            gbTotAG = 0
            gbtotShpTot = 0
            gbtotShpTotw = 0
            gbtotAgTot = 0
            gbtotAgTotW = 0
            tbTotShpTot = 0
            tbTotShpTotW = 0
            tbtotAgTot = 0
            tbtotAgTotW = 0
            ADate = ""

            With MsfReport
                .Clear()
                ' The grid ends up with 19 columns. Columns 0 to 9 stay hidden and hold the raw
                ' counts, 10 to 17 are shown, and 18 holds the hidden branch key.
                .Cols.Count = 8
                If .Cols.Count < 8 Then .Cols.Count = 8

                .Cols.Count = 19

                ' Only the header row is kept after Clear, so data rows start at row 1.
                .Rows.Count = 1
                .Rows.Fixed = 1

                .Row = .Rows.Count - 1

                .Item(.Row, 0) = "SCHEME"
                .Cols(0).TextAlign = TextAlignEnum.LeftCenter
                .Item(.Row, 1) = "OPENING"
                .Item(.Row, 2) = "SH_BOOK"
                .Item(.Row, 3) = "AG_BOOK"
                .Item(.Row, 4) = "CLOSED"
                .Item(.Row, 5) = "RUNNING"

                ' The raw OPENING to RUNNING counts stay in hidden columns 1 to 5, where the
                ' visible columns below read them.
                .Cols(0).Visible = False                        '' DETAILS
                .Cols(1).Visible = False
                .Cols(2).Visible = False
                .Cols(3).Visible = False
                .Cols(4).Visible = False
                .Cols(5).Visible = False
                .Cols(6).Visible = False
                .Cols(7).Visible = False
                .Cols(8).Visible = False
                .Cols(9).Visible = False

                ' R serves both as the branch serial number and as a first-record flag for the
                ' date-range row.
                R = 0
                ADate = ""

                .Item(.Row, 10) = "SNO"
                .Cols(10).Width = 50
                .Item(.Row, 11) = "BRANCH"
                .Cols(11).Width = 200
                .Item(.Row, 12) = "NEW"
                .Cols(12).Width = 75
                .Item(.Row, 13) = "CLOSING"
                .Cols(13).Width = 75
                .Item(.Row, 14) = "SHOP_NOS"
                .Cols(14).Width = 75
                .Item(.Row, 15) = "SHOP_AMOUNT"
                .Cols(15).Width = 150
                .Item(.Row, 16) = "AGENT_NOS"
                .Cols(16).Width = 75
                .Item(.Row, 17) = "AGENT_AMOUNT"
                .Cols(17).Width = 150
                .Item(.Row, 18) = "BRANCHCODE"
                .Cols(18).Visible = False

                While Mrs.Read
                    ' Before the first branch row, a yellow row showing the date range is inserted
                    ' at row 1. Branch rows therefore start at row 2, which the loops further down
                    ' rely on.
                    If R = 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 11) = Format(DtpFrDate.Value, "dd/MM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MM/yyyy")
                        For I = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, I, YELLOW)
                        Next
                    End If
                    ssql = ""
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = Trim(Mrs("BranchName") & "")

                    'OP
                    ssql = Trim(Mrs("Opening") & "")
                    .Item(.Row, 1) = Trim(ssql)
                    ' The query always returns Sno 3, so these running totals are added for every
                    ' branch row.
                    If Val(Mrs("Sno") & "") = 2 Or Val(Mrs("Sno") & "") = 3 Then OP = OP + Val(ssql) : gbTotOP = gbTotOP + Val(ssql)

                    ssql = Trim(Mrs("Sh_Book") & "")
                    .Item(.Row, 2) = Trim(ssql)
                    If Val(Mrs("Sno") & "") = 2 Or Val(Mrs("Sno") & "") = 3 Then SH = SH + Val(ssql) : gbTotSH = gbTotSH + Val(ssql)

                    ssql = Trim(Mrs("Ag_Book") & "")
                    .Item(.Row, 3) = Trim(ssql)
                    If Val(Mrs("Sno") & "") = 2 Or Val(Mrs("Sno") & "") = 3 Then AG = AG + Val(ssql) : gbTotAG = gbTotAG + Val(ssql)

                    ssql = Trim(Mrs("Closing") & "")
                    .Item(.Row, 4) = Trim(ssql)
                    If Val(Mrs("Sno") & "") = 2 Or Val(Mrs("Sno") & "") = 3 Then CL = CL + Val(ssql) : gbTotCLS = gbTotCLS + Val(ssql)

                    ssql = Trim(Mrs("Running") & "")
                    .Item(.Row, 5) = Trim(ssql)
                    If Val(Mrs("Sno") & "") = 2 Or Val(Mrs("Sno") & "") = 3 Then RN = RN + Val(ssql) : tbTotOP = tbTotOP + Val(ssql)


                    ' The Sno value from the query picks the style: 0 colours only the name cell
                    ' green, 2 colours the whole row yellow.
                    If Val(Mrs("Sno") & "") = 0 Then
                        .SetCellStyle(.Row, 0, GREEN)
                    ElseIf Val(Mrs("Sno") & "") = 2 Then
                        For I = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, I, YELLOW)
                        Next
                    End If


                    '' LAST
                    .Item(.Row, 10) = R + 1
                    ' Columns 12 and 13 below are derived from the hidden counts. NEW in 12 adds
                    ' shop and agent bookings, so Sh_Book 4 and Ag_Book 3 give 7, and 13 copies
                    ' the closed count.
                    .Item(.Row, 11) = Trim(Mrs("BranchName") & "")

                    'SHOP
                    .Item(.Row, 12) = Val(.Item(.Row, 2) & "") + Val(.Item(.Row, 3) & "")

                    'NEW
                    .Item(.Row, 13) = Val(.Item(.Row, 4) & "")

                    ' The numeric branch code is the key that the booking loop below matches
                    ' against each transaction row.
                    .Item(.Row, 18) = Val(Trim(Mrs("Branch") & ""))

                    ssql = ""
                    R = R + 1
                End While
            End With
        End If

        ' The transaction summary is grouped by branch and agent, and the inner join to scheme
        ' drops transactions whose scheme code has no scheme row. Of the categories, only BOOKING
        ' is read below: the count of savings-code transactions in the range, with receipts
        ' (RecIss 'R') summed and issues counted as 0.
        ssql = "select 'OPENING' DETAILS,count(*) cnt,isnull(AgentCode,0) AgentCode,sum(case when reciss='R' then Amount else -amount end) Amount,Branch,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=T.Branch) BranchName from  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
        ssql = ssql & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode & " group by Branch,isnull(AgentCode,0)"
        ssql = ssql & " union all select 'BOOKING' DETAILS,count(*) cnt,isnull(AgentCode,0) AgentCode,sum(case when reciss='R' then Amount else 0 end) Amount,Branch,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=T.Branch) BranchName from   " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
        ssql = ssql & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode
        ssql = ssql & " group by Branch,isnull(AgentCode,0) "

        ssql = ssql & " union all select 'CLOSING' DETAILS,count(*) cnt,isnull(AgentCode,0) AgentCode,sum(case when reciss='I' then Amount else 0 end) Amount,Branch,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=T.Branch) BranchName from  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
        ssql = ssql & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode
        ssql = ssql & " group by Branch,isnull(AgentCode,0) "
        ssql = ssql & " union all select 'PRIZE' DETAILS,count(*) cnt,isnull(AgentCode,0) AgentCode,sum(case when reciss='I' then Amount else -Amount end) Amount,Branch,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=T.Branch) BranchName from   " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
        ssql = ssql & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & CCUS
        ssql = ssql & " group by Branch,isnull(AgentCode,0) "

        ssql = ssql & " union all select 'BONUS' DETAILS,count(*) cnt,isnull(AgentCode,0) AgentCode,sum(case when reciss='I' then Amount else -Amount end) Amount,Branch,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=T.Branch) BranchName from   " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
        ssql = ssql & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & sFnYr
        ssql = ssql & " group by Branch,isnull(AgentCode,0) "
        ssql = ssql & " union all select 'RUNNWT' DETAILS,count(*) cnt,isnull(AgentCode,0) AgentCode,sum(case when reciss='R' then Weight else -Weight end) Amount,Branch,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=T.Branch) BranchName from  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
        ssql = ssql & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode & " group by Branch,isnull(AgentCode,0) "
        ssql = ssql & " union all select 'RUNNING' DETAILS,count(*) cnt,isnull(AgentCode,0) AgentCode,sum(case when reciss='R' then Amount else -amount end) Amount,Branch,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=T.Branch) BranchName from  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
        ssql = ssql & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode & " group by Branch,isnull(AgentCode,0) order by branch"

        Mrs = SKDATA(ssql, TranCon)

        OP = 0
        SH = 0
        CL = 0
        RN = 0
        c3F1 = 0
        c4F1 = 0
        c4F2 = 0
        TOT = 0
        SHOP = 0
        SHOPW = 0
        AGENT = 0
        AGENTW = 0
        mSTOTOP = 0
        mBTOT = 0
        mRTOT = 0
        gbTotOP = 0
        gbTotSH = 0
        gbTotCLS = 0
        tbTotOP = 0
        gtot21 = 0
        gtot22 = 0
        gtot23 = 0
        gbtotShpTot = 0
        gbtotShpTotw = 0
        gbtotAgTot = 0
        gbtotAgTotW = 0
        tbTotShpTot = 0
        tbTotShpTotW = 0
        tbtotAgTot = 0
        tbtotAgTotW = 0

        SchSno = 9999999
        ADate = ""


        With MsfReport
            While Mrs.Read
                ' Only BOOKING rows change the grid; the rows of the other categories are read and
                ' ignored.
                If UCase(Trim(Mrs("Details") & "")) = "BOOKING" Then

                    '' SHOP_NOS
                    For J = 2 To .Rows.Count - 1
                        ' Each branch row from row 2 on is compared with the branch code in column
                        ' 18. Because results are grouped by agent too, several agent rows of one
                        ' branch add into the same cells.
                        If Val(Mrs("Branch") & "") = Val(.Item(J, 18) & "") Then
                            If Val(Mrs("AgentCode") & "") <> 0 Then
                                .Item(J, 16) = Val(.Item(J, 16) & "") + Val(Mrs("Cnt") & "")
                                ' Both the cell and the new amount are rounded to whole units
                                ' before adding; agent rows of 1000.4 and 2500.6 give 1000 + 2501
                                ' = 3501 in column 17. Counts (cnt) are transactions, not
                                ' accounts.
                                .Item(J, 17) = Val(Format(Val(.Item(J, 17) & ""), "0")) + Val(Format(Val(Mrs("Amount") & ""), "0"))
                            Else
                                .Item(J, 14) = Val(.Item(J, 14) & "") + Val(Mrs("Cnt") & "")
                                .Item(J, 15) = Val(Format(Val(.Item(J, 15) & ""), "0")) + Val(Format(Val(Mrs("Amount") & ""), "0"))
                            End If
                        End If
                    Next
                End If
            End While

            ' The totals row is appended below the last branch row and coloured cyan.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 11) = "TOTAL"
            For I = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, I, B)
            Next
            ' The sum runs from row 2 to the row just above the totals, so the header row and the
            ' date-range row are left out.
            For RR = 2 To .Rows.Count - 2
                .Item(.Row, 12) = Val(.Item(.Row, 12) & "") + Val(.Item(RR, 12) & "")

                .Item(.Row, 13) = Val(.Item(.Row, 13) & "") + Val(.Item(RR, 13) & "")

                .Item(.Row, 14) = Val(.Item(.Row, 14) & "") + Val(.Item(RR, 14) & "")
                .Item(.Row, 15) = Val(.Item(.Row, 15) & "") + Val(.Item(RR, 15) & "")
                .Item(.Row, 16) = Val(.Item(.Row, 16) & "") + Val(.Item(RR, 16) & "")
                .Item(.Row, 17) = Val(.Item(.Row, 17) & "") + Val(.Item(RR, 17) & "")
            Next

            ' Agent receipts in the range are listed per branch and agent, with the name looked up
            ' from AgentMaster and ordered by branch name, then agent name.
            ssql = "select count(*) cnt,isnull(AgentCode,0) AgentCode,sum(case when reciss='R' then Amount else 0 end) Amount,Branch,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=T.Branch) BranchName,(Select top 1 AgentName from " & MAINDB & ".Dbo.AgentMaster where AgentCode=isnull(t.AgentCode,0)) AgentName from   " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
            ssql = ssql & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode
            ssql = ssql & " and isnull(AgentCode,0)<>0 "
            ' BrCodes is set only when a branch list was built, so without one, agents of every
            ' branch appear.
            If BrCodes <> "" Then ssql = ssql & " and t.branch in(" & BrCodes & ") "
            ssql = ssql & " group by Branch,isnull(AgentCode,0) order by BranchName,AgentName "

            Mrs = SKDATA(ssql, TranCon)
            R = 0
            While Mrs.Read
                If R = 0 Then
                    ' Two rows are added for the first agent: an empty spacer and a yellow header
                    ' that reuses columns 10, 11, 14 and 15. If there are no agent rows, neither
                    ' is added.
                    .Rows.Count = .Rows.Count + 2
                    .Row = .Rows.Count - 1
                    .Item(.Row, 10) = "SNO"
                    .Item(.Row, 11) = "AGENT NAME"
                    .Item(.Row, 14) = "NOS"
                    .Item(.Row, 15) = "AMOUNT"
                    For I = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, I, YELLOW)
                    Next
                End If
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 10) = R + 1
                .Item(.Row, 11) = Trim(Mrs("AgentName") & "")
                .Item(.Row, 14) = Val(Mrs("Cnt") & "")
                ' The amount is stored as text rounded to whole units, unlike the numeric amounts
                ' written in the branch rows.
                .Item(.Row, 15) = Format(Val(Mrs("Amount") & ""), "0")
                R = R + 1
            End While
            .Focus()
        End With
    End Sub

End Class
