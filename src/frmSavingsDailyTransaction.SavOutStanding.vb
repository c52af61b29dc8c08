' Builds a savings collection report in the MsfReport grid for the selected date range, schemes
' and branches. SavOutStanding reads three customer codes from the parameter store and turns the
' ticked CboScheme and CboBranch entries into SQL IN lists. It then copies matching SavTran and
' SavTranL rows into per-node work tables in RepTranDB. Those tables are read back as three
' sections: receipts per scheme with a TOTAL row after each scheme, a per-scheme summary, and a
' per-flag collection summary. One pair of amount and weight accumulators serves every section and
' is zeroed after each TOTAL row, so each section starts its sums at zero.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class frmSavingsDailyTransaction
    Inherits System.Windows.Forms.Form

    '******************************* Start Savings OutStanding Report *******************************
    Private Sub SavOutStanding()
        ' Of the Double accumulators declared here, only syGrandCount (amount) and
        ' syGrandNetAmount (weight) are ever added to in this method. The others are only set to
        ' zero, so every TOTAL test below comes down to whether either of those two is nonzero.
        Dim SyScount As Double
        Dim Sycredit As Double
        Dim syNetAmount As Double
        Dim syGrandCount As Double
        Dim syGrandCredit As Double
        Dim syGrandNetAmount As Double
        Dim SyWeight, SyGrandWeight, SyNetWeight, SyGrandNetWeight, SyTotal, SyGrandTotal As Double

        Dim Sys As Integer
        Dim j As Integer
        Dim YCs As CellStyle
        Dim SCount As Double
        Dim SCounpCount As Double
        Dim sdr As SqlDataReader
        Dim SchemeCode_Col, SchemeCode_Col_L, SchemeCode_L, SchemeCode As String
        Dim STCusCode, STCusCode1 As Double
        SchemeCode = ""
        SchemeCode_Col = ""
        SchemeCode_Col_L = ""
        sdr = Nothing
        Dim CosCs As CellStyle = Nothing
        Dim GreenCs As CellStyle = Nothing
        Dim cyanCs As CellStyle = Nothing
        CosCs = Nothing
        ' These named styles are registered on the grid. GreenCs marks scheme and section headings
        ' and cyanCs marks every TOTAL row further down.
        CosCs = MsfReport.Styles.Add("Yellow")
        CosCs.BackColor = Color.Yellow
        GreenCs = Nothing
        GreenCs = MsfReport.Styles.Add("Green")
        GreenCs.BackColor = Color.Lime
        cyanCs = Nothing
        cyanCs = MsfReport.Styles.Add("cyan")
        cyanCs.BackColor = Color.Cyan
        YCs = Nothing
        YCs = MsfReport.Styles.Add("LightGray")
        YCs.BackColor = Color.LightGray

        SchemeCode = ""
        ' Each of the three codes must be a nonzero number. Val of a missing or non-numeric
        ' setting is 0, which stops the report with a message before any table is touched. The
        ' bonus code goes to STCusCode1, the difference code to STCusCode and the savings code to
        ' savCode. All three later form the cuscode IN list, but only savCode selects the rows
        ' shown in the grid.
        SchemeCode = conset.SKPARAMCONTROL("SAVINGSBONUSCODE", "ParamLong")
        If Val(SchemeCode) = 0 Then
            MsgBox("Please Set SAVINGSBONUSCODE in ParamControl")
            Exit Sub
        End If

        STCusCode1 = Val(SchemeCode)
        SchemeCode = ""
        SchemeCode = conset.SKPARAMCONTROL("SAVINGSDIFFCODE", "ParamLong")
        If Val(SchemeCode) = 0 Then
            MsgBox("Please Set SAVINGSDIFFCODE in ParamControl")
            Exit Sub
        End If
        STCusCode = Val(SchemeCode)
        SchemeCode = ""

        SchemeCode_L = ""
        SchemeCode = conset.SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
        If Val(SchemeCode) = 0 Then
            MsgBox("Please Set SAVINGSCODE in ParamControl")
            Exit Sub
        End If
        savCode = Val(SchemeCode)

        TCusCode = ""
        ' Builds a comma-terminated list of scheme codes from the ticked CboScheme entries,
        ' skipping any whose text starts with "ALL". The code is the numeric value of the text
        ' after the backtick, so an entry "Plan A`12" adds "12,", and ticking codes 12 and 15
        ' gives "12,15,".
        For j = 0 To CboScheme.Items.Count - 1
            If CboScheme.Items(j).Checked = True Then
                If Trim(Mid(Trim(CboScheme.Items(j).Text), 1, 10)) <> "ALL" Then
                    TCusCode = TCusCode & "" & Val(Trim(Mid(CboScheme.Items(j).Text, (InStr((Trim(CboScheme.Items(j).Text)), "`") + 1)))) & ","
                End If
            End If
        Next

        ' SKCLEAR is called on both per-node work tables before the SELECT INTO statements below
        ' create them. The Node_ID suffix gives each node value its own pair of tables.
        conset.SKCLEAR("SKSavTranAB" & Node_ID, RepTranCon)
        conset.SKCLEAR("SKSavTranColAB" & Node_ID, RepTranCon)
        ' The where 1=2 predicate matches no rows, so this SELECT INTO only builds an empty table.
        ' It has the chosen savtran columns plus the looked-up customer Name, and the Col variant
        ' below adds ColFlag. Rows arrive later through INSERT ... SELECT.
        SchemeCode = "select RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,TCusCode,SavNo,Flag,No_Ins,ChqNo,Remarks,S.UpDated,S.UpTime into  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " from savtran S where 1=2 "
        conset.SKCREATE(SchemeCode, TranCon)

        SchemeCode = "select RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,TCusCode,SavNo,Flag,No_Ins,ChqNo,Remarks,S.UpDated,S.UpTime,S.ColFlag into  " & RepTranDB & ".Dbo.SKSavTranColAB" & Node_ID & " from savtran S where 1=2 "
        conset.SKCREATE(SchemeCode, TranCon)

        SchemeCode = ""
        SchemeCode_Col = ""
        SchemeCode_Col_L = ""

        ' strwhere filters savmaster, not the transactions. It always drops rows with de = 'Y' and
        ' may later gain the scheme list and, with ChkBranchSavingsOnly ticked, the branch list.
        ' Each transaction query keeps only savings numbers that pass this filter.
        Dim strwhere As String = " where isnull(de,'') <>'Y' "
        ' With no scheme ticked, or only "ALL", no scheme filter is added. All four queries then
        ' take every transaction up to DtpToDate, with no start date.
        If Trim(TCusCode) = "" Then
            SchemeCode = "select S.RecIssno,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,S.UpDated,S.UpTime from savtran S where isnull(de,'')<>'Y' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            SchemeCode_L = "select S.RecIssno,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,S.UpDated,S.UpTime from savtranl S where isnull(de,'')<>'Y'  and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

            SchemeCode_Col = "select S.RecIssno,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,S.UpDated,S.UpTime,S.ColFlag from savtran S where isnull(de,'')<>'Y' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            SchemeCode_Col_L = "select S.RecIssno,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,S.UpDated,S.UpTime,S.ColFlag from savtranl S where isnull(de,'')<>'Y'  and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

        Else
            ' The list equals "0," only when exactly one ticked non-ALL entry parses to 0. No
            ' scheme filter is applied in that case, and all four queries are bounded by both
            ' DtpFrDate and DtpToDate.
            If Trim(TCusCode) = "0," Then
                SchemeCode = "select S.RecIssno,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,S.UpDated,S.UpTime from SavTran S where isnull(de,'')<>'Y' and recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                SchemeCode_L = "select S.RecIssno,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,S.UpDated,S.UpTime from SavTranl S where isnull(de,'')<>'Y' and recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

                SchemeCode_Col = "select S.RecIssno,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,S.UpDated,S.UpTime,S.ColFlag from SavTran S where isnull(de,'')<>'Y' and recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                SchemeCode_Col_L = "select S.RecIssno,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,S.UpDated,S.UpTime,S.ColFlag from SavTranl S where isnull(de,'')<>'Y' and recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

            Else

                ' The loop always leaves a trailing comma, which is stripped here to give a valid
                ' IN list, e.g. "12,15," becomes "12,15". With a scheme list, the main SavTran and
                ' SavTranL queries still run from the earliest date to DtpToDate, while the two
                ' Col queries are limited to DtpFrDate through DtpToDate.
                If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                    TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                    SchemeCode = "select S.RecIssno,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,S.UpDated,S.UpTime from SavTran S where isnull(de,'')<>'Y' and schemecode in(" & Trim(TCusCode) & ") and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

                    SchemeCode_L = "select S.RecIssno,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,S.UpDated,S.UpTime from SavTranl S where isnull(de,'')<>'Y' and schemecode in(" & Trim(TCusCode) & ") and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "


                    SchemeCode_Col = "select S.RecIssno,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,S.UpDated,S.UpTime,S.ColFlag from SavTran S where isnull(de,'')<>'Y' and schemecode in(" & Trim(TCusCode) & ") and recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    SchemeCode_Col_L = "select S.RecIssno,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,S.UpDated,S.UpTime,S.ColFlag from SavTranl S where isnull(de,'')<>'Y' and schemecode in(" & Trim(TCusCode) & ") and recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "


                    ' The same scheme list is added to the savmaster filter. The savno subqueries
                    ' and the SKSavMastAB build therefore see only these schemes.
                    strwhere = strwhere & "  and schemecode in(" & Trim(TCusCode) & ") "
                Else
                    SchemeCode = "select S.RecIssno,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,S.UpDated,S.UpTime from SavTran S where isnull(de,'')<>'Y' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    SchemeCode_L = "select S.RecIssno,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,S.UpDated,S.UpTime from SavTranl S where isnull(de,'')<>'Y' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

                    SchemeCode_Col = "select S.RecIssno,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,S.UpDated,S.UpTime,S.Flag from SavTran S where isnull(de,'')<>'Y' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    SchemeCode_Col_L = "select S.RecIssno,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,S.UpDated,S.UpTime,S.Flag from SavTranl S where isnull(de,'')<>'Y' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

                End If

            End If

        End If
        ' TCusCode is reused here for the branch list. The loop starts at index 1, so entry 0 is
        ' never added itself; when entry 0 is ticked, every later entry is taken whether ticked or
        ' not. Each branch code is the number after the backtick, as for schemes.
        TCusCode = ""
        For j = 1 To CboBranch.Items.Count - 1
            If CboBranch.Items(j).Checked = True Or CboBranch.Items(0).Checked Then
                If Trim(Mid(Trim(CboBranch.Items(j).Text), 1, 10)) <> "ALL" Then
                    TCusCode = TCusCode & "" & Val(Trim(Mid(CboBranch.Items(j).Text, (InStr((Trim(CboBranch.Items(j).Text)), "`") + 1)))) & ","
                End If
            End If
        Next

        ' An empty list or "0," adds no branch condition, so all branches stay in.
        If Trim(TCusCode) = "" Then
        ElseIf Trim(TCusCode) = "0," Then
        Else
            If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                ' With ChkBranchSavingsOnly ticked, branches filter savmaster, so an account is
                ' kept by its own branch whatever branch each payment row carries. Otherwise the
                ' branch column of each transaction row is filtered in all four queries. Example:
                ' branches 2 and 4 give "branch in(2,4)".
                If ChkBranchSavingsOnly.Checked = True Then
                    strwhere = strwhere & " and branch in(" & Trim(TCusCode) & ") "
                Else
                    SchemeCode = SchemeCode & " and branch in(" & TCusCode & ")"
                    SchemeCode_L = SchemeCode_L & " and branch in(" & TCusCode & ")"
                    SchemeCode_Col = SchemeCode_Col & " and branch in(" & TCusCode & ")"
                    SchemeCode_Col_L = SchemeCode_Col_L & " and branch in(" & TCusCode & ")"
                End If
            Else
            End If
        End If
        ' The main queries keep only rows whose cuscode, with null counted as 0, is one of the
        ' three parameter codes, and whose savno is in the filtered savmaster. The Col queries get
        ' the savmaster check but no cuscode filter, so they keep rows for any cuscode; the
        ' collection section separates them by cuscode later.
        SchemeCode = SchemeCode & " and isnull(cuscode,0) in(" & savCode & "," & STCusCode1 & "," & STCusCode & ") and savno in(select " & "distinct savno from savmaster " & strwhere & " ) "
        SchemeCode_L = SchemeCode_L & " and isnull(cuscode,0) in(" & savCode & "," & STCusCode1 & "," & STCusCode & ") and savno in(select " & "distinct savno from savmaster " & strwhere & " ) "

        SchemeCode_Col = SchemeCode_Col & " and savno in(select " & "distinct savno from savmaster " & strwhere & " )  "
        SchemeCode_Col_L = SchemeCode_Col_L & " and savno in(select " & "distinct savno from savmaster " & strwhere & " )  "
        ' Rows with AdjtFlag 'T' are left out of all four queries, while a null AdjtFlag counts as
        ' empty and is kept.
        SchemeCode = SchemeCode & " and isnull(AdjtFlag,'') not in('T') "
        SchemeCode_L = SchemeCode_L & " and isnull(AdjtFlag,'') not in('T') "

        SchemeCode_Col = SchemeCode_Col & " and isnull(AdjtFlag,'') not in('T') "
        SchemeCode_Col_L = SchemeCode_Col_L & " and isnull(AdjtFlag,'') not in('T') "


        ' SavTran and SavTranL rows go into the same work table through two separate inserts, so
        ' later sums cover both sources. Each select list must keep the column order that the
        ' SELECT INTO above created, because INSERT without a column list matches by position.
        conset.SKCREATE("Insert into  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " " & SchemeCode, TranCon)

        conset.SKCREATE("Insert into  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " " & SchemeCode_L, TranCon)

        conset.SKCREATE("Insert into  " & RepTranDB & ".Dbo.SKSavTranColAB" & Node_ID & " " & SchemeCode_Col, TranCon)
        conset.SKCREATE("Insert into  " & RepTranDB & ".Dbo.SKSavTranColAB" & Node_ID & " " & SchemeCode_Col_L, TranCon)

        ' Builds SKSavMastAB with one row per account per category, tagged in DETAILS. OPENING
        ' covers accounts joined before DtpFrDate and not closed before it. SH_BOOKING and
        ' AG_BOOKING cover accounts joined in the range without or with an agent code. CLOSING
        ' covers accounts closed in the range. RUNNING covers accounts joined by DtpToDate and
        ' still open after it. An account can fall into several categories; one joined before the
        ' range and closed inside it appears as both OPENING and CLOSING.
        SchemeCode = "select 'OPENING' DETAILS,SavNo,Jdate,Amount,SchemeCode,Cuscode,WeightCash,Branch,Metal into  " & RepTranDB & ".Dbo.SKSavMastAB" & Node_ID & " from savmaster " & strwhere & " and Jdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and (isnull(closeddate,'')='' or closeddate>='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "')"
        SchemeCode = SchemeCode & " union all select 'SH_BOOKING' DETAILS,SavNo,Jdate,Amount,SchemeCode,Cuscode,WeightCash,Branch,Metal from savmaster " & strwhere & " and Jdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(agentcode,0)= 0 "
        SchemeCode = SchemeCode & " union all select 'AG_BOOKING' DETAILS,SavNo,Jdate,Amount,SchemeCode,Cuscode,WeightCash,Branch,Metal from savmaster " & strwhere & " and Jdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(agentcode,0)<>0 "

        SchemeCode = SchemeCode & " union all select 'CLOSING' DETAILS,SavNo,Jdate,Amount,SchemeCode,Cuscode,WeightCash,Branch,Metal from savmaster " & strwhere & " and closeddate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
        SchemeCode = SchemeCode & " union all select 'RUNNING' DETAILS,SavNo,Jdate,Amount,SchemeCode,Cuscode,WeightCash,Branch,Metal from savmaster  " & strwhere & " and Jdate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and (isnull(closeddate,'')='' or closeddate>'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')"
        conset.SKCLEAR("SKSavMastAB" & Node_ID, RepTranCon)
        conset.SKCREATE(SchemeCode, TranCon)

        If CheckBox1.Checked = True Then
            SchemeCode = "select 0 Sno,(SELECT SCHEMENAME FROM " & MAINDB & ".Dbo.SCHEME WHERE SCHEMECODE=M.SCHEMECODE) SchemeName,Null Opening,Null Sh_Book,Null Ag_Book,Null Closing,Null Running,SchemeCode from  " & RepTranDB & ".Dbo.SKSavMastAB" & Node_ID & " M group by SCHEMECODE "
            SchemeCode = SchemeCode & " union all select 2 Sno,'Total' SchemeName,sum(case when isnull(Details,'')='OPENING' then 1 end) Opening,sum(case when isnull(Details,'')='SH_BOOKING' then 1 end) Sh_Book,sum(case when isnull(Details,'')='AG_BOOKING' then 1 end) Ag_Book,sum(case when isnull(Details,'')='CLOSING' then 1 end) Closing,sum(case when isnull(Details,'')='RUNNING' then 1 end) Running,SchemeCode from  " & RepTranDB & ".Dbo.SKSavMastAB" & Node_ID & " M group by SCHEMECODE "
            SchemeCode = SchemeCode & " union all select 1 Sno,cast(Amount as varchar(50)) SchemeName,sum(case when isnull(Details,'')='OPENING' then 1 end) Opening,sum(case when isnull(Details,'')='SH_BOOKING' then 1 end) Sh_Book,sum(case when isnull(Details,'')='AG_BOOKING' then 1 end) Ag_Book,sum(case when isnull(Details,'')='CLOSING' then 1 end) Closing,sum(case when isnull(Details,'')='RUNNING' then 1 end) Running,SchemeCode from  " & RepTranDB & ".Dbo.SKSavMastAB" & Node_ID & " M group by Amount,SCHEMECODE"

            SchemeCode = SchemeCode & " ORDER BY SCHEMECODE,Sno "

        Else
            SchemeCode = "select 3 Sno,(SELECT SCHEMENAME FROM " & MAINDB & ".Dbo.SCHEME WHERE SCHEMECODE=M.SCHEMECODE) SchemeName,sum(case when isnull(Details,'')='OPENING' then 1 end) Opening,sum(case when isnull(Details,'')='SH_BOOKING' then 1 end) Sh_Book,sum(case when isnull(Details,'')='AG_BOOKING' then 1 end) Ag_Book,sum(case when isnull(Details,'')='CLOSING' then 1 end) Closing,sum(case when isnull(Details,'')='RUNNING' then 1 end) Running,SchemeCode from  " & RepTranDB & ".Dbo.SKSavMastAB" & Node_ID & " M group by SCHEMECODE ORDER BY SCHEMECODE "

        End If
        sdr = conset.SKDATA(SchemeCode, TranCon)
        If sdr IsNot Nothing Then sdr.Close()

        Dim SNCount As Double
        Dim snGrandCount As Double
        Dim strTotValue As String

        Sys = 0
        SyScount = 0
        SCount = 0
        syGrandCount = 0
        syGrandCredit = 0
        Sycredit = 0
        SCounpCount = 0
        SyScount = 0
        syNetAmount = 0
        SyWeight = 0
        SyGrandWeight = 0
        SyNetWeight = 0
        SyGrandNetWeight = 0
        SyTotal = 0
        SyGrandTotal = 0
        strTotValue = ""

        ' The grid is emptied and rebuilt with 11 columns and only header row 0. Every later row
        ' is appended by raising Rows.Count and moving Row to the new last row.
        With MsfReport
            .Clear()
            .Cols.Count = 11
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Savings No"
            .Item(.Row, 1) = "Rec_No"
            .Item(.Row, 2) = "RecDate"
            .Item(.Row, 3) = "Amount"
            .Item(.Row, 4) = "Weight"
            .Item(.Row, 5) = "No_Ins"
            .Item(.Row, 6) = "CusName"
            .Item(.Row, 7) = "Details"
            .Item(.Row, 8) = "Remarks"
            .Item(.Row, 9) = "Chq/DD No"
            .Item(.Row, 10) = "UpDateTime"

            .Cols(0).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .Cols(2).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .Cols(3).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            .Cols(4).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            .Cols(5).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            .Cols(6).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .Cols(7).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .Cols(8).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .Cols(9).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .Cols(10).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .Cols(0).Width = 250
            .Cols(1).Width = 75
            .Cols(2).Width = 75
            .Cols(3).Width = 75
            .Cols(4).Width = 75
            .Cols(5).Width = 60
            .Cols(6).Width = 200
            .Cols(7).Width = 100
            .Cols(8).Width = 150
            .Cols(9).Width = 100
            .Cols(10).Width = 140

            R = 0
            strTotValue = ""

            ' Lists receipts posted to savCode only, between DtpFrDate and DtpToDate, so bonus and
            ' difference rows in the work table are left out of this section. Rows are grouped on
            ' every shown column, so Amount is the receipt total of each group, and HAVING drops
            ' groups whose receipt amount is zero, such as issue-only groups. SchemeCode must stay
            ' first in ORDER BY, because the loop below detects a new scheme only when the code
            ' differs from the previous row's.
            SchemeCode = "select (select top 1 CusName from " & MAINDB & ".Dbo.Customer Where CusCode=T.TCusCode) CusName,T.RecDate,T.SavNo,Weight,T.No_Ins,RecIssno,ChqNo,Remarks,(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=T.Flag) DETAILS,sum(case when reciss='R' then Amount else 0 end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal,T.UpDated,T.UpTime from   " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
            SchemeCode = SchemeCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode
            SchemeCode = SchemeCode & " group by T.TCusCode,T.RecDate,T.UpDated,T.UpTime,T.SavNo,t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName ,T.Flag,T.RecIssNo,T.ChqNo,T.Remarks,Weight,T.No_Ins "
            SchemeCode = SchemeCode & " having(isnull(sum(case when reciss='R' then Amount else 0 end),0))<>0 "
            SchemeCode = SchemeCode & " order by SchemeCode,RecDate,RecIssNo "

            sdr = conset.SKDATA(SchemeCode, TranCon)
            SCount = 0
            syGrandCount = 0
            syGrandCredit = 0
            Sycredit = 0
            SNCount = 0
            snGrandCount = 0
            syGrandNetAmount = 0
            SyScount = 0
            syNetAmount = 0
            SyWeight = 0
            SyGrandWeight = 0
            SyNetWeight = 0
            SyGrandNetWeight = 0
            SyTotal = 0
            SyGrandTotal = 0
            strTotValue = ""
            R = 0
            strTotValue = ""
            SchemeCode = ""
            ' Inside the loop SchemeCode is only a scratch string, while strTotValue holds the
            ' code of the scheme currently being listed.
            While (sdr.Read)

                SchemeCode = ""
                If Not sdr("SchemeCode") Is DBNull.Value Then
                    SchemeCode = sdr("SchemeCode")
                End If
                ' On a change of scheme, the TOTAL row for the scheme just finished is written
                ' first, then a green heading with the new scheme's name. On the first row
                ' strTotValue is empty and both sums are zero, so only the heading is written.
                If Trim(strTotValue) <> Trim(SchemeCode) Then

                    If Val(SCount) <> 0 Or Val(syGrandCount) <> 0 Or Val(Sycredit) <> 0 Or Val(syGrandCredit) <> 0 Or Val(SNCount) <> 0 Or Val(snGrandCount) <> 0 Or Val(syGrandNetAmount) <> 0 Then

                        ' The TOTAL row puts the amount sum in column 3 with two decimals and the
                        ' weight sum in column 4 with three decimals. A zero sum leaves its cell
                        ' blank, and cyan fills every column.
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "TOTAL"
                        If Val(syGrandCount) <> 0 Then
                            .Item(.Row, 3) = Format(Val(syGrandCount), "0.00")
                        End If
                        If Val(syGrandNetAmount) <> 0 Then
                            .Item(.Row, 4) = Format(Val(syGrandNetAmount), "0.000")
                        End If
                        For j = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, j, cyanCs)
                        Next
                        SCount = 0
                        syGrandCount = 0
                        syGrandCredit = 0
                        Sycredit = 0
                        syGrandNetAmount = 0
                        SNCount = 0
                        snGrandCount = 0
                    End If

                    strTotValue = SchemeCode
                    SchemeCode = ""
                    If Not sdr("SchemeName") Is DBNull.Value Then
                        SchemeCode = sdr("SchemeName")
                    End If
                    ' The heading uses the SchemeName from the scheme join; a null name gives an
                    ' empty heading cell.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = Trim(SchemeCode)
                    .SetCellStyle(.Row, 0, GreenCs)
                End If

                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1

                SchemeCode = ""
                ' Each receipt becomes one row. UpDateTime joins UpDated as a day/month/year date
                ' with UpTime as a 12-hour time with AM/PM.
                .Item(.Row, 0) = sdr("SavNo") & ""
                .Item(.Row, 1) = sdr("RecIssNo") & ""
                .Item(.Row, 2) = Format(sdr("RecDate"), "dd/MMM/yyyy")
                .Item(.Row, 3) = Format(Val(sdr("Amount") & ""), "0.00")
                .Item(.Row, 4) = Format(Val(sdr("Weight") & ""), "0.000")
                .Item(.Row, 5) = sdr("No_Ins") & ""
                .Item(.Row, 6) = sdr("CusName") & ""
                .Item(.Row, 7) = sdr("Details") & ""
                .Item(.Row, 8) = sdr("Remarks") & ""
                .Item(.Row, 9) = sdr("ChqNo") & ""
                .Item(.Row, 10) = Format(sdr("UpDated"), "dd/MM/yyyy") & " " & Format(sdr("UpTime"), "hh:mm tt")

                SchemeCode = ""
                If Not sdr("Amount") Is DBNull.Value Then
                    SchemeCode = Format(sdr("Amount"), "0.00")
                End If
                ' Amount and weight pass through their display formats before summing, so the
                ' totals add rounded values: two decimals for amounts, three for weights. A null
                ' amount leaves the string empty, and Val of it adds 0. Example: receipts of 1000
                ' and 500.5 give a TOTAL of 1500.50.
                syGrandCount = syGrandCount + Val(SchemeCode) ' total amount calculation
                SchemeCode = Format(Val(sdr("Weight") & ""), "0.000")
                syGrandNetAmount = syGrandNetAmount + Val(SchemeCode)

                SchemeCode = ""
                ' R counts the detail rows written in this section.
                R = R + 1
            End While
            sdr.Close()
            ' Writes the TOTAL for the last scheme, which the loop cannot write because no later
            ' scheme change follows. If the query returned no rows, both sums are still zero and
            ' nothing is written.
            If Val(SCount) <> 0 Or Val(syGrandCount) <> 0 Or Val(Sycredit) <> 0 Or Val(syGrandCredit) <> 0 Or Val(SNCount) <> 0 Or Val(snGrandCount) <> 0 Or Val(syGrandNetAmount) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "TOTAL"
                If Val(syGrandCount) <> 0 Then
                    .Item(.Row, 3) = Format(Val(syGrandCount), "0.00")
                End If
                If Val(syGrandNetAmount) <> 0 Then
                    .Item(.Row, 4) = Format(Val(syGrandNetAmount), "0.000")
                End If
                For j = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, j, cyanCs)
                Next
                ' Zeroing here keeps these receipts out of the next section's totals.
                SCount = 0
                syGrandCount = 0
                syGrandCredit = 0
                Sycredit = 0
                syGrandNetAmount = 0
                SNCount = 0
                snGrandCount = 0
            End If

            ' Scheme Details gives one row per scheme that has receipts in the range for savCode.
            ' Amount sums receipts only, while Weight is receipt weight minus issue weight.
            ' Example: receipts weighing 2.000 and 1.500 plus an issue of 0.500 give 3.000.
            ' Schemes with zero receipt amount are left out.
            SchemeCode = "select (select top 1 SchemeName from " & MAINDB & ".Dbo.Scheme where SchemeCode=T.SchemeCode) SchemeName,isnull(sum(case when reciss='R' then Amount else 0 end),0) Amount,isnull(sum(case when reciss='R' then Weight else -Weight end),0) Weight from   " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
            SchemeCode = SchemeCode & " where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode
            SchemeCode = SchemeCode & " group by t.SchemeCode "
            SchemeCode = SchemeCode & " having(isnull(sum(case when reciss='R' then Amount else 0 end),0))<>0 "
            SchemeCode = SchemeCode & " order by SchemeCode "
            sdr = conset.SKDATA(SchemeCode, TranCon)

            ' Adding two rows leaves a blank spacer row above the section heading.
            .Rows.Count = .Rows.Count + 2
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Scheme Details"
            For j = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, j, GreenCs)
            Next

            While (sdr.Read)
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1

                .Item(.Row, 0) = sdr("SchemeName") & ""
                .Item(.Row, 3) = Format(Val(sdr("Amount") & ""), "0.00")
                .Item(.Row, 4) = Format(Val(sdr("Weight") & ""), "0.000")

                SchemeCode = ""
                If Not sdr("Amount") Is DBNull.Value Then
                    SchemeCode = Format(sdr("Amount"), "0.00")
                End If
                ' The sums start from zero because the TOTAL block above reset them. This
                ' section's TOTAL is therefore the grand total over all listed schemes.
                syGrandCount = syGrandCount + Val(SchemeCode)

                SchemeCode = Format(Val(sdr("Weight") & ""), "0.000")
                syGrandNetAmount = syGrandNetAmount + Val(SchemeCode)
            End While
            sdr.Close()
            If Val(SCount) <> 0 Or Val(syGrandCount) <> 0 Or Val(Sycredit) <> 0 Or Val(syGrandCredit) <> 0 Or Val(SNCount) <> 0 Or Val(snGrandCount) <> 0 Or Val(syGrandNetAmount) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "TOTAL"
                If Val(syGrandCount) <> 0 Then
                    .Item(.Row, 3) = Format(Val(syGrandCount), "0.00")
                End If
                If Val(syGrandNetAmount) <> 0 Then
                    .Item(.Row, 4) = Format(Val(syGrandNetAmount), "0.000")
                End If
                For j = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, j, cyanCs)
                Next
                SCount = 0
                syGrandCount = 0
                syGrandCredit = 0
                Sycredit = 0
                syGrandNetAmount = 0
                SNCount = 0
                snGrandCount = 0
            End If

            ' SKSavTranColAB1 is cleared and rebuilt from the Col work table, grouped by flag and
            ' labelled with its FlagDetail. The first part takes non-MULT rows posted to savCode
            ' and sums their receipt amounts. The second part takes MULT rows posted to any other
            ' cuscode, counting issues as positive and receipts as negative. Example: a flag with
            ' non-MULT receipts of 3000, plus MULT issues of 1000 and receipts of 200, yields rows
            ' of 3000 and 800.
            conset.SKCLEAR("SKSavTranColAB1" & Node_ID, RepTranCon)
            SchemeCode = "select (select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=T.Flag) SchemeName,isnull(sum(case when reciss='R' then Amount else 0 end),0) Amount,isnull(sum(case when reciss='R' then Weight else -Weight end),0) Weight into SKSavTranColAB1" & Node_ID & " from " & RepTranDB & ".Dbo.SKSavTrancolAB" & Node_ID & " T "
            SchemeCode = SchemeCode & " where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(ColFlag,'') not in('MULT') and cuscode=" & savCode
            SchemeCode = SchemeCode & " group by t.Flag "
            SchemeCode = SchemeCode & " having(isnull(sum(case when reciss='R' then Amount else 0 end),0))<>0 "
            SchemeCode = SchemeCode & " Union All "
            SchemeCode = SchemeCode & " select (select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=T.Flag) SchemeName,isnull(sum(case when reciss='I' then Amount else -amount end),0) Amount,isnull(sum(case when reciss='I' then Weight else -Weight end),0) Weight from " & RepTranDB & ".Dbo.SKSavTrancolAB" & Node_ID & " T "
            SchemeCode = SchemeCode & " where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(ColFlag,'') in('MULT') and cuscode<>" & savCode
            SchemeCode = SchemeCode & " group by t.Flag "
            SchemeCode = SchemeCode & " having(isnull(sum(case when reciss='I' then Amount else -amount end),0))<>0 "

            conset.SKCREATE(SchemeCode, RepTranCon)

            ' Rows from both parts with the same FlagDetail are merged into one line, so the
            ' example above shows 3800. Weight is a constant 0 here, so each row shows 0.000, the
            ' weight sum stays zero and this section's TOTAL shows only the amount.
            SchemeCode = "select SchemeName,isnull(sum(Amount),0) Amount,0 Weight from " & RepTranDB & ".Dbo.SKSavTrancolAB1" & Node_ID & " T "
            SchemeCode = SchemeCode & " group by t.SchemeName "
            SchemeCode = SchemeCode & " having(isnull(sum(Amount),0))<>0 "
            SchemeCode = SchemeCode & " order by SchemeName "
            sdr = conset.SKDATA(SchemeCode, TranCon)

            .Rows.Count = .Rows.Count + 2
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Collection Details"
            For j = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, j, GreenCs)
            Next

            ' Each flag line adds its formatted amount to the sum, as in the earlier sections, so
            ' the final TOTAL is the collection total across all flags.
            While (sdr.Read)
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1

                .Item(.Row, 0) = sdr("SchemeName") & ""
                .Item(.Row, 3) = Format(Val(sdr("Amount") & ""), "0.00")

                .Item(.Row, 4) = Format(Val(sdr("Weight") & ""), "0.000")

                SchemeCode = ""
                If Not sdr("Amount") Is DBNull.Value Then
                    SchemeCode = Format(sdr("Amount"), "0.00")
                End If
                syGrandCount = syGrandCount + Val(SchemeCode)

                SchemeCode = Format(Val(sdr("Weight") & ""), "0.000")
                syGrandNetAmount = syGrandNetAmount + Val(SchemeCode)

            End While
            sdr.Close()
            If Val(SCount) <> 0 Or Val(syGrandCount) <> 0 Or Val(Sycredit) <> 0 Or Val(syGrandCredit) <> 0 Or Val(SNCount) <> 0 Or Val(snGrandCount) <> 0 Or Val(syGrandNetAmount) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "TOTAL"
                If Val(syGrandCount) <> 0 Then
                    .Item(.Row, 3) = Format(Val(syGrandCount), "0.00")
                End If
                If Val(syGrandNetAmount) <> 0 Then
                    .Item(.Row, 4) = Format(Val(syGrandNetAmount), "0.000")
                End If
                For j = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, j, cyanCs)
                Next
                SCount = 0
                syGrandCount = 0
                syGrandCredit = 0
                Sycredit = 0
                syGrandNetAmount = 0
                SNCount = 0
                snGrandCount = 0

            End If
            ' After the last section, focus moves to the grid.
            .Focus()
        End With
    End Sub
End Class
