' Builds a savings outstanding report in the MsfReport grid. It reads three customer codes from
' parameter control and turns the scheme, branch and receipt-type list selections into SQL IN
' filters. It then copies matching savtran and savtranl rows into working tables whose names end
' in Node_ID, so later queries read those copies rather than the source tables. An account table
' sorted into opening, shop booking, agent booking, closing and running buckets feeds a count
' abstract when ChkAbstruct is ticked. When ChkDetails is ticked, amount sections follow, and two
' Yes/No prompts can add a collection breakup by flag and a line-by-line breakup by account. The
' working tables must be cleared and refilled before the grid passes, because every grid query
' reads them.
Imports System.Data.SqlClient
Partial Public Class frmSavingsAbstruct
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and returns nothing: input comes from form controls and values not
    ''' declared here (savCode, TCusCode, Node_ID, MAINDB, RepTranDB, TranCon, RepTranCon), and
    ''' output goes into MsfReport. It assigns savCode and TCusCode, so code that reads them after
    ''' this call sees the savings code and the last list text built here. Any parameter check that
    ''' fails exits before a table or the grid is touched.
    ''' </summary>
    Private Sub SavOutStanding()
        Dim I As Integer
        ' Customer codes read from parameter control. They are spliced into the SQL as numbers,
        ' and transactions that carry them are reported as the prize (SavDiffCode) and bonus
        ' (SavBonusCode) amounts, separate from the main savings code.
        Dim SavDiffCode As Double
        Dim SavBonusCode As Double
        ' Scratch string reused for everything in turn: parameter text, the main transaction
        ' query, later the scheme code or name of the current result, the detail kind and a
        ' formatted amount. Each section clears it before use, so a value left over from one step
        ' is not carried into the next.
        Dim opSavCode As String = ""
        ' The ColFlag variants of the savtran and savtranl queries. They fill a second working
        ' table used only by the collection breakup by flag.
        Dim opSavTranColDB As String = ""
        Dim opSavTranColLDB As String = ""
        Dim DtSav As SqlClient.SqlDataReader = Nothing
        Dim opSavTranLDB As String
        ' WHERE clause for savmaster, starting with " where ..." so that every filter is appended
        ' with "and". It is reused in the savno subqueries of the transaction inserts and in all
        ' five parts of the account table query, so a filter added here narrows both.
        Dim OpRunMast As String
        ''Style Setup
        Dim SStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim GStyle As C1.Win.C1FlexGrid.CellStyle = Nothing
        Dim CStyle As C1.Win.C1FlexGrid.CellStyle = Nothing

        Dim LGStyle As C1.Win.C1FlexGrid.CellStyle
        Dim PStyle As C1.Win.C1FlexGrid.CellStyle
        Dim Col As Integer
        ' Grand totals across all branches for the section being drawn. They are zeroed before
        ' each section and after each TOTAL row, so a section never starts with another section's
        ' sums.
        Dim SVAMT As Double
        Dim SBOOKAMT As Double
        Dim SAGENTAMT As Double
        Dim SCLOSEAMT As Double
        Dim SRUNAMT As Double
        Dim SPRIZEAMT As Double
        Dim SBONUSAMT As Double
        Dim SRUNWT As Double

        ' Per-branch totals. They are flushed into a TOTAL row and zeroed when the branch code of
        ' the current result changes, and once more after the last result.
        Dim OVAMT As Double
        Dim OBOOKAMT As Double
        Dim OAGENTAMT As Double
        Dim OCLOSEAMT As Double
        Dim ORUNAMT As Double
        Dim OPRIZEAMT As Double
        Dim OBONUSAMT As Double
        Dim ORUNWT As Double

        Dim CurDate As String

        SStyle = Nothing
        ' Five named styles are added to the grid: yellow for bands and scheme totals, green for
        ' scheme headers, cyan for grand totals, light gray for column headers and branch totals,
        ' and pink for branch names. The Style variables are what the later SetCellStyle calls
        ' pass.
        SStyle = MsfReport.Styles.Add("Yellow")
        SStyle.BackColor = Color.FromArgb(255, 255, 192)
        GStyle = Nothing
        GStyle = MsfReport.Styles.Add("Green")
        GStyle.BackColor = Color.FromArgb(192, 255, 192)
        CStyle = Nothing
        CStyle = MsfReport.Styles.Add("cyan")
        CStyle.BackColor = Color.FromArgb(192, 255, 255)
        LGStyle = Nothing
        LGStyle = MsfReport.Styles.Add("LightGray")
        LGStyle.BackColor = Color.LightGray
        PStyle = Nothing
        PStyle = MsfReport.Styles.Add("Pink")
        PStyle.BackColor = Color.MistyRose

        opSavCode = ""
        ' SKPARAMCONTROL returns text, and Val turns it into a number. An empty or non-numeric
        ' value gives 0 and stops the report with a message, so the SQL below never runs with a
        ' missing code. Example: "" or "abc" gives 0, and the sub exits here.
        opSavCode = SKPARAMCONTROL("SAVINGSBONUSCODE", "ParamLong")
        If Val(opSavCode) = 0 Then
            MsgBox("Please Set SAVINGSBONUSCODE in ParamControl") : Exit Sub
        End If
        SavBonusCode = Val(opSavCode)
        opSavCode = ""
        ' Same check for the prize code. The order of the three checks decides which message the
        ' user sees first when several are unset.
        opSavCode = SKPARAMCONTROL("SAVINGSDIFFCODE", "ParamLong")
        If Val(opSavCode) = 0 Then
            MsgBox("Please Set SAVINGSDIFFCODE in ParamControl") : Exit Sub
        End If
        SavDiffCode = Val(opSavCode)

        opSavCode = ""
        opSavTranLDB = ""
        ' The main savings code. It is stored in savCode rather than a local, and every OPENING,
        ' BOOKING, CLOSING and RUNNING query below selects on it.
        opSavCode = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
        If Val(opSavCode) = 0 Then
            MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Sub
        End If
        savCode = Val(opSavCode)

        ' Collects the checked schemes as a comma-terminated list of numbers. Each item's text
        ' after the first backtick goes through Val, and the ALL entry is skipped. Example: two
        ' checked items ending in "`3" and "`7" give "3,7,". With only ALL checked, or nothing
        ' checked, the list stays empty and no scheme filter is applied.
        TCusCode = ""
        With CboScheme
            For I = 0 To .Items.Count - 1
                If .Items(I).Checked = True Then
                    If Trim(Mid(Trim(.Items(I).Text), 1, 10)) <> "ALL" Then
                        TCusCode = TCusCode & Val(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1))) & ","
                    End If
                End If
            Next
        End With

        ' SELECT INTO cannot create a table that already exists in SQL Server. Both working tables
        ' are therefore cleared before they are recreated, and the Node_ID suffix keeps each
        ' node's copies separate.
        SKCLEAR("SKSavTranAB" & Node_ID, RepTranCon)
        SKCLEAR("SKSavTranColAB" & Node_ID, RepTranCon)

        If ChkDetails.Checked = True Then
            ' WHERE 1=2 makes SELECT INTO create an empty table with savtran's columns plus the
            ' looked-up customer Name, and no rows. The INSERTs at the end of this block then fill
            ' it from both savtran and savtranl with matching column order.
            opSavCode = "select RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,TCusCode,SavNo,Flag,No_Ins,ChqNo,Remarks into  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " from savtran S where 1=2 "
            SKCREATE(opSavCode, TranCon)

            ' Same empty-table trick for the collection working table, which also carries ColFlag.
            opSavCode = "select RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,TCusCode,SavNo,Flag,No_Ins,ChqNo,Remarks,ColFlag into  " & RepTranDB & ".Dbo.SKSavTranColAB" & Node_ID & " from savtran S where 1=2 "
            SKCREATE(opSavCode, TranCon)

            opSavCode = ""
            opSavTranColDB = ""
            opSavTranColLDB = ""

            OpRunMast = " where isnull(de,'') <>'Y' "
            ' The scheme list decides the first filter. When it ends in a comma, the comma is
            ' removed and the list is added both to the four transaction queries and to OpRunMast.
            ' In the other cases only the base conditions apply. Example: "3,7," becomes "3,7" and
            ' adds "schemecode in(3,7)".
            If Trim(TCusCode) = "" Then
                ' Base filters on every transaction query: de not 'Y', AdjtFlag not 'T', and
                ' recdate on or before the to-date. There is no lower date bound, so rows before
                ' the from-date stay in the working table and the opening and running balances can
                ' later be summed from them.
                opSavCode = "select S.RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks from savtran S where isnull(de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                opSavTranLDB = "select S.RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks from savtranl S where isnull(de,'')<>'Y'  and isnull(S.AdjtFlag,'')<>'T' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                ' The collection variants select the same columns plus ColFlag. Unlike the main
                ' queries they receive no customer-code filter below, so the customer test is made
                ' later, when the breakup queries read the table.
                opSavTranColDB = "select S.RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,S.ColFlag from savtran S where isnull(de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                opSavTranColLDB = "select S.RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,S.ColFlag from savtranl S where isnull(de,'')<>'Y'  and isnull(S.AdjtFlag,'')<>'T' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ElseIf Trim(TCusCode) = "0" Then
                opSavCode = "select S.RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks from SavTran S where isnull(de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                opSavTranLDB = "select S.RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks from SavTranl S where isnull(de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                opSavTranColDB = "select S.RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,S.ColFlag from SavTran S where isnull(de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                opSavTranColLDB = "select S.RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,S.ColFlag from SavTranl S where isnull(de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ElseIf Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                ' Removes the trailing comma left by the list loop so the text forms a valid IN
                ' list.
                TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                opSavCode = "select S.RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks from SavTran S where isnull(de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' and schemecode in(" & Trim(TCusCode) & ") and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                opSavTranLDB = "select S.RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks from SavTranl S where isnull(de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' and schemecode in(" & Trim(TCusCode) & ") and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                ' The scheme filter is also put on savmaster. The savno subquery and the account
                ' table then see only accounts of the chosen schemes.
                OpRunMast = OpRunMast & "  and schemecode in(" & Trim(TCusCode) & ") "
                opSavTranColDB = "select S.RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,S.ColFlag from SavTran S where isnull(de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' and schemecode in(" & Trim(TCusCode) & ") and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                opSavTranColLDB = "select S.RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,S.ColFlag from SavTranl S where isnull(de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' and schemecode in(" & Trim(TCusCode) & ") and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Else
                opSavCode = "select S.RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks from SavTran S where isnull(de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                opSavTranLDB = "select S.RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks from SavTranl S where isnull(de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                opSavTranColDB = "select S.RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,S.ColFlag from SavTran S where isnull(de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                opSavTranColLDB = "select S.RecIssNo,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks,S.ColFlag from SavTranl S where isnull(de,'')<>'Y' and isnull(S.AdjtFlag,'')<>'T' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            End If

            ' Branch list, built like the scheme list. The loop starts at index 1 and item 0 is
            ' never added. When item 0 is checked, every other non-ALL item is included, so item 0
            ' selects all branches, though as an explicit list rather than as no filter.
            TCusCode = ""
            With CboBranch
                For I = 1 To .Items.Count - 1
                    If .Items(I).Checked = True Or .Items(0).Checked = True Then
                        If Trim(Mid(Trim(.Items(I).Text), 1, 10)) <> "ALL" Then
                            TCusCode = TCusCode & Val(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1))) & ","
                        End If
                    End If
                Next
            End With
            If Trim(TCusCode) = "" Then
            ElseIf Trim(TCusCode) = "0" Then
            ElseIf Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then

                TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                ' With ChkBranchSavingsOnly ticked, the branch list filters savmaster's branch
                ' column. Transactions are then kept by the account's branch through the savno
                ' subquery. Otherwise it filters the branch column of the transaction rows
                ' themselves, in all four queries.
                If ChkBranchSavingsOnly.Checked = True Then
                    OpRunMast = OpRunMast & " and branch in(" & Trim(TCusCode) & ") "
                Else
                    opSavCode = opSavCode & " and branch in(" & TCusCode & ")"
                    opSavTranLDB = opSavTranLDB & " and branch in(" & TCusCode & ")"
                    opSavTranColDB = opSavTranColDB & " and branch in(" & TCusCode & ")"
                    opSavTranColLDB = opSavTranColLDB & " and branch in(" & TCusCode & ")"
                End If
            Else

            End If

            ' Receipt types are text, so each value is wrapped in quotes. A quote inside the value
            ' is doubled so the literal stays valid. Example: a value A'B becomes 'A''B'.
            TCusCode = ""
            With LstRecdType
                For I = 0 To .Items.Count - 1
                    If .Items(I).Checked = True Then
                        If Trim(Mid(Trim(.Items(I).Text), 1, 10)) <> "ALL" Then
                            TCusCode = TCusCode & "'" & Replace(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1)), "'", "''") & "',"
                        End If
                    End If
                Next
            End With
            If Trim(TCusCode) = "" Then
            ElseIf Trim(TCusCode) = "0" Then
            ElseIf Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                ' The receipt-type filter goes only on savmaster's RecdTypes. It narrows
                ' transactions only through the savno subquery and narrows the account table
                ' directly.
                OpRunMast = OpRunMast & "  and isnull(RecdTypes,'') in(" & Trim(TCusCode) & ") "

            Else

            End If

            ' The main queries keep only rows whose customer code is the savings, bonus or prize
            ' code, for accounts that pass the savmaster filter. A null cuscode counts as 0 and is
            ' therefore dropped.
            opSavCode = opSavCode & " and isnull(cuscode,0) in(" & savCode & "," & SavBonusCode & "," & SavDiffCode & ") and savno in(select distinct savno from savmaster " & OpRunMast & " ) "
            opSavTranLDB = opSavTranLDB & " and isnull(cuscode,0) in(" & savCode & "," & SavBonusCode & "," & SavDiffCode & ") and savno in(select distinct savno from savmaster " & OpRunMast & " ) "

            ' The collection queries keep every customer code but drop zero amounts. They also
            ' require the account to pass the same savmaster filter.
            opSavTranColDB = opSavTranColDB & " and isnull(Amount,0)<>0 and savno in(select distinct savno from savmaster " & OpRunMast & " ) "
            opSavTranColLDB = opSavTranColLDB & " and isnull(Amount,0)<>0 and savno in(select distinct savno from savmaster " & OpRunMast & " ) "

            ' Each working table receives savtran rows first and then savtranl rows. The reports
            ' sum over both, so the insert order does not change any total.
            SKCREATE("Insert into  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " " & opSavCode, TranCon)
            SKCREATE("Insert into  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " " & opSavTranLDB, TranCon)
            SKCREATE("Insert into  " & RepTranDB & ".Dbo.SKSavTranColAB" & Node_ID & " " & opSavTranColDB, TranCon)
            SKCREATE("Insert into  " & RepTranDB & ".Dbo.SKSavTranColAB" & Node_ID & " " & opSavTranColLDB, TranCon)
        Else
            opSavCode = ""
            OpRunMast = " where isnull(de,'') <>'Y' "
            ' TCusCode still holds the scheme list built before the ChkDetails test, so the same
            ' scheme rule is applied here and added to OpRunMast.
            If Trim(TCusCode) = "" Then
                opSavCode = "select (select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode from savtran S where isnull(de,'')<>'Y' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                opSavTranLDB = "select (select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode from savtranl S where isnull(de,'')<>'Y'  and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ElseIf Trim(TCusCode) = "0" Then
                opSavCode = "select (select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode from SavTran S where isnull(de,'')<>'Y' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                opSavTranLDB = "select (select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode from SavTranl S where isnull(de,'')<>'Y' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ElseIf Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                opSavCode = "select (select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode from SavTran S where isnull(de,'')<>'Y' and schemecode in(" & Trim(TCusCode) & ") and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                opSavTranLDB = "select (select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode from SavTranl S where isnull(de,'')<>'Y' and schemecode in(" & Trim(TCusCode) & ") and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                OpRunMast = OpRunMast & "  and schemecode in(" & Trim(TCusCode) & ") "
            Else
                opSavCode = "select (select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode from SavTran S where isnull(de,'')<>'Y' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                opSavTranLDB = "select (select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name,RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode from SavTranl S where isnull(de,'')<>'Y' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            End If

            TCusCode = ""
            With CboBranch
                ' Same branch rule as in the details path. Item 0 checked includes every branch
                ' from index 1 on.
                For I = 1 To .Items.Count - 1
                    If .Items(I).Checked = True Or .Items(0).Checked = True Then
                        If Trim(Mid(Trim(.Items(I).Text), 1, 10)) <> "ALL" Then
                            TCusCode = TCusCode & Val(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1))) & ","
                        End If
                    End If
                Next
            End With
            If Trim(TCusCode) = "" Then
            ElseIf Trim(TCusCode) = "0" Then
            ElseIf Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then

                TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                ' As in the details path, ChkBranchSavingsOnly moves the branch filter onto
                ' savmaster.
                If ChkBranchSavingsOnly.Checked = True Then
                    OpRunMast = OpRunMast & " and branch in(" & Trim(TCusCode) & ") "
                Else
                    opSavCode = opSavCode & " and branch in(" & TCusCode & ")"
                    opSavTranLDB = opSavTranLDB & " and branch in(" & TCusCode & ")"
                End If
            Else
            End If

            TCusCode = ""
            With LstRecdType
                For I = 0 To .Items.Count - 1
                    If .Items(I).Checked = True Then
                        If Trim(Mid(Trim(.Items(I).Text), 1, 10)) <> "ALL" Then
                            ' Receipt types are quoted with embedded quotes doubled, and only
                            ' OpRunMast receives them.
                            TCusCode = TCusCode & "'" & Replace(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1)), "'", "''") & "',"
                        End If
                    End If
                Next
            End With
            If Trim(TCusCode) = "" Then
            ElseIf Trim(TCusCode) = "0" Then
            ElseIf Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                OpRunMast = OpRunMast & "  and isnull(RecdTypes,'') in(" & Trim(TCusCode) & ") "

            Else

            End If

        End If
        ' Builds the account working table by SELECT INTO from five UNION ALL parts, each tagged
        ' in DETAILS. OPENING holds accounts joined before the from-date and not closed before it.
        ' An account can land in several buckets. Example with a range from day 10 to day 20:
        ' joined on day 5 and closed on day 15 gives OPENING and CLOSING; joined on day 12 with no
        ' agent and still open gives SH_BOOKING and RUNNING.
        opSavCode = "select 'OPENING' DETAILS,SavNo,Jdate,Amount,SchemeCode,Cuscode,WeightCash,Branch,Metal into  " & RepTranDB & ".Dbo.SKSavMastAB" & Node_ID & " from savmaster " & OpRunMast & " and Jdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and (isnull(closeddate,'')='' or closeddate>='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "')"
        ' Joins inside the range are split by agentcode: zero or null counts as a shop booking,
        ' and any other value counts as an agent booking (next part).
        opSavCode = opSavCode & " union all select 'SH_BOOKING' DETAILS,SavNo,Jdate,Amount,SchemeCode,Cuscode,WeightCash,Branch,Metal from savmaster " & OpRunMast & " and Jdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(agentcode,0)= 0 "
        opSavCode = opSavCode & " union all select 'AG_BOOKING' DETAILS,SavNo,Jdate,Amount,SchemeCode,Cuscode,WeightCash,Branch,Metal from savmaster " & OpRunMast & " and Jdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(agentcode,0)<>0 "
        ' Accounts whose closeddate falls inside the range, whenever they joined.
        opSavCode = opSavCode & " union all select 'CLOSING' DETAILS,SavNo,Jdate,Amount,SchemeCode,Cuscode,WeightCash,Branch,Metal from savmaster " & OpRunMast & " and closeddate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
        ' Accounts joined by the to-date and not closed by it, with an empty closeddate counting
        ' as still open. These give the running count at the end of the range.
        opSavCode = opSavCode & " union all select 'RUNNING' DETAILS,SavNo,Jdate,Amount,SchemeCode,Cuscode,WeightCash,Branch,Metal from savmaster  " & OpRunMast & " and Jdate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and (isnull(closeddate,'')='' or closeddate>'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')"

        ' The account table is cleared just before SELECT INTO recreates it, for the same reason
        ' as the transaction tables.
        SKCLEAR("SKSavMastAB" & Node_ID, RepTranCon)
        SKCREATE(opSavCode, TranCon)

        ' Sentinel branch code, so the first result read differs from it and opens the first
        ' branch heading. This holds as long as no real branch code equals this value.
        Col = 9999999

        If ChkAbstruct.Checked = True Then
            If CheckBox1.Checked = True Then
                ' With CheckBox1, each branch and scheme gets three kinds of row. Sno 0 is a
                ' name-only header with all counts Null. Sno 1 rows repeat the counts for each
                ' distinct Amount, showing the amount in the name column. Sno 2 is the scheme
                ' total. Ordering by Branch, then SchemeCode, then Sno, keeps each branch together
                ' and header, amount rows and total in that order.
                opSavCode = "select 0 Sno,Branch,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=M.Branch) BranchName,(SELECT SCHEMENAME FROM " & MAINDB & ".Dbo.SCHEME WHERE SCHEMECODE=M.SCHEMECODE) SchemeName,Null Opening,Null Sh_Book,Null Ag_Book,Null Closing,Null Running,SchemeCode from  " & RepTranDB & ".Dbo.SKSavMastAB" & Node_ID & " M group by Branch,SCHEMECODE "
                opSavCode = opSavCode & " union all select 2 Sno,Branch,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=M.Branch) BranchName,'Total' SchemeName,sum(case when isnull(Details,'')='OPENING' then 1 end) Opening,sum(case when isnull(Details,'')='SH_BOOKING' then 1 end) Sh_Book,sum(case when isnull(Details,'')='AG_BOOKING' then 1 end) Ag_Book,sum(case when isnull(Details,'')='CLOSING' then 1 end) Closing,sum(case when isnull(Details,'')='RUNNING' then 1 end) Running,SchemeCode from  " & RepTranDB & ".Dbo.SKSavMastAB" & Node_ID & " M group by Branch,SCHEMECODE "
                opSavCode = opSavCode & " union all select 1 Sno,Branch,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=M.Branch) BranchName,cast(Amount as varchar(50)) SchemeName,sum(case when isnull(Details,'')='OPENING' then 1 end) Opening,sum(case when isnull(Details,'')='SH_BOOKING' then 1 end) Sh_Book,sum(case when isnull(Details,'')='AG_BOOKING' then 1 end) Ag_Book,sum(case when isnull(Details,'')='CLOSING' then 1 end) Closing,sum(case when isnull(Details,'')='RUNNING' then 1 end) Running,SchemeCode from  " & RepTranDB & ".Dbo.SKSavMastAB" & Node_ID & " M group by Branch,Amount,SCHEMECODE"
                opSavCode = opSavCode & " ORDER BY Branch,SCHEMECODE,Sno "
            Else
                ' Without CheckBox1, each branch and scheme pair gives one row with Sno 3. Its
                ' counts come from sum(case ... then 1 end), which yields Null rather than 0 when
                ' no account is in that bucket, so such cells show blank.
                opSavCode = "select 3 Sno,(SELECT SCHEMENAME FROM " & MAINDB & ".Dbo.SCHEME WHERE SCHEMECODE=M.SCHEMECODE) SchemeName,sum(case when isnull(Details,'')='OPENING' then 1 end) Opening,sum(case when isnull(Details,'')='SH_BOOKING' then 1 end) Sh_Book,sum(case when isnull(Details,'')='AG_BOOKING' then 1 end) Ag_Book,sum(case when isnull(Details,'')='CLOSING' then 1 end) Closing,sum(case when isnull(Details,'')='RUNNING' then 1 end) Running,SchemeCode,Branch,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=M.Branch) BranchName from  " & RepTranDB & ".Dbo.SKSavMastAB" & Node_ID & " M group by Branch,SCHEMECODE ORDER BY Branch,SCHEMECODE "
            End If


            ' Runs the abstract query and then resets the count totals. The prize, bonus and
            ' weight totals are not used by the abstract.
            DtSav = SKDATA(opSavCode, TranCon)
            SVAMT = 0
            SBOOKAMT = 0
            SCLOSEAMT = 0
            SRUNAMT = 0
            SAGENTAMT = 0

            OVAMT = 0
            OBOOKAMT = 0
            OCLOSEAMT = 0
            ORUNAMT = 0
            OAGENTAMT = 0

            CurDate = ""
            With MsfReport
                ' Clears the grid and sets eight columns. Row 0 holds the headers for the five
                ' count columns, and columns 6 and 7 stay empty in this section.
                .Clear()
                .Cols.Count = 8
                If .Cols.Count < 8 Then .Cols.Count = 8
                .Rows.Count = 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "SCHEME"
                .Cols(0).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Item(.Row, 1) = "OPENING"
                .Item(.Row, 2) = "SH_BOOK"
                .Item(.Row, 3) = "AG_BOOK"
                .Item(.Row, 4) = "CLOSED"
                .Item(.Row, 5) = "RUNNING"

                .Cols(0).Width = 250
                .Cols(1).Width = 110
                .Cols(2).Width = 100
                .Cols(3).Width = 100
                .Cols(4).Width = 100
                .Cols(5).Width = 100
                .Cols(6).Width = 110
                .Cols(7).Width = 100


                R = 0
                CurDate = ""
                Do While DtSav.Read
                    ' On the first result read, a yellow band row shows the from-date and to-date.
                    ' If the query returns no rows, the band and both totals are skipped and the
                    ' grid holds only the header row.
                    If R = 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "RUNNING DETAILS"
                        .Item(.Row, 1) = Format(DtpFrDate.Value, "dd/MMM/yyyy")
                        .Item(.Row, 2) = Format(DtpToDate.Value, "dd/MMM/yyyy")
                        For C As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, C, SStyle)
                        Next
                    End If
                    ' A change of branch code closes the previous branch. Its TOTAL row is written
                    ' only when some branch total is non-zero, which is why no TOTAL appears
                    ' before the first branch, where all totals are still 0. A pink branch-name
                    ' row then starts the new group.
                    If Val(Col) <> Val(DtSav!Branch & "") Then
                        If Val(OVAMT) <> 0 Or Val(OBOOKAMT) <> 0 Or Val(OAGENTAMT) <> 0 Or Val(ORUNAMT) <> 0 Or Val(OCLOSEAMT) <> 0 Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 0) = "TOTAL"
                            If Val(OVAMT) <> 0 Then .Item(.Row, 1) = Format(Val(OVAMT), "0")
                            If Val(OBOOKAMT) <> 0 Then .Item(.Row, 2) = Format(Val(OBOOKAMT), "0")
                            If Val(OAGENTAMT) <> 0 Then .Item(.Row, 3) = Format(Val(OAGENTAMT), "0")
                            If Val(OCLOSEAMT) <> 0 Then .Item(.Row, 4) = Format(Val(OCLOSEAMT), "0")
                            If Val(ORUNAMT) <> 0 Then .Item(.Row, 5) = Format(Val(ORUNAMT), "0")
                            For C As Integer = 0 To .Cols.Count - 1
                                .SetCellStyle(.Row, C, LGStyle)
                            Next

                            OVAMT = 0
                            OBOOKAMT = 0
                            OCLOSEAMT = 0
                            ORUNAMT = 0
                            OAGENTAMT = 0
                        End If
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = Trim(DtSav!BranchName)
                        ' Remembers the branch of this group. Results must arrive ordered by
                        ' branch, as both abstract queries do, or the same branch would be split
                        ' into several headed groups.
                        Col = Val(DtSav!Branch & "")
                        For C As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, C, PStyle)
                        Next
                    End If

                    opSavCode = ""
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1

                    ' Each result becomes one grid row, with its scheme name or, for CheckBox1
                    ' amount rows, the amount text in column 0. The counts are written as
                    ' returned, with Null shown as blank.
                    .Item(.Row, 0) = Trim(DtSav!SchemeName)
                    opSavCode = Trim(DtSav!Opening & "")
                    .Item(.Row, 1) = Trim(opSavCode)
                    ' Only scheme totals (Sno 2) or single scheme rows (Sno 3) feed the totals, so
                    ' amount rows and headers are not counted twice. Example: a scheme with 3
                    ' openings at amount 1000 and 2 at amount 2000 gives Sno 1 rows of 3 and 2 and
                    ' a Sno 2 row of 5, and only 5 is added.
                    If Val(DtSav!Sno & "") = 2 Or Val(DtSav!Sno & "") = 3 Then
                        SVAMT = SVAMT + Val(opSavCode)
                        OVAMT = OVAMT + Val(opSavCode)
                    End If


                    opSavCode = Trim(DtSav!Sh_Book & "")
                    .Item(.Row, 2) = Trim(opSavCode)
                    If Val(DtSav!Sno & "") = 2 Or Val(DtSav!Sno & "") = 3 Then
                        SBOOKAMT = SBOOKAMT + Val(opSavCode)
                        OBOOKAMT = OBOOKAMT + Val(opSavCode)
                    End If

                    opSavCode = Trim(DtSav!Ag_Book & "")
                    .Item(.Row, 3) = Trim(opSavCode)
                    If Val(DtSav!Sno & "") = 2 Or Val(DtSav!Sno & "") = 3 Then
                        SAGENTAMT = SAGENTAMT + Val(opSavCode)
                        OAGENTAMT = OAGENTAMT + Val(opSavCode)
                    End If

                    opSavCode = Trim(DtSav!Closing & "")
                    .Item(.Row, 4) = Trim(opSavCode)
                    If Val(DtSav!Sno & "") = 2 Or Val(DtSav!Sno & "") = 3 Then
                        SCLOSEAMT = SCLOSEAMT + Val(opSavCode)
                        OCLOSEAMT = OCLOSEAMT + Val(opSavCode)
                    End If

                    opSavCode = Trim(DtSav!Running & "")
                    .Item(.Row, 5) = Trim(opSavCode)
                    If Val(DtSav!Sno & "") = 2 Or Val(DtSav!Sno & "") = 3 Then
                        SRUNAMT = SRUNAMT + Val(opSavCode)
                        ORUNAMT = ORUNAMT + Val(opSavCode)
                    End If


                    ' Header rows (Sno 0) get a green first cell, and scheme total rows (Sno 2)
                    ' are yellow across. Amount rows and Sno 3 rows keep the default style.
                    If Val(DtSav!Sno & "") = 0 Then
                        .SetCellStyle(.Row, 0, GStyle)
                    ElseIf Val(DtSav!Sno & "") = 2 Then
                        For C As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, C, SStyle)
                        Next
                    End If
                    opSavCode = ""
                    R = R + 1
                Loop

                ' Flushes the last branch's TOTAL, because the loop only writes a branch total
                ' when the next branch begins. Counts are shown with format "0", and zero totals
                ' stay blank.
                If Val(OVAMT) <> 0 Or Val(OBOOKAMT) <> 0 Or Val(OAGENTAMT) <> 0 Or Val(ORUNAMT) <> 0 Or Val(OCLOSEAMT) <> 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "TOTAL"

                    If Val(OVAMT) <> 0 Then .Item(.Row, 1) = Format(Val(OVAMT), "0")
                    If Val(OBOOKAMT) <> 0 Then .Item(.Row, 2) = Format(Val(OBOOKAMT), "0")
                    If Val(OAGENTAMT) <> 0 Then .Item(.Row, 3) = Format(Val(OAGENTAMT), "0")
                    If Val(OCLOSEAMT) <> 0 Then .Item(.Row, 4) = Format(Val(OCLOSEAMT), "0")
                    If Val(ORUNAMT) <> 0 Then .Item(.Row, 5) = Format(Val(ORUNAMT), "0")
                    For C As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, C, LGStyle)
                    Next

                    OVAMT = 0
                    OBOOKAMT = 0
                    OCLOSEAMT = 0
                    ORUNAMT = 0
                    OAGENTAMT = 0


                End If
                ' Grand TOTAL over all branches in cyan. It is written only when some count is
                ' non-zero.
                If Val(SVAMT) <> 0 Or Val(SBOOKAMT) <> 0 Or Val(SAGENTAMT) <> 0 Or Val(SRUNAMT) <> 0 Or Val(SCLOSEAMT) <> 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "TOTAL"

                    If Val(SVAMT) <> 0 Then .Item(.Row, 1) = Format(Val(SVAMT), "0")
                    If Val(SBOOKAMT) <> 0 Then .Item(.Row, 2) = Format(Val(SBOOKAMT), "0")
                    If Val(SAGENTAMT) <> 0 Then .Item(.Row, 3) = Format(Val(SAGENTAMT), "0")
                    If Val(SCLOSEAMT) <> 0 Then .Item(.Row, 4) = Format(Val(SCLOSEAMT), "0")
                    If Val(SRUNAMT) <> 0 Then .Item(.Row, 5) = Format(Val(SRUNAMT), "0")

                    For C As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, C, CStyle)
                    Next

                    SVAMT = 0
                    SBOOKAMT = 0
                    SCLOSEAMT = 0
                    SRUNAMT = 0
                    SAGENTAMT = 0
                    R = R + 1

                End If
            End With
        End If

        ' The amount sections read the working transaction tables, which are filled only when
        ' ChkDetails is ticked, so without it the report ends after the abstract.
        If Not ChkDetails.Checked = True Then
            Exit Sub
        End If

        ' Amount query over the working table, one UNION ALL part per column of the grid. OPENING
        ' nets receipts ('R') against issues for savings-code rows dated before the from-date.
        ' Example: receipts of 5000 and issues of 1200 before the range give an opening of 3800.
        ' Each part is grouped by scheme, WeightCash, Branch and Metal, so one scheme can return
        ' several rows per kind.
        opSavCode = "select 'OPENING' DETAILS,sum(case when reciss='R' then Amount else -amount end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=T.Branch) BranchName from  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
        opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode & " group by t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName"
        ' BOOKING sums only receipts dated inside the range. Issues there count as 0, not as
        ' negatives.
        opSavCode = opSavCode & " union all select 'BOOKING' DETAILS,sum(case when reciss='R' then Amount else 0 end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=T.Branch) BranchName from   " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
        ' CLOSING sums only issues ('I') of the savings code inside the range.
        opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode & " group by t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName union all select 'CLOSING' DETAILS,sum(case when reciss='I' then Amount else 0 end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=T.Branch) BranchName from  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
        opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode & " group by t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName "
        ' PRIZE and BONUS take rows of the prize and bonus customer codes inside the range. They
        ' net issues minus receipts, the reverse sign of the opening and running parts.
        opSavCode = opSavCode & " union all select 'PRIZE' DETAILS,sum(case when reciss='I' then Amount else -Amount end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=T.Branch) BranchName from   " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
        opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & SavDiffCode & " group by t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName "
        opSavCode = opSavCode & " union all select 'BONUS' DETAILS,sum(case when reciss='I' then Amount else -Amount end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=T.Branch) BranchName from   " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
        opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & SavBonusCode & " group by t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName "
        ' RUNNWT nets Weight rather than Amount, receipts minus issues, up to the to-date. It
        ' shares the Amount column name so one reader field serves every kind.
        opSavCode = opSavCode & " union all select 'RUNNWT' DETAILS,sum(case when reciss='R' then Weight else -Weight end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=T.Branch) BranchName from  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T  inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode & " group by t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName "
        ' RUNNING nets all savings-code amounts up to the to-date. The closing ORDER BY sorts the
        ' whole union by branch and then scheme, which the grouping in the loop depends on.
        opSavCode = opSavCode & " union all select 'RUNNING' DETAILS,sum(case when reciss='R' then Amount else -amount end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal,(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=T.Branch) BranchName from  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
        opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode & " group by t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName order by branch,t.schemecode"

        DtSav = SKDATA(opSavCode, TranCon)
        SVAMT = 0
        SBOOKAMT = 0
        SCLOSEAMT = 0
        SRUNAMT = 0
        SBONUSAMT = 0
        SPRIZEAMT = 0
        SRUNWT = 0

        OVAMT = 0
        OBOOKAMT = 0
        OCLOSEAMT = 0
        ORUNAMT = 0
        OBONUSAMT = 0
        OPRIZEAMT = 0
        ORUNWT = 0

        ' The branch sentinel is reset so the first amount result opens a new branch group, even
        ' when it is the same branch the abstract ended with.
        Col = 9999999
        CurDate = ""
        With MsfReport
            R = 0
            CurDate = ""
            opSavCode = ""
            ' With the abstract drawn above, two empty rows separate it from the amount section.
            If ChkAbstruct.Checked = True Then
                .Rows.Count = .Rows.Count + 2
            End If
            Do While DtSav.Read
                ' On the first result read, a light gray header row gives the eight amount column
                ' names. A yellow band with the date range follows.
                If R = 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    If .Cols.Count < 8 Then .Cols.Count = 8
                    .Item(.Row, 0) = "SCHEME"
                    .Item(.Row, 1) = "OPENING"
                    .Item(.Row, 2) = "COLLECTION"
                    .Item(.Row, 3) = "PRIZE"
                    .Item(.Row, 4) = "BONUS"
                    .Item(.Row, 5) = "CLOSED"
                    .Item(.Row, 6) = "RUNNING"
                    .Item(.Row, 7) = "BAL_WEIGHT"

                    .Cols(0).Width = 250
                    .Cols(1).Width = 110
                    .Cols(2).Width = 100
                    .Cols(3).Width = 100
                    .Cols(4).Width = 100
                    .Cols(5).Width = 100
                    .Cols(6).Width = 110
                    .Cols(7).Width = 100

                    For C As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, C, LGStyle)
                    Next

                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "AMOUNT DETAILS"
                    .Item(.Row, 1) = Format(DtpFrDate.Value, "dd/MMM/yyyy")
                    .Item(.Row, 2) = Format(DtpToDate.Value, "dd/MMM/yyyy")
                    For C As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, C, SStyle)
                    Next
                End If

                opSavCode = ""
                ' Branch change works as in the abstract, but totals use two decimals and weight
                ' uses three. CurDate is cleared so the first scheme of the new branch opens its
                ' own row, even if its code matches the last scheme of the previous branch.
                If Val(Col) <> Val(DtSav!Branch & "") Then
                    If Val(OVAMT) <> 0 Or Val(OBOOKAMT) <> 0 Or Val(ORUNAMT) <> 0 Or Val(OCLOSEAMT) <> 0 Or Val(OBONUSAMT) <> 0 Or Val(OPRIZEAMT) <> 0 Or Val(ORUNWT) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "TOTAL"
                        If Val(OVAMT) <> 0 Then .Item(.Row, 1) = Format(Val(OVAMT), "0.00")
                        If Val(OBOOKAMT) <> 0 Then .Item(.Row, 2) = Format(Val(OBOOKAMT), "0.00")
                        If Val(OPRIZEAMT) <> 0 Then .Item(.Row, 3) = Format(Val(OPRIZEAMT), "0.00")
                        If Val(OBONUSAMT) <> 0 Then .Item(.Row, 4) = Format(Val(OBONUSAMT), "0.00")
                        If Val(OCLOSEAMT) <> 0 Then .Item(.Row, 5) = Format(Val(OCLOSEAMT), "0.00")
                        If Val(ORUNAMT) <> 0 Then .Item(.Row, 6) = Format(Val(ORUNAMT), "0.00")
                        If Val(ORUNWT) <> 0 Then .Item(.Row, 7) = Format(Val(ORUNWT), "0.000")

                        For C As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, C, LGStyle)
                        Next
                        OVAMT = 0
                        OBOOKAMT = 0
                        OCLOSEAMT = 0
                        ORUNAMT = 0
                        ORUNWT = 0
                        OBONUSAMT = 0
                        OPRIZEAMT = 0
                    End If
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = Trim(DtSav!BranchName)
                    Col = Val(DtSav!Branch & "")
                    CurDate = ""
                    For C As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, C, PStyle)
                    Next
                End If

                ' CurDate holds the scheme code of the current grid row here, not a date. A new
                ' grid row starts when the scheme code changes or a new branch begins, and a
                ' DBNull code counts as an empty string.
                If Not DtSav!SchemeCode Is DBNull.Value Then opSavCode = DtSav!SchemeCode
                If Trim(CurDate) <> Trim(opSavCode) Then
                    CurDate = opSavCode
                    opSavCode = ""
                    If Not DtSav!SchemeName Is DBNull.Value Then opSavCode = DtSav!SchemeName
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = Trim(opSavCode)
                End If
                opSavCode = ""
                If Not DtSav!Details Is DBNull.Value Then opSavCode = DtSav!Details
                ' Each kind adds its amount into the matching cell of the current scheme row
                ' instead of overwriting it. Several results per scheme (one per WeightCash, Metal
                ' pair) thus merge. Example: openings of 1500.00 and 2500.00 for one scheme show
                ' 4000.00. Val of a blank cell is 0, so the first addition starts from zero.
                If UCase(Trim(opSavCode)) = "OPENING" Then
                    opSavCode = ""
                    If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                    .Item(.Row, 1) = Format(Val(.Item(.Row, 1)) + Val(opSavCode), "0.00")
                    SVAMT = SVAMT + Val(opSavCode)
                    OVAMT = OVAMT + Val(opSavCode)
                ElseIf UCase(Trim(opSavCode)) = "BOOKING" Then
                    opSavCode = ""
                    If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                    .Item(.Row, 2) = Format(Val(.Item(.Row, 2)) + Val(opSavCode), "0.00")
                    SBOOKAMT = SBOOKAMT + Val(opSavCode)
                    OBOOKAMT = OBOOKAMT + Val(opSavCode)
                ElseIf UCase(Trim(opSavCode)) = "PRIZE" Then
                    opSavCode = ""
                    If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                    .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(opSavCode), "0.00")
                    SPRIZEAMT = SPRIZEAMT + Val(opSavCode)
                    OPRIZEAMT = OPRIZEAMT + Val(opSavCode)
                ElseIf UCase(Trim(opSavCode)) = "BONUS" Then
                    opSavCode = ""
                    If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                    .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(opSavCode), "0.00")
                    SBONUSAMT = SBONUSAMT + Val(opSavCode)
                    OBONUSAMT = OBONUSAMT + Val(opSavCode)
                ElseIf UCase(Trim(opSavCode)) = "CLOSING" Then
                    opSavCode = ""
                    If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                    .Item(.Row, 5) = Format(Val(.Item(.Row, 5)) + Val(opSavCode), "0.00")
                    SCLOSEAMT = SCLOSEAMT + Val(opSavCode)
                    OCLOSEAMT = OCLOSEAMT + Val(opSavCode)
                ElseIf UCase(Trim(opSavCode)) = "RUNNING" Then
                    opSavCode = ""
                    If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                    .Item(.Row, 6) = Format(Val(.Item(.Row, 6)) + Val(opSavCode), "0.00")
                    SRUNAMT = SRUNAMT + Val(opSavCode)
                    ORUNAMT = ORUNAMT + Val(opSavCode)
                ElseIf UCase(Trim(opSavCode)) = "RUNNWT" Then
                    opSavCode = ""
                    If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.000")
                    .Item(.Row, 7) = Format(Val(.Item(.Row, 7)) + Val(opSavCode), "0.000")
                    SRUNWT = SRUNWT + Val(opSavCode)
                    ORUNWT = ORUNWT + Val(opSavCode)
                End If
                opSavCode = ""
                R = R + 1
            Loop
            ' Flushes the last branch's amount TOTAL. Weight is shown with three decimals in
            ' column 7.
            If Val(OVAMT) <> 0 Or Val(OBOOKAMT) <> 0 Or Val(ORUNAMT) <> 0 Or Val(OCLOSEAMT) <> 0 Or Val(OBONUSAMT) <> 0 Or Val(OPRIZEAMT) <> 0 Or Val(ORUNWT) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "TOTAL"
                If Val(OVAMT) <> 0 Then .Item(.Row, 1) = Format(Val(OVAMT), "0.00")
                If Val(OBOOKAMT) <> 0 Then .Item(.Row, 2) = Format(Val(OBOOKAMT), "0.00")
                If Val(OPRIZEAMT) <> 0 Then .Item(.Row, 3) = Format(Val(OPRIZEAMT), "0.00")
                If Val(OBONUSAMT) <> 0 Then .Item(.Row, 4) = Format(Val(OBONUSAMT), "0.00")
                If Val(OCLOSEAMT) <> 0 Then .Item(.Row, 5) = Format(Val(OCLOSEAMT), "0.00")
                If Val(ORUNAMT) <> 0 Then .Item(.Row, 6) = Format(Val(ORUNAMT), "0.00")
                If Val(ORUNWT) <> 0 Then .Item(.Row, 7) = Format(Val(ORUNWT), "0.000")

                For C As Integer = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, C, LGStyle)
                Next
                OVAMT = 0
                OBOOKAMT = 0
                OCLOSEAMT = 0
                ORUNAMT = 0
                ORUNWT = 0
                OBONUSAMT = 0
                OPRIZEAMT = 0
            End If

            ' Grand amount TOTAL for all branches in cyan. The S totals are then zeroed, so the
            ' breakups that follow start clean.
            If Val(SVAMT) <> 0 Or Val(SBOOKAMT) <> 0 Or Val(SRUNAMT) <> 0 Or Val(SCLOSEAMT) <> 0 Or Val(SBONUSAMT) <> 0 Or Val(SPRIZEAMT) <> 0 Or Val(SRUNWT) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "TOTAL"
                If Val(SVAMT) <> 0 Then .Item(.Row, 1) = Format(Val(SVAMT), "0.00")
                If Val(SBOOKAMT) <> 0 Then .Item(.Row, 2) = Format(Val(SBOOKAMT), "0.00")
                If Val(SPRIZEAMT) <> 0 Then .Item(.Row, 3) = Format(Val(SPRIZEAMT), "0.00")
                If Val(SBONUSAMT) <> 0 Then .Item(.Row, 4) = Format(Val(SBONUSAMT), "0.00")
                If Val(SCLOSEAMT) <> 0 Then .Item(.Row, 5) = Format(Val(SCLOSEAMT), "0.00")
                If Val(SRUNAMT) <> 0 Then .Item(.Row, 6) = Format(Val(SRUNAMT), "0.00")
                If Val(SRUNWT) <> 0 Then .Item(.Row, 7) = Format(Val(SRUNWT), "0.000")
                For C As Integer = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, C, CStyle)
                Next
                SVAMT = 0
                SBOOKAMT = 0
                SCLOSEAMT = 0
                SRUNAMT = 0
                SRUNWT = 0
                SBONUSAMT = 0
                SPRIZEAMT = 0
                R = R + 1
            End If
            ' Answering Yes adds the collection breakup by flag, in which the booking column is
            ' split into one column per flag description.
            If MsgBox("Collection BreakUp", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "J.Smith") = MsgBoxResult.Yes Then


                ' Leaves two empty rows and then opens the breakup header row. CNTROW keeps its
                ' row index, because the booking loop later looks up flag columns by header text
                ' there.
                .Rows.Count = .Rows.Count + 2
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "SCHEME"
                .Item(.Row, 1) = "OPENING"
                Dim M As Integer = 1, CNTROW As Integer

                CNTROW = .Row
                SKCLEAR("SKSavTranColAB1" & Node_ID, RepTranCon)
                ' Lists the flag descriptions that occur in collections inside the range. Non-MULT
                ' rows must carry the savings code, and MULT rows must carry any other code. UNION
                ' removes duplicates, and the list is sorted by description.
                opSavCode = "select (select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=T.Flag) Flags from   " & RepTranDB & ".Dbo.SKSavTranColAB" & Node_ID & " T "
                opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(ColFlag,'') not in('MULT') and cuscode=" & savCode & " group by T.Flag "
                opSavCode = opSavCode & " Union "
                opSavCode = opSavCode & " select (select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=T.Flag) Flags from   " & RepTranDB & ".Dbo.SKSavTranColAB" & Node_ID & " T "
                opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(ColFlag,'') in('MULT') and cuscode<>" & savCode & " group by T.Flag "
                opSavCode = opSavCode & "  Order by Flags"
                DtSav = SKDATA(opSavCode, TranCon)
                R = 0


                ' Each flag description takes the next header cell from column 2 on, and the grid
                ' gains a column when one is missing. M ends as the index of the last flag column.
                ' Example: two flags give M = 3, with flags in columns 2 and 3.
                Do While DtSav.Read
                    M = M + 1
                    If .Cols.Count - 1 < M Then .Cols.Count = .Cols.Count + 1

                    .Item(.Row, M) = Trim(DtSav!Flags & "")
                    R = R + 1
                Loop
                ' With no flags found, M is set to 2 and the default headers are written, with
                ' COLLECTION in column 2. The amount columns then sit at M+1 to M+5, the same
                ' layout as the amount section.
                If R = 0 Then
                    M = 2
                    .Item(.Row, 2) = "COLLECTION"
                    .Item(.Row, 3) = "PRIZE"
                    .Item(.Row, 4) = "BONUS"
                    .Item(.Row, 5) = "CLOSED"
                    .Item(.Row, 6) = "RUNNING"
                    .Item(.Row, 7) = "BAL_WEIGHT"
                Else
                    ' With flags, PRIZE, BONUS, CLOSED, RUNNING and BAL_WEIGHT follow the last
                    ' flag at M+1 to M+5, adding columns as needed. Example: M = 3 puts BAL_WEIGHT
                    ' in column 8 and raises the count from 8 to 9.
                    If .Cols.Count - 1 < M + 1 Then .Cols.Count = .Cols.Count + 1
                    .Item(.Row, M + 1) = "PRIZE"
                    If .Cols.Count - 1 < M + 2 Then .Cols.Count = .Cols.Count + 1
                    .Item(.Row, M + 2) = "BONUS"
                    If .Cols.Count - 1 < M + 3 Then .Cols.Count = .Cols.Count + 1
                    .Item(.Row, M + 3) = "CLOSED"
                    If .Cols.Count - 1 < M + 4 Then .Cols.Count = .Cols.Count + 1
                    .Item(.Row, M + 4) = "RUNNING"
                    If .Cols.Count - 1 < M + 5 Then .Cols.Count = .Cols.Count + 1
                    .Item(.Row, M + 5) = "BAL_WEIGHT"
                End If

                For C As Integer = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, C, LGStyle)
                Next

                ' Same kinds as the amount query, except BOOKING now comes from the collection
                ' table, split by flag description. Every other part returns a Null flag.
                opSavCode = "select Null Flags,'OPENING' DETAILS,sum(case when reciss='R' then Amount else -amount end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal from  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
                opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode & " group by t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName"
                opSavCode = opSavCode & " union all select (select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=T.Flag) Flags,'BOOKING' DETAILS,sum(case when reciss='R' then Amount else 0 end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal from   " & RepTranDB & ".Dbo.SKSavTrancolAB" & Node_ID & " T "
                opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(ColFlag,'') not in('MULT') and cuscode=" & savCode & " group by T.Flag,t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName "

                ' MULT collections under other customer codes count as booking with issues minus
                ' receipts, in the same flag-split column as ordinary receipts.
                opSavCode = opSavCode & " union all select (select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=T.Flag) Flags,'BOOKING' DETAILS,sum(case when reciss='I' then Amount else -Amount end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal from " & RepTranDB & ".Dbo.SKSavTrancolAB" & Node_ID & " T "
                opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(ColFlag,'') in('MULT') and cuscode<>" & savCode & " group by T.Flag,t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName "

                opSavCode = opSavCode & " union all select Null Flags,'CLOSING' DETAILS,sum(case when reciss='I' then Amount else 0 end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal from  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
                opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode & " group by t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName "
                opSavCode = opSavCode & " union all select Null Flags,'PRIZE' DETAILS,sum(case when reciss='I' then Amount else -Amount end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal from   " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
                opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & SavDiffCode & " group by t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName "
                opSavCode = opSavCode & " union all select Null Flags,'BONUS' DETAILS,sum(case when reciss='I' then Amount else -Amount end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal from   " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
                opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & SavBonusCode & " group by t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName "
                opSavCode = opSavCode & " union all select Null Flags,'RUNNWT' DETAILS,sum(case when reciss='R' then Weight else -Weight end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal from  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T  inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode & " group by t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName "
                opSavCode = opSavCode & " union all select Null Flags,'RUNNING' DETAILS,sum(case when reciss='R' then Amount else -amount end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal from  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
                ' Sorted by scheme only, with no branch grouping. Results for one scheme from
                ' every branch are added into a single row.
                opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode & " group by t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName order by t.schemecode"


                DtSav = SKDATA(opSavCode, TranCon)
                SVAMT = 0
                SBOOKAMT = 0
                SCLOSEAMT = 0
                SRUNAMT = 0
                SBONUSAMT = 0
                SPRIZEAMT = 0
                SRUNWT = 0

                CurDate = ""

                R = 0
                CurDate = ""
                opSavCode = ""

                Do While DtSav.Read
                    ' On the first result read, a yellow AMOUNT DETAILS band opens this section.
                    ' No branch rows are drawn here.
                    If R = 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "AMOUNT DETAILS"
                        For C As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, C, SStyle)
                        Next
                    End If

                    opSavCode = ""
                    If Not DtSav!SchemeCode Is DBNull.Value Then opSavCode = DtSav!SchemeCode
                    ' A new grid row starts whenever the scheme code differs from the previous
                    ' result, so each scheme's results accumulate into one row.
                    If Trim(CurDate) <> Trim(opSavCode) Then
                        CurDate = opSavCode
                        opSavCode = ""
                        If Not DtSav!SchemeName Is DBNull.Value Then opSavCode = DtSav!SchemeName
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = Trim(opSavCode)
                    End If

                    ''Amt Details Start
                    opSavCode = ""
                    If Not DtSav!Details Is DBNull.Value Then opSavCode = DtSav!Details
                    If UCase(Trim(opSavCode)) = "OPENING" Then
                        opSavCode = ""
                        If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                        .Item(.Row, 1) = Format(Val(.Item(.Row, 1)) + Val(opSavCode), "0.00")
                        SVAMT = SVAMT + Val(opSavCode)

                    ElseIf UCase(Trim(opSavCode)) = "BOOKING" Then
                        ' With flag columns present, the result's flag description is compared
                        ' with each header cell in CNTROW from column 2 on. The amount is added
                        ' wherever the text matches, case-insensitively.
                        If M > 2 Then
                            For col1 As Integer = 2 To .Cols.Count - 1
                                If UCase(Trim(.Item(CNTROW, col1) & "")) = UCase(Trim(DtSav!Flags & "")) Then
                                    opSavCode = ""
                                    If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                                    .Item(.Row, col1) = Format(Val(.Item(.Row, col1)) + Val(opSavCode), "0.00")
                                    SBOOKAMT = SBOOKAMT + Val(opSavCode)
                                End If
                            Next
                        Else
                            ' With at most one flag column (M = 2), every booking amount goes into
                            ' column 2 whatever its flag.
                            opSavCode = ""
                            If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                            .Item(.Row, 2) = Format(Val(.Item(.Row, 2)) + Val(opSavCode), "0.00")
                            SBOOKAMT = SBOOKAMT + Val(opSavCode)
                        End If

                    ElseIf UCase(Trim(opSavCode)) = "PRIZE" Then
                        opSavCode = ""
                        If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                        ' Prize, bonus, closing, running and weight are placed relative to M, so
                        ' they follow however many flag columns were added.
                        .Item(.Row, M + 1) = Format(Val(.Item(.Row, M + 1)) + Val(opSavCode), "0.00")
                        SPRIZEAMT = SPRIZEAMT + Val(opSavCode)

                    ElseIf UCase(Trim(opSavCode)) = "BONUS" Then
                        opSavCode = ""
                        If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                        .Item(.Row, M + 2) = Format(Val(.Item(.Row, M + 2)) + Val(opSavCode), "0.00")
                        SBONUSAMT = SBONUSAMT + Val(opSavCode)

                    ElseIf UCase(Trim(opSavCode)) = "CLOSING" Then
                        opSavCode = ""
                        If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                        .Item(.Row, M + 3) = Format(Val(.Item(.Row, M + 3)) + Val(opSavCode), "0.00")
                        SCLOSEAMT = SCLOSEAMT + Val(opSavCode)

                    ElseIf UCase(Trim(opSavCode)) = "RUNNING" Then
                        opSavCode = ""
                        If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                        .Item(.Row, M + 4) = Format(Val(.Item(.Row, M + 4)) + Val(opSavCode), "0.00")
                        SRUNAMT = SRUNAMT + Val(opSavCode)
                    ElseIf UCase(Trim(opSavCode)) = "RUNNWT" Then
                        opSavCode = ""
                        If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.000")
                        .Item(.Row, M + 5) = Format(Val(.Item(.Row, M + 5)) + Val(opSavCode), "0.000")
                        SRUNWT = SRUNWT + Val(opSavCode)

                    End If
                    ''Amt Details End
                    opSavCode = ""
                    R = R + 1
                Loop

                ' The breakup query is run again for the TOTAL row. This time every result is
                ' added into one row, giving the column sums across all schemes.
                opSavCode = "select Null Flags,'OPENING' DETAILS,sum(case when reciss='R' then Amount else -amount end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal from  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
                opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode & " group by t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName"
                opSavCode = opSavCode & " union all select (select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=T.Flag) Flags,'BOOKING' DETAILS,sum(case when reciss='R' then Amount else 0 end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal from   " & RepTranDB & ".Dbo.SKSavTranColAB" & Node_ID & " T "
                opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(ColFlag,'') not in('MULT') and cuscode=" & savCode & " group by T.Flag,t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName "

                opSavCode = opSavCode & " union all select (select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=T.Flag) Flags,'BOOKING' DETAILS,sum(case when reciss='I' then Amount else -amount end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal from   " & RepTranDB & ".Dbo.SKSavTranColAB" & Node_ID & " T "
                opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(ColFlag,'') in('MULT') and cuscode<>" & savCode & " group by T.Flag,t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName "
                opSavCode = opSavCode & " union all select Null Flags,'CLOSING' DETAILS,sum(case when reciss='I' then Amount else 0 end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal from  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
                opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode & " group by t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName "
                opSavCode = opSavCode & " union all select Null Flags,'PRIZE' DETAILS,sum(case when reciss='I' then Amount else -Amount end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal from   " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
                opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & SavDiffCode & " group by t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName "
                opSavCode = opSavCode & " union all select Null Flags,'BONUS' DETAILS,sum(case when reciss='I' then Amount else -Amount end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal from   " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
                opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & SavBonusCode & " group by t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName "
                opSavCode = opSavCode & " union all select Null Flags,'RUNNWT' DETAILS,sum(case when reciss='R' then Weight else -Weight end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal from  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T  inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode & " group by t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName "
                opSavCode = opSavCode & " union all select Null Flags,'RUNNING' DETAILS,sum(case when reciss='R' then Amount else -amount end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal from  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
                opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode & " group by t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName order by t.schemecode"
                DtSav = SKDATA(opSavCode, TranCon)


                ' The single TOTAL row is added before the loop. Each result adds into its cells,
                ' and the row is styled cyan once the loop ends.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                Do While DtSav.Read
                    .Item(.Row, 0) = "TOTAL"
                    opSavCode = ""
                    If Not DtSav!Details Is DBNull.Value Then opSavCode = DtSav!Details
                    If UCase(Trim(opSavCode)) = "OPENING" Then
                        opSavCode = ""
                        If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                        .Item(.Row, 1) = Format(Val(.Item(.Row, 1)) + Val(opSavCode), "0.00")
                        SVAMT = SVAMT + Val(opSavCode)

                    ElseIf UCase(Trim(opSavCode)) = "BOOKING" Then
                        ' Flag columns are matched against the header row exactly as in the scheme
                        ' rows, so each total lines up under its flag.
                        If M > 2 Then
                            For col1 As Integer = 2 To .Cols.Count - 1
                                If UCase(Trim(.Item(CNTROW, col1) & "")) = UCase(Trim(DtSav!Flags & "")) Then
                                    opSavCode = ""
                                    If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                                    .Item(.Row, col1) = Format(Val(.Item(.Row, col1)) + Val(opSavCode), "0.00")
                                    SBOOKAMT = SBOOKAMT + Val(opSavCode)

                                End If
                            Next
                        Else
                            opSavCode = ""
                            If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                            .Item(.Row, 2) = Format(Val(.Item(.Row, 2)) + Val(opSavCode), "0.00")
                            SBOOKAMT = SBOOKAMT + Val(opSavCode)

                        End If
                    ElseIf UCase(Trim(opSavCode)) = "PRIZE" Then
                        opSavCode = ""
                        If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                        .Item(.Row, M + 1) = Format(Val(.Item(.Row, M + 1)) + Val(opSavCode), "0.00")
                        SPRIZEAMT = SPRIZEAMT + Val(opSavCode)

                    ElseIf UCase(Trim(opSavCode)) = "BONUS" Then
                        opSavCode = ""
                        If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                        .Item(.Row, M + 2) = Format(Val(.Item(.Row, M + 2)) + Val(opSavCode), "0.00")
                        SBONUSAMT = SBONUSAMT + Val(opSavCode)

                    ElseIf UCase(Trim(opSavCode)) = "CLOSING" Then
                        opSavCode = ""
                        If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                        .Item(.Row, M + 3) = Format(Val(.Item(.Row, M + 3)) + Val(opSavCode), "0.00")
                        SCLOSEAMT = SCLOSEAMT + Val(opSavCode)

                    ElseIf UCase(Trim(opSavCode)) = "RUNNING" Then
                        opSavCode = ""
                        If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                        .Item(.Row, M + 4) = Format(Val(.Item(.Row, M + 4)) + Val(opSavCode), "0.00")
                        SRUNAMT = SRUNAMT + Val(opSavCode)
                    ElseIf UCase(Trim(opSavCode)) = "RUNNWT" Then
                        opSavCode = ""
                        If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.000")
                        .Item(.Row, M + 5) = Format(Val(.Item(.Row, M + 5)) + Val(opSavCode), "0.000")
                        SRUNWT = SRUNWT + Val(opSavCode)

                    End If

                    opSavCode = ""
                Loop
                ' Styles the TOTAL row across every column, including any added for flags.
                For C As Integer = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, C, CStyle)
                Next
            End If

            ' The second prompt defaults to No. Answering Yes appends account-level listings of
            ' collections and of closings, with scheme and flag summaries between them.
            If MsgBox("Savings No Wise BreakUp", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Smith") = MsgBoxResult.Yes Then
                ' The listings use ten columns. The grid is widened only when it has fewer, so
                ' extra flag columns from the first breakup remain.
                If .Cols.Count < 10 Then .Cols.Count = 10
                .Rows.Count = .Rows.Count + 3
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Collection Details"
                For C As Integer = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, C, LGStyle)
                Next
                .Rows.Count = .Rows.Count + 1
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
                For C As Integer = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, C, SStyle)
                Next

                R = 0
                CurDate = ""
                ' One result per transaction line: the grouping includes receipt number, date,
                ' account, flag, cheque number, remarks, weight and instalment number. Amount is
                ' the receipt sum, and the HAVING clause drops lines with no receipt amount.
                opSavCode = "select (select top 1 CusName from " & MAINDB & ".Dbo.Customer Where CusCode=T.TCusCode) CusName,T.RecDate,T.SavNo,Weight,T.No_Ins,RecIssno,ChqNo,Remarks,(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=T.Flag) DETAILS,sum(case when reciss='R' then Amount else 0 end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal from   " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
                opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode & " group by T.TCusCode,T.RecDate,T.SavNo,t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName ,T.Flag,T.RecIssNo,T.ChqNo,T.Remarks,Weight,T.No_Ins "
                opSavCode = opSavCode & " having(isnull(sum(case when reciss='R' then Amount else 0 end),0))<>0 "
                opSavCode = opSavCode & " order by SchemeCode,RecDate,RecIssNo "

                DtSav = SKDATA(opSavCode, TranCon)
                SVAMT = 0
                SBOOKAMT = 0
                SCLOSEAMT = 0
                SRUNAMT = 0
                SBONUSAMT = 0
                SPRIZEAMT = 0
                SRUNWT = 0

                CurDate = ""

                R = 0
                CurDate = ""
                opSavCode = ""

                Do While DtSav.Read
                    opSavCode = ""
                    If Not DtSav!SchemeCode Is DBNull.Value Then opSavCode = DtSav!SchemeCode
                    ' When the scheme code changes, the previous scheme's TOTAL row (amount in
                    ' column 3, weight in column 4) is written if non-zero. A green scheme-name
                    ' row then follows.
                    If Trim(CurDate) <> Trim(opSavCode) Then
                        If Val(SVAMT) <> 0 Or Val(SBOOKAMT) <> 0 Or Val(SRUNAMT) <> 0 Or Val(SCLOSEAMT) <> 0 Or Val(SBONUSAMT) <> 0 Or Val(SPRIZEAMT) <> 0 Or Val(SRUNWT) <> 0 Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 0) = "TOTAL"

                            If Val(SBOOKAMT) <> 0 Then .Item(.Row, 3) = Format(Val(SBOOKAMT), "0.00")
                            If Val(SRUNWT) <> 0 Then .Item(.Row, 4) = Format(Val(SRUNWT), "0.000")
                            For C As Integer = 0 To .Cols.Count - 1
                                .SetCellStyle(.Row, C, CStyle)
                            Next
                            SVAMT = 0
                            SBOOKAMT = 0
                            SCLOSEAMT = 0
                            SRUNAMT = 0
                            SRUNWT = 0
                            SBONUSAMT = 0
                            SPRIZEAMT = 0
                        End If
                        CurDate = opSavCode
                        opSavCode = ""
                        If Not DtSav!SchemeName Is DBNull.Value Then opSavCode = DtSav!SchemeName
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = Trim(opSavCode)
                        For C As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, C, GStyle)
                        Next
                    End If
                    ' One row per collection line: account, receipt number, date, amount, weight,
                    ' instalment number, customer name, flag description, remarks and cheque
                    ' number.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    opSavCode = ""
                    .Item(.Row, 0) = DtSav!SavNo & ""
                    .Item(.Row, 1) = DtSav!RecIssNo & ""
                    .Item(.Row, 2) = Format(DtSav!RecDate, "dd/MMM/yyyy")
                    .Item(.Row, 3) = Format(Val(DtSav!Amount & ""), "0.00")
                    .Item(.Row, 4) = Format(Val(DtSav!Weight & ""), "0.000")
                    .Item(.Row, 5) = DtSav!No_Ins & ""
                    .Item(.Row, 6) = DtSav!CusName & ""
                    .Item(.Row, 7) = DtSav!Details & ""
                    .Item(.Row, 8) = DtSav!Remarks & ""
                    .Item(.Row, 9) = DtSav!ChqNo & ""

                    opSavCode = ""
                    If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                    ' Totals sum the displayed amount and weight. Because of the HAVING clause
                    ' each line here is a receipt, so the weight total adds the raw Weight column.
                    SBOOKAMT = SBOOKAMT + Val(opSavCode)

                    opSavCode = Format(Val(DtSav!Weight & ""), "0.000")
                    SRUNWT = SRUNWT + Val(opSavCode)

                    opSavCode = ""
                    R = R + 1
                Loop
                ' TOTAL for the last scheme, which the loop does not flush because no later scheme
                ' code follows.
                If Val(SVAMT) <> 0 Or Val(SBOOKAMT) <> 0 Or Val(SRUNAMT) <> 0 Or Val(SCLOSEAMT) <> 0 Or Val(SBONUSAMT) <> 0 Or Val(SPRIZEAMT) <> 0 Or Val(SRUNWT) <> 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "TOTAL"

                    If Val(SBOOKAMT) <> 0 Then .Item(.Row, 3) = Format(Val(SBOOKAMT), "0.00")
                    If Val(SRUNWT) <> 0 Then .Item(.Row, 4) = Format(Val(SRUNWT), "0.000")
                    For C As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, C, CStyle)
                    Next
                    SVAMT = 0
                    SBOOKAMT = 0
                    SCLOSEAMT = 0
                    SRUNAMT = 0
                    SRUNWT = 0
                    SBONUSAMT = 0
                    SPRIZEAMT = 0
                End If

                ' Scheme summary over the range: receipts only in Amount, but Weight nets receipts
                ' minus issues. Schemes with no receipt amount are dropped.
                opSavCode = "select (select top 1 SchemeName from " & MAINDB & ".Dbo.Scheme where SchemeCode=T.SchemeCode) SchemeName,isnull(sum(case when reciss='R' then Amount else 0 end),0) Amount,isnull(sum(case when reciss='R' then Weight else -Weight end),0) Weight from   " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
                opSavCode = opSavCode & " where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode & " group by t.SchemeCode "
                opSavCode = opSavCode & " having(isnull(sum(case when reciss='R' then Amount else 0 end),0))<>0 "
                opSavCode = opSavCode & " order by SchemeCode "
                DtSav = SKDATA(opSavCode, TranCon)

                ' One empty row is left, and the green heading takes the second added row.
                .Rows.Count = .Rows.Count + 2
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Scheme Details"
                For C As Integer = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, C, GStyle)
                Next

                ' One row per scheme with amount in column 3 and weight in column 4. Both feed the
                ' TOTAL below, whose totals were zeroed by the previous TOTAL.
                Do While DtSav.Read
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1

                    .Item(.Row, 0) = DtSav!SchemeName & ""
                    .Item(.Row, 3) = Format(Val(DtSav!Amount & ""), "0.00")
                    .Item(.Row, 4) = Format(Val(DtSav!Weight & ""), "0.000")

                    opSavCode = ""
                    If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                    SBOOKAMT = SBOOKAMT + Val(opSavCode)

                    opSavCode = Format(Val(DtSav!Weight & ""), "0.000")
                    SRUNWT = SRUNWT + Val(opSavCode)
                Loop
                If Val(SVAMT) <> 0 Or Val(SBOOKAMT) <> 0 Or Val(SRUNAMT) <> 0 Or Val(SCLOSEAMT) <> 0 Or Val(SBONUSAMT) <> 0 Or Val(SPRIZEAMT) <> 0 Or Val(SRUNWT) <> 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "TOTAL"

                    If Val(SBOOKAMT) <> 0 Then .Item(.Row, 3) = Format(Val(SBOOKAMT), "0.00")
                    If Val(SRUNWT) <> 0 Then .Item(.Row, 4) = Format(Val(SRUNWT), "0.000")
                    For C As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, C, CStyle)
                    Next
                    SVAMT = 0
                    SBOOKAMT = 0
                    SCLOSEAMT = 0
                    SRUNAMT = 0
                    SRUNWT = 0
                    SBONUSAMT = 0
                    SPRIZEAMT = 0
                End If


                ' Same summary grouped by flag code, with the looked-up flag description shown in
                ' place of a scheme name. Rows are sorted by flag code, not by description.
                opSavCode = "select (select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=T.Flag) SchemeName,isnull(sum(case when reciss='R' then Amount else 0 end),0) Amount,isnull(sum(case when reciss='R' then Weight else -Weight end),0) Weight from   " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
                opSavCode = opSavCode & " where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode & " group by t.Flag "
                opSavCode = opSavCode & " having(isnull(sum(case when reciss='R' then Amount else 0 end),0))<>0 "
                opSavCode = opSavCode & " order by Flag "
                DtSav = SKDATA(opSavCode, TranCon)

                .Rows.Count = .Rows.Count + 2
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Collection Details"
                For C As Integer = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, C, GStyle)
                Next

                Do While DtSav.Read
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1

                    .Item(.Row, 0) = DtSav!SchemeName & ""
                    .Item(.Row, 3) = Format(Val(DtSav!Amount & ""), "0.00")
                    .Item(.Row, 4) = Format(Val(DtSav!Weight & ""), "0.000")

                    opSavCode = ""
                    If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                    SBOOKAMT = SBOOKAMT + Val(opSavCode)

                    opSavCode = Format(Val(DtSav!Weight & ""), "0.000")
                    SRUNWT = SRUNWT + Val(opSavCode)
                Loop
                ' TOTAL for the flag summary, written only when some sum is non-zero.
                If Val(SVAMT) <> 0 Or Val(SBOOKAMT) <> 0 Or Val(SRUNAMT) <> 0 Or Val(SCLOSEAMT) <> 0 Or Val(SBONUSAMT) <> 0 Or Val(SPRIZEAMT) <> 0 Or Val(SRUNWT) <> 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "TOTAL"

                    If Val(SBOOKAMT) <> 0 Then .Item(.Row, 3) = Format(Val(SBOOKAMT), "0.00")
                    If Val(SRUNWT) <> 0 Then .Item(.Row, 4) = Format(Val(SRUNWT), "0.000")
                    For C As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, C, CStyle)
                    Next
                    SVAMT = 0
                    SBOOKAMT = 0
                    SCLOSEAMT = 0
                    SRUNAMT = 0
                    SRUNWT = 0
                    SBONUSAMT = 0
                    SPRIZEAMT = 0
                End If

                ' Starts the closing listing after two empty rows. Its column headers put prize,
                ' bonus and close amount in columns 3 to 5.
                .Rows.Count = .Rows.Count + 3
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Closing Details"
                For C As Integer = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, C, LGStyle)
                Next

                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = "Savings No"
                .Item(.Row, 1) = "Rec_No"
                .Item(.Row, 2) = "RecDate"
                .Item(.Row, 3) = "Prize"
                .Item(.Row, 4) = "Bonus"
                .Item(.Row, 5) = "Close_Amt"
                .Item(.Row, 6) = "CusName"
                .Item(.Row, 7) = "Details"
                .Item(.Row, 8) = "Remarks"
                .Item(.Row, 9) = "Chq/DD No"
                For C As Integer = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, C, SStyle)
                Next

                R = 0
                CurDate = ""
                ' CLOSING lines are savings-code issues in the range. DETAILS1 tags each union
                ' part so the loop can pick the column.
                opSavCode = "select (select top 1 CusName from " & MAINDB & ".Dbo.Customer Where CusCode=T.TCusCode) CusName,T.RecDate,T.SavNo,Weight,T.No_Ins,RecIssno,ChqNo,Remarks,(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=T.Flag) DETAILS,'CLOSING' DETAILS1,sum(case when reciss='I' then Amount else 0 end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal from  " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
                opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & savCode & " group by T.TCusCode,T.RecDate,T.SavNo,t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName ,T.Flag,T.RecIssNo,T.ChqNo,T.Remarks,Weight,T.No_Ins "
                opSavCode = opSavCode & " having isnull(sum(case when reciss='I' then Amount else 0 end),0)<>0 "

                ' PRIZE and BONUS lines net issues minus receipts for their customer codes. Their
                ' HAVING clause still tests the issue sum, so a line with only receipts is left
                ' out.
                opSavCode = opSavCode & " union all select (select top 1 CusName from " & MAINDB & ".Dbo.Customer Where CusCode=T.TCusCode) CusName,T.RecDate,T.SavNo,Weight,T.No_Ins,RecIssno,ChqNo,Remarks,(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=T.Flag) DETAILS,'PRIZE' DETAILS1,sum(case when reciss='I' then Amount else -Amount end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal from   " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
                opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & SavDiffCode & " group by T.TCusCode,T.RecDate,T.SavNo,t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName ,T.Flag,T.RecIssNo,T.ChqNo,T.Remarks,Weight,T.No_Ins "
                opSavCode = opSavCode & " having isnull(sum(case when reciss='I' then Amount else 0 end),0)<>0 "

                opSavCode = opSavCode & " union all select (select top 1 CusName from " & MAINDB & ".Dbo.Customer Where CusCode=T.TCusCode) CusName,T.RecDate,T.SavNo,Weight,T.No_Ins,RecIssno,ChqNo,Remarks,(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=T.Flag) DETAILS,'BONUS' DETAILS1,sum(case when reciss='I' then Amount else -Amount end) Amount,t.SchemeCode,S.SchemeName,WeightCash,Branch,Metal from   " & RepTranDB & ".Dbo.SKSavTranAB" & Node_ID & " T "
                opSavCode = opSavCode & " inner join " & MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & SavBonusCode & " group by T.TCusCode,T.RecDate,T.SavNo,t.SchemeCode,WeightCash,Branch,Metal,S.SchemeName ,T.Flag,T.RecIssNo,T.ChqNo,T.Remarks,Weight,T.No_Ins "
                opSavCode = opSavCode & " having isnull(sum(case when reciss='I' then Amount else 0 end),0)<>0 "


                ' Sorting by scheme, date, account and receipt number makes every line for one
                ' account on one date consecutive, which the row merging below needs.
                opSavCode = opSavCode & " order by SchemeCode,RecDate,SavNo,RecIssNo "
                DtSav = SKDATA(opSavCode, TranCon)


                SVAMT = 0
                SBOOKAMT = 0
                SCLOSEAMT = 0
                SRUNAMT = 0
                SBONUSAMT = 0
                SPRIZEAMT = 0
                SRUNWT = 0

                CurDate = ""

                R = 0
                CurDate = ""
                opSavCode = ""
                ' cmpSav holds the account number and date of the last grid row opened. As long as
                ' no key equals this start value, the first result opens a new row.
                Dim cmpSav As String = "xxxxxxxxxxxxxxxxxx"
                Do While DtSav.Read
                    opSavCode = ""
                    If Not DtSav!SchemeCode Is DBNull.Value Then opSavCode = DtSav!SchemeCode
                    ' On a scheme change the previous scheme's prize, bonus and close totals are
                    ' flushed, and a green scheme row follows, as in the collection listing.
                    If Trim(CurDate) <> Trim(opSavCode) Then
                        If Val(SVAMT) <> 0 Or Val(SBOOKAMT) <> 0 Or Val(SRUNAMT) <> 0 Or Val(SCLOSEAMT) <> 0 Or Val(SBONUSAMT) <> 0 Or Val(SPRIZEAMT) <> 0 Or Val(SRUNWT) <> 0 Then
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 0) = "TOTAL"

                            If Val(SPRIZEAMT) <> 0 Then .Item(.Row, 3) = Format(Val(SPRIZEAMT), "0.00")
                            If Val(SBONUSAMT) <> 0 Then .Item(.Row, 4) = Format(Val(SBONUSAMT), "0.00")
                            If Val(SCLOSEAMT) <> 0 Then .Item(.Row, 5) = Format(Val(SCLOSEAMT), "0.00")
                            For C As Integer = 0 To .Cols.Count - 1
                                .SetCellStyle(.Row, C, CStyle)
                            Next
                            SVAMT = 0
                            SBOOKAMT = 0
                            SCLOSEAMT = 0
                            SRUNAMT = 0
                            SRUNWT = 0
                            SBONUSAMT = 0
                            SPRIZEAMT = 0
                        End If
                        CurDate = opSavCode
                        opSavCode = ""
                        If Not DtSav!SchemeName Is DBNull.Value Then opSavCode = DtSav!SchemeName
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = Trim(opSavCode)
                        For C As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, C, GStyle)
                        Next
                    End If
                    ''Amt Details Start
                    If UCase(Trim(cmpSav)) <> UCase(Trim(DtSav!SavNo & "")) & "|" & Format(DtSav!RecDate, "dd/MMM/yyyy") Then
                        ' Consecutive results for the same account on the same date share one
                        ' grid row, so its
                        ' prize, bonus and close amount line up in columns 3 to 5. Example: a
                        ' close of 10000 and a bonus of 500 for one account on one date make a
                        ' single line.
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        cmpSav = UCase(Trim(DtSav!SavNo & "")) & "|" & Format(DtSav!RecDate, "dd/MMM/yyyy")
                    End If
                    opSavCode = ""
                    ' These columns are rewritten on every result, so a merged row shows the
                    ' receipt number and, further on, the customer, flag, remarks and cheque
                    ' number of the last result merged into it.
                    .Item(.Row, 0) = DtSav!SavNo & ""
                    .Item(.Row, 1) = DtSav!RecIssNo & ""
                    .Item(.Row, 2) = Format(DtSav!RecDate, "dd/MMM/yyyy")

                    opSavCode = ""
                    ' DETAILS1 picks the column, and amounts add into the cell, so two results of
                    ' the same kind for one account and date are summed.
                    If Not DtSav!Details1 Is DBNull.Value Then opSavCode = DtSav!Details1
                    If UCase(Trim(opSavCode)) = "PRIZE" Then
                        opSavCode = ""
                        If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                        .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(opSavCode), "0.00")
                        SPRIZEAMT = SPRIZEAMT + Val(opSavCode)

                    ElseIf UCase(Trim(opSavCode)) = "BONUS" Then
                        opSavCode = ""
                        If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                        .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(opSavCode), "0.00")
                        SBONUSAMT = SBONUSAMT + Val(opSavCode)
                    ElseIf UCase(Trim(opSavCode)) = "CLOSING" Then
                        opSavCode = ""
                        If Not DtSav!Amount Is DBNull.Value Then opSavCode = Format(DtSav!Amount, "0.00")
                        .Item(.Row, 5) = Format(Val(.Item(.Row, 5)) + Val(opSavCode), "0.00")
                        SCLOSEAMT = SCLOSEAMT + Val(opSavCode)

                    End If
                    ''Amt Details End

                    .Item(.Row, 6) = DtSav!CusName & ""
                    .Item(.Row, 7) = DtSav!Details & ""
                    .Item(.Row, 8) = DtSav!Remarks & ""
                    .Item(.Row, 9) = DtSav!ChqNo & ""

                    opSavCode = ""
                    R = R + 1
                Loop
                ' Final scheme TOTAL for the closing listing.
                If Val(SVAMT) <> 0 Or Val(SBOOKAMT) <> 0 Or Val(SRUNAMT) <> 0 Or Val(SCLOSEAMT) <> 0 Or Val(SBONUSAMT) <> 0 Or Val(SPRIZEAMT) <> 0 Or Val(SRUNWT) <> 0 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "TOTAL"
                    If Val(SPRIZEAMT) <> 0 Then .Item(.Row, 3) = Format(Val(SPRIZEAMT), "0.00")
                    If Val(SBONUSAMT) <> 0 Then .Item(.Row, 4) = Format(Val(SBONUSAMT), "0.00")
                    If Val(SCLOSEAMT) <> 0 Then .Item(.Row, 5) = Format(Val(SCLOSEAMT), "0.00")
                    For C As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, C, CStyle)
                    Next
                    SVAMT = 0
                    SBOOKAMT = 0
                    SCLOSEAMT = 0
                    SRUNAMT = 0
                    SRUNWT = 0
                    SBONUSAMT = 0
                    SPRIZEAMT = 0
                End If

            End If
        End With
        ' Moves focus to the grid once drawing ends.
        MsfReport.Focus()
    End Sub

End Class
