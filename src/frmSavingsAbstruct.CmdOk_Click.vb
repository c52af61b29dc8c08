' Fills the MsfReport flex grid with a savings report when OK is clicked, and takes one of four
' paths: OutStandingNew when ChkNew is ticked, a matured-but-open accounts listing when ChkPending
' is ticked, a new-enrolment report when ChkNewSavingsOnly is ticked, and SavOutStanding
' otherwise. The two inline reports build SQL text from the form's checked lists, where an item's
' code is the text after its first backtick, and from the date pickers. They run a SELECT INTO
' through SKCREATE on TranCon into scratch tables in RepTranDB whose names end in Node_ID,
' clearing them first with SKCLEAR, then read rows back with SKDATA. Rows are written one at a
' time while running totals are kept, and those totals are flushed as styled total rows whenever
' the grouping key changes and once more after the last record. Both inline paths need the
' SAVINGSCODE parameter, because its value is the Cuscode that the transaction count and sum
' subqueries match.
Imports System.Data.SqlClient
Partial Public Class frmSavingsAbstruct
    Inherits System.Windows.Forms.Form

#Region "Scheme&Branchwise"
    ''' <summary>
    ''' Entry point for every report on this form. Nothing here runs asynchronously: the grid is
    ''' rebuilt in place on the UI thread, and the method returns early through Exit Sub on any
    ''' validation or create failure, leaving the grid cleared.
    ''' </summary>
    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        ' Branch users must tick at least one branch. Head office may leave the branch list empty,
        ' and in that case the branch loops below produce no IN clause, so the query is not
        ' limited by branch.
        If conset.HeadOffice = False And CboBranch.CheckedItems.Count = 0 Then MsgBox("Invalid Branch Selection") : CboBranch.Focus() : Exit Sub
        ' The grid is emptied to zero rows and columns before any path runs, so each report path
        ' starts from a bare grid and sets its own column count and header row.
        MsfReport.Clear()
        MsfReport.Rows.Count = 0
        ' Even if a later check exits early, such as a missing SAVINGSCODE, the user is left with
        ' an empty grid rather than the previous report.
        MsfReport.Cols.Count = 0
        If ChkNew.Checked = True Then
            OutStandingNew()
        Else
            ' The LAlign style is created for the abstract layout of the new-savings report, where
            ' it is applied to the count cell in column 5 so that the numeric count sits at the
            ' left of that column.
            Dim obj As C1.Win.C1FlexGrid.CellStyle = Nothing
            obj = MsfReport.Styles.Add("LAlign")
            obj.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            ' Pending-maturity report: it lists open, undeleted accounts whose maturity date is on
            ' or before today, together with the installments, amount and weight received so far.
            If ChkPending.Checked = True Then
                Dim TValue As String
                Dim TValue2 As String
                TValue = ""
                Dim rs4 As SqlDataReader = Nothing
                Dim obj6 As C1.Win.C1FlexGrid.CellStyle = Nothing
                Dim obj7 As C1.Win.C1FlexGrid.CellStyle = Nothing
                Dim obj8 As C1.Win.C1FlexGrid.CellStyle = Nothing
                Dim obj9 As C1.Win.C1FlexGrid.CellStyle = Nothing
                ' Four named background styles are prepared. Yellow marks scheme TOTAL rows, Green
                ' marks scheme header rows and cyan marks the GRAND TOTAL row.
                obj6 = MsfReport.Styles.Add("Yellow")
                obj6.BackColor = Color.FromArgb(CType((CType(255, Byte)), Integer), CType((CType(255, Byte)), Integer), CType((CType(192, Byte)), Integer))
                obj7 = MsfReport.Styles.Add("Green")
                obj7.BackColor = Color.FromArgb(CType((CType(192, Byte)), Integer), CType((CType(255, Byte)), Integer), CType((CType(192, Byte)), Integer))
                obj8 = MsfReport.Styles.Add("cyan")
                obj8.BackColor = Color.FromArgb(CType((CType(192, Byte)), Integer), CType((CType(255, Byte)), Integer), CType((CType(255, Byte)), Integer))
                obj9 = MsfReport.Styles.Add("LightGray")
                obj9.BackColor = Color.LightGray

                TValue = ""
                ' SAVINGSCODE is read from the parameter control. Val of a blank or non-numeric
                ' value gives 0, which stops the report. The number is kept in savCode and is used
                ' as the Cuscode that SavTran and SavTranL rows must carry to be counted.
                TValue = conset.SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
                If Val(TValue) = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Sub
                savCode = Val(TValue)
                TCusCode = ""
                ' Builds a comma list of scheme codes. When item 0 is ticked, every item is
                ' treated as ticked, but any item whose first ten trimmed characters read ALL is
                ' skipped. An item "Gold Plan`7" has its backtick at position 10, so Mid from 11
                ' gives "7" and "7," is appended.
                With CboScheme
                    For i = 0 To .Items.Count - 1
                        If .Items(i).Checked = True Or .Items(0).Checked = True Then
                            If Trim(Mid(Trim(.Items(i).Text), 1, 10)) <> "ALL" Then
                                TCusCode = TCusCode & Val(Trim(Mid(.Items(i).Text, InStr(Trim(.Items(i).Text), "`") + 1))) & ","
                            End If
                        End If
                    Next
                End With
                Dim castr As String
                ' Starts a SELECT INTO with lookups into MAINDB, each taking TOP 1 per code.
                ' SavNo1 is the part of savno before the first slash, cast to decimal so that sav
                ' numbers sort numerically. For example, "125/A" gives 125.00 and "40" gives
                ' 40.00. The address joins non-blank parts with commas, puts a hyphen after the
                ' city and ends with the pin code.
                castr = "select S.AgentCode,(Select top 1 AgentName from " & MAINDB & ".Dbo.AgentMaster where AgentCode=S.AgentCode) AgentName,0 Rno,cast((case when CHARINDEX('/',savno)>0 then substring(savno,1,CHARINDEX('/',savno)-1) else savno end) as decimal(15,2)) SavNo1,(select Top 1 SchemeName from " & MAINDB & ".dbo.Scheme where Schemecode=S.SchemeCode) Scheme,JDate,convert(varchar,Jdate,103) JoinDate,SavNo,Amount,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.Cuscode) Name,(select Top 1 Cell from " & MAINDB & ".dbo.Customer where Cuscode=S.Cuscode) Cell,(select Top 1 (case when isnull(DoorNo,'')='' then '' else cast(isnull(DoorNo,'') as varchar(40)) +',' end)+(case when isnull(Add1,'')='' then '' else cast(isnull(Add1,'') as varchar(100)) +',' end)+(case when isnull(Add2,'')='' then '' else cast(isnull(Add2,'') as varchar(100)) +',' end)+(case when isnull(Add3,'')='' then '' else cast(isnull(Add3,'') as varchar(100)) +',' end)+(case when isnull(Area,'')='' then '' else cast(isnull(Area,'') as varchar(100)) +',' end)+(case when isnull(city,'')='' then '' else cast(isnull(city,'') as varchar(100)) +'-' end)+(case when isnull(PinCode,'')='' then '' else cast(isnull(PinCode,'') as varchar(100)) end)  from " & MAINDB & ".dbo.Customer where Cuscode=S.Cuscode) Address,"
                ' TotWt, TotAmt and NoIns add the matching figures from SavTran and SavTranL,
                ' counting undeleted rows dated up to today for the same Savno and SchemeCode with
                ' Cuscode equal to savCode. Maturity is MaturityDate, or JDate plus Months when
                ' MaturityDate is null. Today's date is written as dd/MMM/yyyy text literals. The
                ' result goes into SKSavPenMatu plus Node_ID in RepTranDB.
                castr += "Schemecode,Branch,NULL Weight,CusCode,isnull((select sum(isnull(Weight,0)) from SavTran  with (nolock) where isnull(de,'')<>'Y' and Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and recdate<='" & Now.ToString("dd/MMM/yyyy") & "'),0)+isnull((select sum(isnull(Weight,0)) from SavTranL  with (nolock) where isnull(de,'')<>'Y' and Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and recdate<='" & Now.ToString("dd/MMM/yyyy") & "'),0) TotWt,isnull((select sum(isnull(Amount,0)) from SavTran  with (nolock) where isnull(de,'')<>'Y' and Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and recdate<='" & Now.ToString("dd/MMM/yyyy") & "'),0)+isnull((select sum(isnull(Amount,0)) from SavTranL  with (nolock) where isnull(de,'')<>'Y' and Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and recdate<='" & Now.ToString("dd/MMM/yyyy") & "'),0) TotAmt,isnull((select count(*) from SavTran  with (nolock) where isnull(de,'')<>'Y' and Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and recdate<='" & Now.ToString("dd/MMM/yyyy") & "'),0)+isnull((select count(*) from SavTranL  with (nolock) where isnull(de,'')<>'Y' and Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and recdate<='" & Now.ToString("dd/MMM/yyyy") & "'),0) NoIns,isnull(MaturityDate,DATEADD(M,Months,JDate)) Maturity,Months into " & RepTranDB & ".Dbo.SKSavPenMatu" & Trim(Node_ID) & " from SavMaster S  where isnull(de,'') <>'Y' and isnull(Closed,'')<>'Y' and isnull(MaturityDate,DATEADD(M,Months,JDate))<='" & Now.ToString("dd/MMM/yyyy") & "' "
                ' With ChkJoinDate ticked, the join date must fall between both pickers.
                ' Otherwise, only the upper bound from DtpToDate applies, so all earlier
                ' enrolments are included.
                If ChkJoinDate.Checked = True Then
                    castr = castr & "  and JDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                Else
                    castr = castr & " and JDate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                End If
                ' An empty list, or a lone "0," (one item whose code text parses to 0), adds no
                ' scheme filter. Otherwise the trailing comma is removed, so "3,7," becomes "3,7"
                ' inside IN().
                If Trim(TCusCode) = "" Then
                ElseIf Trim(TCusCode) = "0," Then
                Else
                    If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                        TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                        castr = castr & "  and schemecode in(" & Trim(TCusCode) & ") "
                    End If
                End If
                ' TCusCode is shared scratch text, so it is reset before each list is read.
                TCusCode = ""
                ' Received types use only the items that are explicitly ticked; item 0 does not
                ' stand for all here. The values are text, so each is wrapped in single quotes
                ' with embedded quotes doubled. For example, "Cash`CASH" appends "'CASH',".
                With LstRecdType
                    For i = 0 To .Items.Count - 1
                        If .Items(i).Checked = True Then
                            If Trim(Mid(Trim(.Items(i).Text), 1, 10)) <> "ALL" Then
                                TCusCode = TCusCode & "'" & Replace(Trim(Mid(.Items(i).Text, InStr(Trim(.Items(i).Text), "`") + 1)), "'", "''") & "',"
                            End If
                        End If
                    Next
                End With
                If Trim(TCusCode) = "" Then
                ElseIf Trim(TCusCode) = "0," Then
                Else
                    ' The trailing comma is stripped before the list goes into the IN clause on
                    ' RecdTypes, with null treated as an empty string.
                    If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                        TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                        castr = castr & "  and isnull(RecdTypes,'') in(" & Trim(TCusCode) & ") "
                    End If
                End If
                TCusCode = ""
                ' The branch list follows the same rule as the scheme list: item 0 ticked means
                ' all branches, ALL items are skipped, and the numeric code after the backtick is
                ' taken.
                With CboBranch
                    For i = 0 To .Items.Count - 1
                        If .Items(i).Checked = True Or .Items(0).Checked = True Then
                            If Trim(Mid(Trim(.Items(i).Text), 1, 10)) <> "ALL" Then
                                TCusCode = TCusCode & Val(Trim(Mid(.Items(i).Text, InStr(Trim(.Items(i).Text), "`") + 1))) & ","
                            End If
                        End If
                    Next
                End With
                If Trim(TCusCode) = "" Then
                ElseIf Trim(TCusCode) = "0," Then
                Else
                    If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                        TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                        ' The branch clause reaches the SavMaster query only when
                        ' ChkBranchSavingsOnly is ticked. Otherwise it is appended to TValue and
                        ' TValue2, which this branch does not pass into castr, so accounts from
                        ' every branch are selected.
                        If ChkBranchSavingsOnly.Checked = True Then
                            castr = castr & " and branch in(" & Trim(TCusCode) & ") "
                        Else
                            TValue = TValue & " and branch in(" & TCusCode & ")"
                            TValue2 = TValue2 & " and branch in(" & TCusCode & ")"
                        End If
                    Else

                    End If
                End If
                ' Final sort of the created rows: by scheme, then branch, join date and the
                ' numeric sav number.
                castr += " Order by SchemeCode,Branch,JDate,SavNo1 "
                ' The node's scratch table is cleared before the create, because SELECT INTO makes
                ' a new table and SQL Server rejects it when the target already exists.
                SKCLEAR("SKSavPenMatu" & Trim(Node_ID), RepTranCon)
                ' The create runs on TranCon, where SavMaster lives, while the target is named in
                ' full with RepTranDB. A False result stops the report after a message.
                If SKCREATE(castr, TranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Prakash") : Exit Sub
                End If
                ' Reads the scratch table back over RepTranCon by its short name. Rows whose SavNo
                ' is that exact dotted string are left out.
                castr = "Select AgentName,AgentCode,Rno,SavNo1,Scheme,JDate,JoinDate,SavNo,Amount,Name,Cell,Address,Schemecode,Branch,Weight,CusCode,TotWt,TotAmt,NoIns,Maturity,Months from SKSavPenMatu" & Trim(Node_ID) & " where isnull(SavNo,'') <>'....................................'"
                ' One radio keeps accounts whose received installments have reached the scheme's
                ' month count, and the other keeps those still short of it. With neither ticked,
                ' both kinds are kept.
                If RadioFinishedInstallment.Checked = True Then
                    castr += " and isnull(NoIns,0)>=isnull(Months,0) "
                ElseIf RadioWOFinishedInstallment.Checked = True Then
                    castr += " and isnull(NoIns,0)<isnull(Months,0) "
                End If
                ' An optional extra test on the installment count. The operator is used only if it
                ' is one of the listed comparison signs, so any other text adds nothing. The
                ' number goes through Val, so ">=" with "10" adds "and isnull(NoIns,0) >=10", and
                ' non-numeric text compares against 0.
                If Trim(TxtNo_Ins.Text) <> "" Then
                    Select Case Trim(CboEqual.Text)
                        Case "=", "<", ">", "<=", ">=", "<>", "!="
                            castr = castr & " and isnull(NoIns,0) " & Trim(CboEqual.Text) & Val(TxtNo_Ins.Text) & ""
                    End Select
                End If
                rs4 = SKDATA(castr, RepTranCon)
                ' Tamount, Tweight and tscount hold the current scheme's totals and are reset at
                ' each scheme TOTAL row. tScAmt, tScWt and tsdcount run across the whole report
                ' for GRAND TOTAL.
                Dim Tweight, Tamount, tScWt, tScAmt As Double
                Dim tCount As Integer = 0
                Tweight = 0 : Tamount = 0
                tScWt = 0 : tScAmt = 0
                Dim Wt, Amt, tsdwt, tsdamt As Double
                Wt = 0 : Amt = 0 : tsdwt = 0 : tsdamt = 0
                Dim StrAgent As Double = 0
                Dim tscount, tsdcount, tagcount As Double
                tscount = 0 : tsdcount = 0 : tagcount = 0
                Dim Tshdr As String = ""
                With MsfReport
                    .Clear()
                    ' The layout has 13 columns. Column 0 holds the scheme name and is hidden,
                    ' column 11 has no header and is hidden, and column 12 shows the agent. Row 0
                    ' is the single fixed header row.
                    .Cols.Count = 13
                    .Rows.Count = 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = "SCHEME" : .Cols(0).Visible = False
                    .Item(.Row, 1) = "JDATE"
                    .Item(.Row, 2) = "MATURITY"
                    .Item(.Row, 3) = "SAV_NO"
                    .Item(.Row, 4) = "INS_AMOUNT"
                    .Item(.Row, 5) = "NO_INS"
                    .Item(.Row, 6) = "AMOUNT"
                    .Item(.Row, 7) = "WEIGHT"
                    .Item(.Row, 8) = "CUS_NAME"
                    .Item(.Row, 9) = "CELL"
                    .Item(.Row, 10) = "ADDRESS"
                    .Item(.Row, 12) = "AGENT NAME"
                    .Rows.Fixed = 1

                    .Cols(0).Width = 150
                    .Cols(1).Width = 90
                    .Cols(2).Width = 90
                    .Cols(3).Width = 100
                    .Cols(4).Width = 100
                    .Cols(5).Width = 60
                    .Cols(6).Width = 100
                    .Cols(7).Width = 100
                    .Cols(8).Width = 200
                    .Cols(9).Width = 110
                    .Cols(10).Width = 350
                    .Cols(12).Width = 150
                    .Cols(11).Visible = False

                    R = 0
                    Tshdr = ""
                    ' Tshdr holds the last scheme code seen and is compared through Val. It starts
                    ' as "", which Val reads as 0, so the first record opens a scheme header
                    ' unless its scheme code is 0.
                    Do While rs4.Read
                        If Val(Tshdr) <> Val(rs4.Item("Schemecode") & "") Then
                            ' On a scheme change, the previous scheme's TOTAL row is written only
                            ' if its amount or weight is non-zero. The counters are reset only
                            ' together with that row.
                            If Val(Tamount) <> 0 Or Val(Tweight) <> 0 Then
                                .Rows.Count = .Rows.Count + 1
                                .Row = .Rows.Count - 1
                                .Item(.Row, 0) = ""
                                .Item(.Row, 1) = ""
                                .Item(.Row, 3) = "TOTAL"
                                .Item(.Row, 6) = Format(Tamount, "0.00")
                                .Item(.Row, 7) = Format(Tweight, "0.000")
                                .Item(.Row, 8) = "Count " & tscount
                                Tamount = 0 : tscount = 0 : Tweight = 0
                                For i = 0 To .Cols.Count - 1
                                    .SetCellStyle(.Row, i, obj6)
                                Next
                            End If
                            ' A green header row names the new scheme with its month count in
                            ' brackets, for example "GOLD [11]", taken from the current record.
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 0) = ""
                            .Item(.Row, 1) = ""
                            .Item(.Row, 3) = Trim(rs4.Item("SCHEME") & "") & " [" & Trim(rs4.Item("Months") & "") & "]"
                            For i = 0 To .Cols.Count - 1
                                .SetCellStyle(.Row, i, obj7)
                            Next
                        End If
                        ' The new scheme code is stored before the detail row is written, so later
                        ' records of the same scheme do not repeat the header.
                        Tshdr = Val(rs4.Item("SchemeCode") & "")
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = Trim(rs4.Item("SCHEME") & "")
                        .Item(.Row, 1) = Trim(rs4.Item("JoinDATE") & "")
                        ' A null maturity stays blank. Otherwise it is shown as dd/MM/yyyy, unlike
                        ' JoinDate, which SQL has already converted with style 103.
                        .Item(.Row, 2) = IIf(Trim(rs4.Item("Maturity") & "") = "", "", Format(rs4.Item("Maturity"), "dd/MM/yyyy"))
                        .Item(.Row, 3) = Trim(rs4.Item("SAVNO") & "")
                        .Item(.Row, 4) = Format(Val(rs4.Item("AMOUNT") & ""), "0.00")
                        .Item(.Row, 5) = Trim(rs4.Item("NoIns") & "")
                        .Item(.Row, 6) = Format(Val(rs4.Item("TotAmt") & ""), "0.00")
                        .Item(.Row, 7) = Format(Val(rs4.Item("TotWt") & ""), "0.000")
                        ' Totals are added from the formatted cell text rather than the raw
                        ' values, so they match what is displayed. An amount of 1234.567 shows as
                        ' "1234.57" and adds 1234.57.
                        Tamount = Tamount + Val(.Item(.Row, 6) & "")
                        tScAmt = tScAmt + Val(.Item(.Row, 6) & "")
                        Tweight = Tweight + Val(.Item(.Row, 7) & "")
                        tScWt = tScWt + Val(.Item(.Row, 7) & "")
                        tscount = tscount + 1 : tsdcount = tsdcount + 1
                        .Item(.Row, 8) = Trim(rs4.Item("NAME") & "")
                        .Item(.Row, 9) = Trim(rs4.Item("CELL") & "")
                        .Item(.Row, 10) = Trim(rs4.Item("ADDRESS") & "")
                        .Item(.Row, 12) = Trim(rs4.Item("AgentName") & "")
                        R = R + 1
                    Loop
                    ' The last scheme's TOTAL row must be written after the loop, because the
                    ' break inside the loop fires only when a following record has a different
                    ' scheme.
                    If Val(Tamount) <> 0 Or Val(Tweight) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = ""
                        .Item(.Row, 1) = ""
                        .Item(.Row, 3) = "TOTAL"
                        .Item(.Row, 6) = Format(Tamount, "0.00")
                        .Item(.Row, 7) = Format(Tweight, "0.000")
                        .Item(.Row, 8) = "Count " & tscount
                        For i = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, i, obj6)
                        Next
                    End If
                    ' The GRAND TOTAL row uses the cyan style and the report-wide count, and it is
                    ' skipped when both the grand amount and the grand weight are zero.
                    If Val(tScAmt) <> 0 Or Val(tScWt) <> 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = ""
                        .Item(.Row, 1) = ""
                        .Item(.Row, 3) = "GRAND TOTAL"
                        .Item(.Row, 6) = Format(tScAmt, "0.00")
                        .Item(.Row, 7) = Format(tScWt, "0.000")
                        .Item(.Row, 8) = "Count " & tsdcount
                        For i = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, i, obj8)
                        Next
                    End If
                End With
            ElseIf ChkNewSavingsOnly.Checked = True Then
                Dim TValue As String
                TValue = ""
                Dim TValue2 As String
                Dim TFilter As String
                Dim rs5 As SqlDataReader = Nothing
                Dim obj6 As C1.Win.C1FlexGrid.CellStyle = Nothing
                Dim obj7 As C1.Win.C1FlexGrid.CellStyle = Nothing
                Dim obj8 As C1.Win.C1FlexGrid.CellStyle = Nothing
                Dim obj9 As C1.Win.C1FlexGrid.CellStyle = Nothing
                Dim obj10 As C1.Win.C1FlexGrid.CellStyle = Nothing
                obj6 = MsfReport.Styles.Add("Yellow")
                obj6.BackColor = Color.FromArgb(CType((CType(255, Byte)), Integer), CType((CType(255, Byte)), Integer), CType((CType(192, Byte)), Integer))
                obj7 = MsfReport.Styles.Add("Green")
                obj7.BackColor = Color.FromArgb(CType((CType(192, Byte)), Integer), CType((CType(255, Byte)), Integer), CType((CType(192, Byte)), Integer))
                obj8 = MsfReport.Styles.Add("cyan")
                obj8.BackColor = Color.FromArgb(CType((CType(192, Byte)), Integer), CType((CType(255, Byte)), Integer), CType((CType(255, Byte)), Integer))
                obj9 = MsfReport.Styles.Add("LightGray")
                obj9.BackColor = Color.LightGray
                ' This path adds a white style, which is used when abstract totals are written
                ' into an existing staff or agent header row.
                obj10 = MsfReport.Styles.Add("white")
                obj10.BackColor = Color.White
                TValue = ""
                ' TFilter collects the same scheme, branch and staff or agent clauses as castr.
                ' Later it becomes the subquery that picks which sav numbers go into the
                ' transaction snapshot.
                TFilter = ""
                TCusCode = ""
                With CboScheme
                    For i = 0 To .Items.Count - 1
                        If .Items(i).Checked = True Or .Items(0).Checked = True Then
                            If Trim(Mid(Trim(.Items(i).Text), 1, 10)) <> "ALL" Then
                                TCusCode = TCusCode & Val(Trim(Mid(.Items(i).Text, InStr(Trim(.Items(i).Text), "`") + 1))) & ","
                            End If
                        End If
                    Next
                End With
                Dim castr As String
                ' castr holds only a column list with no SELECT keyword at this point. Further
                ' down it is prefixed either by a wrapping SELECT INTO for the latest report or by
                ' extra computed columns for the detailed listing. SavNo1 and the address are
                ' built the same way as in the pending report.
                castr = " 0 Rno,cast((case when CHARINDEX('/',savno)>0 then substring(savno,1,CHARINDEX('/',savno)-1) else savno end) as decimal(15,2)) SavNo1,(select Top 1 SchemeName from " & MAINDB & ".dbo.Scheme where Schemecode=S.SchemeCode) Scheme,JDate,convert(varchar,Jdate,103) JoinDate,NewCus,SavNo,Amount,(select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=S.Cuscode) Name,(select Top 1 Cell from " & MAINDB & ".dbo.Customer where Cuscode=S.Cuscode) Cell,(select Top 1 (case when isnull(DoorNo,'')='' then '' else cast(isnull(DoorNo,'') as varchar(40)) +',' end)+(case when isnull(Add1,'')='' then '' else cast(isnull(Add1,'') as varchar(100)) +',' end)+(case when isnull(Add2,'')='' then '' else cast(isnull(Add2,'') as varchar(100)) +',' end)+(case when isnull(Add3,'')='' then '' else cast(isnull(Add3,'') as varchar(100)) +',' end)+(case when isnull(Area,'')='' then '' else cast(isnull(Area,'') as varchar(100)) +',' end)+(case when isnull(city,'')='' then '' else cast(isnull(city,'') as varchar(100)) +'-' end)+(case when isnull(PinCode,'')='' then '' else cast(isnull(PinCode,'') as varchar(100)) end)  from " & MAINDB & ".dbo.Customer where Cuscode=S.Cuscode) Address,"

                castr = castr & "(select Top 1 IDProof from " & MAINDB & ".dbo.Customer where Cuscode=S.Cuscode) IDProof,"

                ' The extra columns give the agent's name, the short operator name of the customer
                ' linked to that agent, and the staff name found through UpStaff in Operator. Rows
                ' must be undeleted, and the join date must fall between both pickers.
                castr = castr & "Schemecode,Branch,NULL Weight,CusCode,(select top 1 AgentName From " & MAINDB & ".Dbo.AgentMaster where AgentCode=S.AgentCode) AgentName,(Select Top 1 Oper_ShName from " & MAINDB & ".Dbo.Customer where CusCode=(select top 1 CusCode From " & MAINDB & ".Dbo.AgentMaster where AgentCode=S.AgentCode)) AgentShName,(select top 1 OperName From " & MAINDB & ".Dbo.Operator where Oper_Code=S.UpStaff) StaffName,AgentCode,UpStaff from SavMaster S  where isnull(de,'') <>'Y' and JDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                If Trim(TCusCode) = "" Then
                ElseIf Trim(TCusCode) = "0," Then
                Else
                    If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                        TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                        ' The scheme clause goes into both castr and TFilter, so the snapshot of
                        ' transactions is limited to the same schemes.
                        castr += "  and schemecode in(" & Trim(TCusCode) & ") "
                        TFilter += "  and schemecode in(" & Trim(TCusCode) & ") "
                    Else
                    End If
                End If
                TCusCode = ""
                With LstRecdType
                    For i = 0 To .Items.Count - 1
                        If .Items(i).Checked = True Then
                            If Trim(Mid(Trim(.Items(i).Text), 1, 10)) <> "ALL" Then
                                TCusCode = TCusCode & "'" & Replace(Trim(Mid(.Items(i).Text, InStr(Trim(.Items(i).Text), "`") + 1)), "'", "''") & "',"
                            End If
                        End If
                    Next
                End With
                If Trim(TCusCode) = "" Then
                ElseIf Trim(TCusCode) = "0," Then
                Else
                    If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                        TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                        ' The received-type clause is added to castr only. TFilter does not get
                        ' it, so the snapshot may include sav numbers that the listing itself
                        ' leaves out.
                        castr = castr & "  and isnull(RecdTypes,'') in(" & Trim(TCusCode) & ") "
                    Else
                    End If
                End If
                TCusCode = ""
                With CboBranch
                    For i = 0 To .Items.Count - 1
                        If .Items(i).Checked = True Or .Items(0).Checked = True Then
                            If Trim(Mid(Trim(.Items(i).Text), 1, 10)) <> "ALL" Then
                                TCusCode = TCusCode & Val(Trim(Mid(.Items(i).Text, InStr(Trim(.Items(i).Text), "`") + 1))) & ","
                            End If
                        End If
                    Next
                End With
                If Trim(TCusCode) = "" Then
                ElseIf Trim(TCusCode) = "0," Then
                Else
                    If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                        TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                        ' As in the pending report, the branch clause reaches the queries only
                        ' when ChkBranchSavingsOnly is ticked. In that case it is added to both
                        ' castr and TFilter.
                        If ChkBranchSavingsOnly.Checked = True Then
                            castr = castr & " and branch in(" & Trim(TCusCode) & ") "
                            TFilter += " and branch in(" & Trim(TCusCode) & ") "
                        Else
                            TValue = TValue & " and branch in(" & TCusCode & ")"
                            TValue2 = TValue2 & " and branch in(" & TCusCode & ")"
                        End If
                    Else
                    End If
                End If
                Dim TAgStr As String
                TAgStr = ""
                ' OnlyLatRep chooses the agent-by-scheme pivot grid instead of the row listing.
                ' The question is asked only when the agent/staff report box is ticked.
                Dim OnlyLatRep As Boolean  ' boolean are used for agent wise latest report
                OnlyLatRep = False
                If ChkAgentStaffReport.Checked = True Then
                    If MsgBox("Latest Report", vbQuestion + vbYesNo, "M.Prakash") = MsgBoxResult.Yes Then OnlyLatRep = True
                    ' Staff mode groups the rows on UpStaff. A positive code after the backtick in
                    ' CmbAgent limits the rows to that staff, with UpStaff cast to decimal for the
                    ' comparison; 0 or no code means all staff. Sorting by StaffName and UpStaff
                    ' keeps each staff's rows together for the group breaks below.
                    If UCase(Trim(CboAgentStaff.Text)) = "STAFF" Then ''-----Added  For Staff Wise Report
                        TAgStr = "S"
                        If Val(Trim(Mid(Trim(CmbAgent.Text), InStr(Trim(CmbAgent.Text), "`") + 1))) > 0 Then castr = castr & " and cast(S.UpStaff as decimal(20,5))=" & Val(Trim(Mid(Trim(CmbAgent.Text), InStr(Trim(CmbAgent.Text), "`") + 1)))
                        If Val(Trim(Mid(Trim(CmbAgent.Text), InStr(Trim(CmbAgent.Text), "`") + 1))) > 0 Then TFilter += " and cast(S.UpStaff as decimal(20,5))=" & Val(Trim(Mid(Trim(CmbAgent.Text), InStr(Trim(CmbAgent.Text), "`") + 1)))
                        ' No ORDER BY is added in latest mode, because castr then becomes a
                        ' derived table, and SQL Server does not allow ORDER BY inside a derived
                        ' table without TOP.
                        If OnlyLatRep = False Then castr += " Order by StaffName,UpStaff,SchemeCode,Branch,JDate,SavNo1 "
                    ElseIf UCase(Trim(CboAgentStaff.Text)) = "AGENT" Then
                        TAgStr = "A"
                        If Val(Trim(Mid(Trim(CmbAgent.Text), InStr(Trim(CmbAgent.Text), "`") + 1))) > 0 Then castr = castr & " and isnull(S.AgentCode,0)=" & Val(Trim(Mid(Trim(CmbAgent.Text), InStr(Trim(CmbAgent.Text), "`") + 1)))
                        If Val(Trim(Mid(Trim(CmbAgent.Text), InStr(Trim(CmbAgent.Text), "`") + 1))) > 0 Then TFilter += " and isnull(S.AgentCode,0)=" & Val(Trim(Mid(Trim(CmbAgent.Text), InStr(Trim(CmbAgent.Text), "`") + 1)))
                        If OnlyLatRep = False Then castr += " Order by AgentName,AgentCode,SchemeCode,Branch,JDate,SavNo1 "
                    Else ''-----Added  For Staff Wise Report
                        ' Any other text in CboAgentStaff falls back to the scheme layout, keyed
                        ' by the empty TAgStr.
                        TAgStr = ""
                        If OnlyLatRep = False Then castr += " Order by SchemeCode,Branch,JDate,SavNo1 "
                    End If
                Else
                    castr += " Order by SchemeCode,Branch,JDate,SavNo1 "
                End If

                TValue = ""
                TValue = conset.SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
                If Val(TValue) = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Sub
                savCode = Val(TValue)
                ' This check also rejects a negative SAVINGSCODE, which the zero test above lets
                ' through.
                If Val(savCode) <= 0 Then MsgBox("Invalid Savings Account Code") : Exit Sub

                ' The subquery gives the distinct sav numbers in the join range, narrowed by
                ' whatever scheme, branch and staff or agent clauses were collected. It does not
                ' include received types.
                TFilter = "Select Distinct SavNo from SavMaster S  where isnull(de,'') <>'Y' and JDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' " & TFilter & " "
                ' The snapshot table SKSavTran plus Node_ID is cleared, then rebuilt from both
                ' SavTran and SavTranL through UNION ALL. The INTO in the first SELECT creates the
                ' table for the combined result, so both tables must yield compatible columns for
                ' SELECT *.
                SKCLEAR("SKSavTran" & Node_ID, RepTranCon)
                ' GiftIssueWeight is the total of undeleted GiftTrans weight for the row's SavNo.
                ' Every transaction row of that SavNo carries the same figure, which is why the
                ' listing later takes MAX of it instead of summing.
                TValue = "select (Select sum(Weight) from GiftTrans where isnull(de,'')<>'Y' and SavNo=D.SavNo) GiftIssueWeight,* INTO  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " from savtran D where  isnull(de,'')<>'Y' and savno in(" & TFilter & ") union all select (Select sum(Weight) from GiftTrans where isnull(de,'')<>'Y' and SavNo=D.SavNo) GiftIssueWeight,* from savtranl D where  isnull(de,'')<>'Y' and SavNo in(" & TFilter & ") "

                ' The result of this create is not checked here. The queries below read the
                ' snapshot table directly.
                SKCREATE(TValue, TranCon)

                ' Latest mode wraps the filtered column list as derived table A, adds Qty and
                ' LastDate, and stores the result in SKAgStChit plus Node_ID. Qty counts and
                ' LastDate takes the latest of the receipts (RecIss 'R') with a positive amount
                ' that carry the savings Cuscode.
                If OnlyLatRep = True Then
                    SKCLEAR("SKAgStChit" & Trim(Node_ID), RepTranCon)
                    castr = "Select * into " & RepTranDB & ".Dbo.SKAgStChit" & Trim(Node_ID) & " from (Select (select count(*) from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and RecIss='R' and isnull(Amount,0)>0 ) Qty,(select max(RecDate) from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and RecIss='R' and isnull(Amount,0)>0 ) LastDate," & castr & ") A "
                    If SKCREATE(castr, TranCon) = False Then
                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Prakash") : Exit Sub
                    End If

                    ' The pivot grid starts with four columns: a serial number, the agent code
                    ' (hidden and used for matching), the agent name, and the agent's short name
                    ' under the AgentID header.
                    With MsfReport
                        .Clear()
                        .Rows.Count = 1
                        .Row = .Rows.Count - 1
                        .Cols.Count = 4
                        .Item(.Row, 0) = "Sno"
                        .Item(.Row, 1) = "Code"
                        .Cols(1).Visible = False
                        .Item(.Row, 2) = "Name"
                        .Item(.Row, 3) = "AgentID"
                        ' There is one grid row for each distinct combination of agent code, name
                        ' and short name, sorted by name. The serial number is simply the row
                        ' index.
                        castr = "Select distinct AgentCode Code,AgentName Name,AgentShName from SKAgStChit" & Trim(Node_ID) & " Order by Name"
                        rs5 = SKDATA(castr, RepTranCon)
                        Do While rs5.Read
                            .Rows.Count = .Rows.Count + 1
                            .Row = .Rows.Count - 1
                            .Item(.Row, 0) = .Row
                            .Item(.Row, 1) = Val(rs5.Item("Code") & "")
                            .Item(.Row, 2) = Trim(rs5.Item("Name") & "")
                            .Item(.Row, 3) = Trim(rs5.Item("AgentShName") & "")
                        Loop
                        ' Each scheme adds two columns: a hidden one holding the code, then a
                        ' visible one holding the name. With schemes 3 and 7, columns 4 and 6 hold
                        ' the codes, 5 and 7 the names, and TOTAL lands in column 8.
                        castr = "Select distinct SchemeCode Code,Scheme Name from SKAgStChit" & Trim(Node_ID) & " Order by Code"
                        rs5 = SKDATA(castr, RepTranCon)
                        Do While rs5.Read
                            .Cols.Count = .Cols.Count + 2
                            .Item(0, .Cols.Count - 2) = Val(rs5.Item("Code") & "")
                            .Cols(.Cols.Count - 2).Visible = False
                            .Item(0, .Cols.Count - 1) = Trim(rs5.Item("Name") & "")
                        Loop
                        .Cols.Count = .Cols.Count + 1
                        .Item(0, .Cols.Count - 1) = "TOTAL"
                        ' Amounts are summed per scheme and agent. Each sum is added to the agent
                        ' row whose hidden code matches, in the name column just to the right of
                        ' the matching scheme code, and to that row's TOTAL.
                        castr = "Select sum(Amount) Amount,SchemeCode,AgentCode Code from SKAgStChit" & Trim(Node_ID) & " group by SchemeCode,AgentCode Order by SchemeCode,AgentCode"
                        rs5 = SKDATA(castr, RepTranCon)
                        Do While rs5.Read
                            For i = 1 To .Rows.Count - 1
                                If Val(rs5.Item("Code") & "") = Val(.Item(i, 1) & "") Then
                                    ' The extra K = K + 1 inside the loop makes it move in steps
                                    ' of two, so K visits only the hidden code columns 4, 6 and so
                                    ' on. For agent 12, scheme 7 and 500, the amount is added to
                                    ' column 7 of agent 12's row and to its last column.
                                    For K = 4 To .Cols.Count - 2 ''2 + 2 Set For Total column and Scheme Code
                                        If Val(rs5.Item("SchemeCode") & "") = Val(.Item(0, K) & "") Then
                                            .Item(i, K + 1) = Format(Val(.Item(i, K + 1) & "") + Val(rs5.Item("Amount") & ""), "0.00")
                                        End If
                                        K = K + 1
                                    Next
                                    .Item(i, .Cols.Count - 1) = Format(Val(.Item(i, .Cols.Count - 1) & "") + Val(rs5.Item("Amount") & ""), "0.00")
                                End If
                            Next
                        Loop

                        ' A total row is appended below the agent rows. Each column from the fifth
                        ' to the last is summed over the data rows, from row 1 up to the row just
                        ' above the total row.
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 2) = "TOTAL"
                        For i = 1 To .Rows.Count - 2
                            For K = 4 To .Cols.Count - 2 '2 + 2 Set For Total column and Scheme Code
                                .Item(.Row, K + 1) = Format(Val(.Item(i, K + 1) & "") + Val(.Item(.Row, K + 1)), "0.00")
                            Next
                        Next
                        ' The total row takes the cyan style and header row 0 the green style. The
                        ' columns are then sized to their contents, because the pivot sets no
                        ' fixed widths.
                        For i = 0 To .Cols.Count - 1
                            .SetCellStyle(.Row, i, obj8)
                        Next
                        For i = 0 To .Cols.Count - 1
                            .SetCellStyle(0, i, obj7)
                        Next
                        .AutoSizeCols()
                    End With
                Else
                    ' The listing query puts extra columns in front of castr's column list.
                    ' GiftIssueWeight takes MAX over the snapshot because that figure is repeated
                    ' on each transaction row. Weight sums only the receipts whose No_ins is 1.
                    ' Qty and LastDate work as in the latest report. The query runs on TranCon,
                    ' with the snapshot table named in full.
                    castr = "Select (Select max(GiftIssueWeight) from " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " where SavNo=S.SavNo) GiftIssueWeight,(select count(*) from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and RecIss='R' and isnull(Amount,0)>0 ) Qty,(select sum(Weight) from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and RecIss='R' and isnull(No_ins,0)=1 ) Weight,(select max(RecDate) from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and RecIss='R' and isnull(Amount,0)>0 ) LastDate," & castr
                    rs5 = SKDATA(castr, TranCon)
                    ' The totals form three levels. Tamount, Tscwt, tscount and Tgiftwt are per
                    ' scheme. The TStaff values and tagcount cover one staff member or agent in
                    ' either mode. The TGrand values cover the whole report.
                    Dim Sno As Integer = 0
                    Dim AccScheme As String = ""
                    Dim AccAgent As Double = 0
                    Dim Accwt As Double = 0
                    Dim Tshdr As String = ""
                    Dim Tamount As Double = 0
                    Dim Tscwt As Double = 0
                    Dim tscount As Double = 0
                    Dim Tgiftwt As Double = 0
                    Dim TStaffAmt As Double = 0
                    Dim TStaffwt As Double = 0
                    Dim tagcount As Double = 0
                    Dim TStaffGift As Double = 0
                    Dim TGrandAmt As Double = 0
                    Dim TGrandwt As Double = 0
                    Dim TGrandCount As Double = 0
                    Dim TgrandGift As Double = 0
                    Dim AgXSchAmt As Double = 0
                    Dim AgXSchWt As Double = 0
                    Dim AgXSchCount As Double = 0

                    With MsfReport
                        .Clear()
                        ' The listing has 14 columns. Column 0 (scheme) and column 9 are hidden,
                        ' and the installment count in column 10 and the last-paid month in column
                        ' 11 are set to hidden as well.
                        .Cols.Count = 14
                        .Rows.Count = 1
                        .Row = .Rows.Count - 1
                        .Item(.Row, 0) = "SCHEME" : .Cols(0).Visible = False
                        .Item(.Row, 1) = "JDATE"
                        .Item(.Row, 2) = "SAV_NO"
                        .Item(.Row, 3) = "AMOUNT"
                        .Item(.Row, 4) = "WEIGHT"
                        .Item(.Row, 5) = "CUS_NAME"
                        .Item(.Row, 6) = "GIFT WT"
                        .Item(.Row, 7) = "CELL"
                        .Item(.Row, 8) = "ADDRESS"
                        .Item(.Row, 10) = "NO_INS"
                        .Item(.Row, 11) = "LAST PAID"
                        .Item(.Row, 12) = "NEWCUS"
                        .Item(.Row, 13) = "ID PROOF"
                        .Cols(0).Width = 150
                        .Cols(1).Width = 90
                        .Cols(2).Width = 100
                        .Cols(3).Width = 100
                        .Cols(4).Width = 100
                        .Cols(5).Width = 200
                        .Cols(6).Width = 110
                        .Cols(7).Width = 110
                        .Cols(8).Width = 300
                        .Cols(9).Visible = False
                        .Cols(10).Width = 60
                        .Cols(11).Width = 50
                        .Cols(10).Visible = False
                        .Cols(11).Visible = False
                        .Cols(12).Width = 70
                        .Cols(13).Width = 125

                        R = 0
                        AccScheme = ""
                        ' AccAgent starts at a fractional value, so it differs from any whole
                        ' staff or agent code read through Val and the first record always opens a
                        ' group.
                        AccAgent = 123456.123456
                        Accwt = 123456.123456

                        ' Scheme layout: the grouping follows scheme codes, and ChkAbstruct
                        ' switches between one line per account and one line per join date.
                        If TAgStr = "" Then
                            Do While rs5.Read
                                ' AccScheme starts as "", which Val reads as 0, so the first
                                ' record with a non-zero scheme code writes a scheme header row.
                                If Val(AccScheme) <> Val(rs5.Item("Schemecode") & "") Then
                                    If Val(Tamount) <> 0 Or Val(Tscwt) <> 0 Then
                                        .Rows.Count = .Rows.Count + 1
                                        .Row = .Rows.Count - 1
                                        .Item(.Row, 0) = ""
                                        .Item(.Row, 1) = ""
                                        .Item(.Row, 2) = "TOTAL"
                                        .Item(.Row, 3) = Format(Tamount, "0.00")
                                        .Item(.Row, 4) = Format(Tscwt, "0.000")
                                        .Item(.Row, 5) = "Count " & tscount
                                        .Item(.Row, 6) = Format(Tgiftwt, "0.000")
                                        Tamount = 0 : tscount = 0 : Tscwt = 0 : Tgiftwt = 0
                                        For i = 0 To .Cols.Count - 1
                                            .SetCellStyle(.Row, i, obj6)
                                        Next
                                    End If
                                    .Rows.Count = .Rows.Count + 1
                                    .Row = .Rows.Count - 1
                                    .Item(.Row, 0) = ""
                                    .Item(.Row, 1) = ""
                                    .Item(.Row, 2) = Trim(rs5.Item("SCHEME") & "")
                                    For i = 0 To .Cols.Count - 1
                                        .SetCellStyle(.Row, i, obj7)
                                    Next
                                End If
                                AccScheme = Val(rs5.Item("SchemeCode") & "")
                                ' In abstract mode, consecutive accounts with the same join date
                                ' share one row. Their amounts and weights are added into that
                                ' row's cells, and column 5 counts the accounts. Two accounts of
                                ' 500 and 1000 with the same join date give a single row showing
                                ' 1500.00 with a count of 2.
                                If ChkAbstruct.Checked = True Then
                                    ' A new row is started only when the join date text differs
                                    ' from the previous record's. Otherwise .Row still points at
                                    ' the row being accumulated.
                                    If UCase(Trim(Tshdr)) <> UCase(Trim(rs5.Item("JoinDate") & "")) Then
                                        .Rows.Count = .Rows.Count + 1
                                        .Row = .Rows.Count - 1
                                    End If
                                    .Item(.Row, 0) = Trim(rs5.Item("SCHEME") & "")
                                    .Item(.Row, 1) = Trim(rs5.Item("JoinDATE") & "")
                                    .Item(.Row, 3) = Format(Val(.Item(.Row, 3) & "") + Val(rs5.Item("AMOUNT") & ""), "0.00")
                                    .Item(.Row, 4) = Format(Val(.Item(.Row, 4) & "") + Val(rs5.Item("Weight") & ""), "0.000")
                                    Tamount = Tamount + Val(rs5.Item("AMOUNT") & "")
                                    Tscwt = Tscwt + Val(rs5.Item("Weight") & "")
                                    TGrandAmt = TGrandAmt + Val(rs5.Item("AMOUNT") & "")
                                    TGrandwt = TGrandwt + Val(rs5.Item("Weight") & "")
                                    ' Gift weight is rounded to three places through Format before
                                    ' it is added, so the running totals follow the displayed
                                    ' precision.
                                    Tgiftwt = Val(Tgiftwt) + Val(Format(Val(rs5.Item("GiftIssueWeight") & ""), "0.000"))
                                    TgrandGift = Val(TgrandGift) + Val(Format(Val(rs5.Item("GiftIssueWeight") & ""), "0.000"))
                                    TStaffGift = Val(TStaffGift) + Val(Format(Val(rs5.Item("GiftIssueWeight") & ""), "0.000"))
                                    tscount = tscount + 1 : TGrandCount = TGrandCount + 1

                                    .Item(.Row, 5) = Val(Val(.Item(.Row, 5) & "") + 1)
                                    .SetCellStyle(.Row, 5, obj)

                                    ' The join date is kept upper-cased and trimmed, matching how
                                    ' it is compared above.
                                    Tshdr = UCase(Trim(rs5.Item("JoinDate") & ""))
                                Else
                                    ' In detail mode, each record gets its own row, and the totals
                                    ' are added from the formatted amount and weight cells.
                                    .Rows.Count = .Rows.Count + 1
                                    .Row = .Rows.Count - 1
                                    .Item(.Row, 0) = Trim(rs5.Item("SCHEME") & "")
                                    .Item(.Row, 1) = Trim(rs5.Item("JoinDATE") & "")
                                    .Item(.Row, 2) = Trim(rs5.Item("SAVNO") & "")
                                    .Item(.Row, 3) = Format(Val(rs5.Item("AMOUNT") & ""), "0.00")
                                    .Item(.Row, 4) = Format(Val(rs5.Item("Weight") & ""), "0.000")

                                    Tamount = Tamount + Val(.Item(.Row, 3) & "")
                                    Tscwt = Tscwt + Val(.Item(.Row, 4) & "")
                                    TGrandAmt = TGrandAmt + Val(.Item(.Row, 3) & "")
                                    TGrandwt = TGrandwt + Val(.Item(.Row, 4) & "")

                                    tscount = tscount + 1 : TGrandCount = TGrandCount + 1

                                    .Item(.Row, 5) = Trim(rs5.Item("NAME") & "")
                                    .Item(.Row, 6) = Format(Val(rs5.Item("GiftIssueWeight") & ""), "0.000")
                                    Tgiftwt = Val(Tgiftwt) + Val(Format(Val(rs5.Item("GiftIssueWeight") & ""), "0.000"))
                                    TgrandGift = Val(TgrandGift) + Val(Format(Val(rs5.Item("GiftIssueWeight") & ""), "0.000"))
                                    TStaffGift = Val(TStaffGift) + Val(Format(Val(rs5.Item("GiftIssueWeight") & ""), "0.000"))

                                    .Item(.Row, 7) = Trim(rs5.Item("CELL") & "")
                                    .Item(.Row, 8) = Trim(rs5.Item("ADDRESS") & "")
                                    .Item(.Row, 10) = Trim(rs5.Item("Qty") & "")
                                    ' A null last receipt date leaves the cell blank. Otherwise
                                    ' only the month and year are shown, as MM-yyyy.
                                    If Trim(rs5.Item("LastDate") & "") <> "" Then .Item(.Row, 11) = Format(rs5.Item("LastDate"), "MM-yyyy")
                                    .Item(.Row, 12) = Trim(rs5.Item("NewCus") & "")
                                    .Item(.Row, 13) = Trim(rs5.Item("IDProof") & "")
                                End If
                                R = R + 1
                            Loop
                            ' The last scheme's TOTAL row is written after the loop, because a
                            ' scheme change inside the loop closes only the previous scheme.
                            If Val(Tamount) <> 0 Or Val(Tscwt) <> 0 Then
                                .Rows.Count = .Rows.Count + 1
                                .Row = .Rows.Count - 1
                                .Item(.Row, 0) = ""
                                .Item(.Row, 1) = ""
                                .Item(.Row, 2) = "TOTAL"
                                .Item(.Row, 3) = Format(Tamount, "0.00")
                                .Item(.Row, 4) = Format(Tscwt, "0.000")
                                .Item(.Row, 5) = "Count " & tscount
                                .Item(.Row, 6) = Format(Tgiftwt, "0.000")
                                For i = 0 To .Cols.Count - 1
                                    .SetCellStyle(.Row, i, obj6)
                                Next
                            End If
                            ' GRAND TOTAL uses the report-wide sums and count, including gift
                            ' weight, and is left out when both the amount and the weight are
                            ' zero.
                            If Val(TGrandAmt) <> 0 Or Val(TGrandwt) <> 0 Then
                                .Rows.Count = .Rows.Count + 1
                                .Row = .Rows.Count - 1
                                .Item(.Row, 0) = ""
                                .Item(.Row, 1) = ""
                                .Item(.Row, 2) = "GRAND TOTAL"
                                .Item(.Row, 3) = Format(TGrandAmt, "0.00")
                                .Item(.Row, 4) = Format(TGrandwt, "0.000")
                                .Item(.Row, 5) = "Count " & TGrandCount
                                .Item(.Row, 6) = Format(TgrandGift, "0.000")
                                For i = 0 To .Cols.Count - 1
                                    .SetCellStyle(.Row, i, obj8)
                                Next
                            End If
                        ElseIf TAgStr = "S" Then  '''-----------Added  For Staff Wise(Latest report,Staff wise Report)
                            Do While rs5.Read
                                ' A change of staff first closes the previous group. In detail
                                ' mode it writes the open SCHEME TOTAL, then a light-grey STAFF
                                ' TOTAL row.
                                If Val(AccAgent) <> Val(rs5.Item("UpStaff") & "") Then
                                    If ChkAbstruct.Checked = False Then
                                        If Val(Tamount) <> 0 Or Val(Tscwt) <> 0 Then
                                            .Rows.Count = .Rows.Count + 1
                                            .Row = .Rows.Count - 1
                                            .Item(.Row, 0) = ""
                                            .Item(.Row, 1) = ""
                                            .Item(.Row, 2) = "SCHEME TOTAL"
                                            .Item(.Row, 3) = Format(Tamount, "0.00")
                                            .Item(.Row, 4) = Format(Tscwt, "0.000")
                                            .Item(.Row, 5) = "Count " & tscount
                                            .Item(.Row, 6) = Format(Tgiftwt, "0.000")
                                            Tamount = 0 : tscount = 0 : Tscwt = 0 : Tgiftwt = 0
                                            For i = 0 To .Cols.Count - 1
                                                .SetCellStyle(.Row, i, obj6)
                                            Next
                                        End If
                                        If Val(TStaffAmt) <> 0 Or Val(TStaffwt) <> 0 Then
                                            .Rows.Count = .Rows.Count + 1
                                            .Row = .Rows.Count - 1
                                            .Item(.Row, 0) = ""
                                            .Item(.Row, 1) = ""
                                            .Item(.Row, 2) = "STAFF TOTAL"
                                            .Item(.Row, 3) = Format(TStaffAmt, "0.00")
                                            .Item(.Row, 4) = Format(TStaffwt, "0.000")
                                            .Item(.Row, 5) = "Count " & tagcount
                                            .Item(.Row, 6) = Format(TStaffGift, "0.000")
                                            TStaffAmt = 0 : tagcount = 0 : TStaffwt = 0 : TStaffGift = 0
                                            For i = 0 To .Cols.Count - 1
                                                .SetCellStyle(.Row, i, obj9)
                                            Next
                                        End If
                                    Else
                                        ' In abstract mode, the only row added for a staff member
                                        ' is the header, so the totals are written into that last
                                        ' row beside the staff name. The result is one
                                        ' white-styled line per staff member.
                                        If Val(TStaffAmt) <> 0 Or Val(TStaffwt) <> 0 Then
                                            .Row = .Rows.Count - 1
                                            .Item(.Row, 0) = ""
                                            .Item(.Row, 1) = ""
                                            .Item(.Row, 3) = Format(TStaffAmt, "0.00")
                                            .Item(.Row, 4) = Format(TStaffwt, "0.000")
                                            .Item(.Row, 5) = "Count " & tagcount
                                            .Item(.Row, 6) = Format(TStaffGift, "0.000")
                                            TStaffAmt = 0 : tagcount = 0 : TStaffwt = 0 : TStaffGift = 0
                                            For i = 0 To .Cols.Count - 1
                                                .SetCellStyle(.Row, i, obj10)
                                            Next
                                        End If
                                    End If
                                    ' A green header row names the new staff member. In detail
                                    ' mode a cyan header follows, naming the scheme of this first
                                    ' record.
                                    .Rows.Count = .Rows.Count + 1
                                    .Row = .Rows.Count - 1
                                    .Item(.Row, 0) = ""
                                    .Item(.Row, 1) = ""
                                    .Item(.Row, 2) = Trim(rs5.Item("StaffName") & "")
                                    For i = 0 To .Cols.Count - 1
                                        .SetCellStyle(.Row, i, obj7)
                                    Next

                                    If ChkAbstruct.Checked = False Then
                                        .Rows.Count = .Rows.Count + 1
                                        .Row = .Rows.Count - 1
                                        .Item(.Row, 0) = ""
                                        .Item(.Row, 1) = ""
                                        .Item(.Row, 2) = Trim(rs5.Item("SCHEME") & "")
                                        For i = 0 To .Cols.Count - 1
                                            .SetCellStyle(.Row, i, obj8)
                                        Next
                                    End If
                                    ' Both keys are stored here, so the scheme-change test just
                                    ' below does not fire again for the record that opened the
                                    ' group.
                                    AccAgent = Val(rs5.Item("UpStaff") & "")
                                    AccScheme = Val(rs5.Item("SchemeCode") & "")
                                End If
                                If ChkAbstruct.Checked = False Then
                                    ' Within the same staff member, a change of scheme writes the
                                    ' previous SCHEME TOTAL and a new scheme header, while the
                                    ' staff totals keep running.
                                    If Val(AccScheme) <> Val(rs5.Item("Schemecode") & "") Then
                                        If Val(Tamount) <> 0 Or Val(Tscwt) <> 0 Then
                                            .Rows.Count = .Rows.Count + 1
                                            .Row = .Rows.Count - 1
                                            .Item(.Row, 0) = ""
                                            .Item(.Row, 1) = ""
                                            .Item(.Row, 2) = "SCHEME TOTAL"
                                            .Item(.Row, 3) = Format(Tamount, "0.00")
                                            .Item(.Row, 4) = Format(Tscwt, "0.000")
                                            .Item(.Row, 5) = "Count " & tscount
                                            .Item(.Row, 6) = Format(Tgiftwt, "0.000")
                                            Tamount = 0 : tscount = 0 : Tscwt = 0 : Tgiftwt = 0
                                            For i = 0 To .Cols.Count - 1
                                                .SetCellStyle(.Row, i, obj6)
                                            Next
                                        End If
                                        .Rows.Count = .Rows.Count + 1
                                        .Row = .Rows.Count - 1
                                        .Item(.Row, 0) = ""
                                        .Item(.Row, 1) = ""
                                        .Item(.Row, 2) = Trim(rs5.Item("SCHEME") & "")
                                        For i = 0 To .Cols.Count - 1
                                            .SetCellStyle(.Row, i, obj8)
                                        Next
                                    End If
                                End If
                                AccScheme = Val(rs5.Item("SchemeCode") & "")
                                ' The detail row adds into every level at once: scheme, staff,
                                ' grand and the per-group AgXSch values. It follows the same
                                ' column layout as the scheme listing.
                                If ChkAbstruct.Checked = False Then
                                    .Rows.Count = .Rows.Count + 1
                                    .Row = .Rows.Count - 1
                                    .Item(.Row, 0) = Trim(rs5.Item("SCHEME") & "")
                                    .Item(.Row, 1) = Trim(rs5.Item("JoinDATE") & "")
                                    .Item(.Row, 2) = Trim(rs5.Item("SAVNO") & "")
                                    .Item(.Row, 3) = Format(Val(rs5.Item("AMOUNT") & ""), "0.00")
                                    .Item(.Row, 4) = Format(Val(rs5.Item("Weight") & ""), "0.000")

                                    Tamount = Tamount + Val(.Item(.Row, 3) & "")
                                    Tscwt = Tscwt + Val(.Item(.Row, 4) & "")
                                    TGrandAmt = TGrandAmt + Val(.Item(.Row, 3) & "")
                                    TGrandwt = TGrandwt + Val(.Item(.Row, 4) & "")
                                    TStaffAmt = TStaffAmt + Val(.Item(.Row, 3) & "")
                                    TStaffwt = TStaffwt + Val(.Item(.Row, 4) & "")
                                    AgXSchAmt = AgXSchAmt + Val(.Item(.Row, 3) & "")
                                    AgXSchWt = AgXSchWt + Val(.Item(.Row, 4) & "")
                                    tscount = tscount + 1
                                    tagcount = tagcount + 1
                                    TGrandCount = TGrandCount + 1
                                    AgXSchCount = AgXSchCount + 1

                                    .Item(.Row, 5) = Trim(rs5.Item("NAME") & "")
                                    .Item(.Row, 6) = Format(Val(rs5.Item("GiftIssueWeight") & ""), "0.000")
                                    Tgiftwt = Val(Tgiftwt) + Val(Format(Val(rs5.Item("GiftIssueWeight") & ""), "0.000"))
                                    TgrandGift = Val(TgrandGift) + Val(Format(Val(rs5.Item("GiftIssueWeight") & ""), "0.000"))
                                    TStaffGift = Val(TStaffGift) + Val(Format(Val(rs5.Item("GiftIssueWeight") & ""), "0.000"))

                                    .Item(.Row, 7) = Trim(rs5.Item("Cell") & "")
                                    .Item(.Row, 8) = Trim(rs5.Item("ADDRESS") & "")
                                    .Item(.Row, 10) = Trim(rs5.Item("Qty") & "")
                                    If Trim(rs5.Item("LastDate") & "") <> "" Then .Item(.Row, 11) = Format(rs5.Item("LastDate"), "MM-yyyy")
                                    .Item(.Row, 12) = Trim(rs5.Item("NewCus") & "")
                                    .Item(.Row, 13) = Trim(rs5.Item("IDProof") & "")
                                Else
                                    ' The abstract branch writes no row for each account and only
                                    ' accumulates, applying the same Format and Val rounding to
                                    ' match the displayed totals.
                                    Tamount = Tamount + Val(Format(Val(rs5.Item("AMOUNT") & ""), "0.00"))
                                    Tscwt = Tscwt + Val(Format(Val(rs5.Item("Weight") & ""), "0.000"))
                                    TGrandAmt = TGrandAmt + Val(Format(Val(rs5.Item("AMOUNT") & ""), "0.00"))
                                    TGrandwt = TGrandwt + Val(Format(Val(rs5.Item("Weight") & ""), "0.000"))
                                    TStaffAmt = TStaffAmt + Val(Format(Val(rs5.Item("AMOUNT") & ""), "0.00"))
                                    TStaffwt = TStaffwt + Val(Format(Val(rs5.Item("Weight") & ""), "0.000"))
                                    Tgiftwt = Val(Tgiftwt) + Val(Format(Val(rs5.Item("GiftIssueWeight") & ""), "0.000"))
                                    TgrandGift = Val(TgrandGift) + Val(Format(Val(rs5.Item("GiftIssueWeight") & ""), "0.000"))
                                    TStaffGift = Val(TStaffGift) + Val(Format(Val(rs5.Item("GiftIssueWeight") & ""), "0.000"))
                                    AgXSchAmt = AgXSchAmt + Val(Format(Val(rs5.Item("AMOUNT") & ""), "0.00"))
                                    AgXSchWt = AgXSchWt + Val(Format(Val(rs5.Item("Weight") & ""), "0.000"))
                                    tscount = tscount + 1
                                    tagcount = tagcount + 1
                                    TGrandCount = TGrandCount + 1
                                    AgXSchCount = AgXSchCount + 1
                                End If
                                R = R + 1
                            Loop
                            ' After the loop, the last scheme's total and the last staff total are
                            ' written. In detail mode these are new rows.
                            If ChkAbstruct.Checked = False Then
                                If Val(Tamount) <> 0 Or Val(Tscwt) <> 0 Then
                                    .Rows.Count = .Rows.Count + 1
                                    .Row = .Rows.Count - 1
                                    .Item(.Row, 0) = ""
                                    .Item(.Row, 1) = ""
                                    .Item(.Row, 2) = "SCHEME TOTAL"
                                    .Item(.Row, 3) = Format(Tamount, "0.00")
                                    .Item(.Row, 4) = Format(Tscwt, "0.000")
                                    .Item(.Row, 5) = "Count " & tscount
                                    .Item(.Row, 6) = Format(Tgiftwt, "0.000")
                                    For i = 0 To .Cols.Count - 1
                                        .SetCellStyle(.Row, i, obj6)
                                    Next
                                End If
                                If Val(TStaffAmt) <> 0 Or Val(TStaffwt) <> 0 Then
                                    .Rows.Count = .Rows.Count + 1
                                    .Row = .Rows.Count - 1
                                    .Item(.Row, 0) = ""
                                    .Item(.Row, 1) = ""
                                    .Item(.Row, 2) = "STAFF TOTAL"
                                    .Item(.Row, 3) = Format(TStaffAmt, "0.00")
                                    .Item(.Row, 4) = Format(TStaffwt, "0.000")
                                    .Item(.Row, 5) = "Count " & tagcount
                                    .Item(.Row, 6) = Format(TStaffGift, "0.000")
                                    For i = 0 To .Cols.Count - 1
                                        .SetCellStyle(.Row, i, obj9)
                                    Next
                                End If
                            Else
                                ' In abstract mode, the final staff totals go into the last row,
                                ' which is that staff member's header, completing its one-line
                                ' summary.
                                If Val(TStaffAmt) <> 0 Or Val(TStaffwt) <> 0 Then
                                    .Row = .Rows.Count - 1
                                    .Item(.Row, 0) = ""
                                    .Item(.Row, 1) = ""
                                    .Item(.Row, 3) = Format(TStaffAmt, "0.00")
                                    .Item(.Row, 4) = Format(TStaffwt, "0.000")
                                    .Item(.Row, 5) = "Count " & tagcount
                                    .Item(.Row, 6) = Format(TStaffGift, "0.000")
                                    For i = 0 To .Cols.Count - 1
                                        .SetCellStyle(.Row, i, obj10)
                                    Next
                                End If
                            End If
                            ' GRAND TOTAL closes the staff layout, using the report-wide sums and
                            ' count.
                            If Val(TGrandAmt) <> 0 Or Val(TGrandwt) <> 0 Then
                                .Rows.Count = .Rows.Count + 1
                                .Row = .Rows.Count - 1
                                .Item(.Row, 0) = ""
                                .Item(.Row, 1) = ""
                                .Item(.Row, 2) = "GRAND TOTAL"
                                .Item(.Row, 3) = Format(TGrandAmt, "0.00")
                                .Item(.Row, 4) = Format(TGrandwt, "0.000")
                                .Item(.Row, 5) = "Count " & TGrandCount
                                .Item(.Row, 6) = Format(TgrandGift, "0.000")
                                For i = 0 To .Cols.Count - 1
                                    .SetCellStyle(.Row, i, obj8)
                                Next
                            End If
                        Else '' ----Agent Wise
                            Do While rs5.Read
                                ' A change of agent closes the previous group. In detail mode that
                                ' means the open SCHEME TOTAL and then the AGENT TOTAL. In
                                ' abstract mode the totals are written into the previous agent's
                                ' header row.
                                If Val(AccAgent) <> Val(rs5.Item("AgentCode") & "") Then
                                    If ChkAbstruct.Checked = False Then
                                        If Val(Tamount) <> 0 Or Val(Tscwt) <> 0 Then
                                            .Rows.Count = .Rows.Count + 1
                                            .Row = .Rows.Count - 1
                                            .Item(.Row, 0) = ""
                                            .Item(.Row, 1) = ""
                                            .Item(.Row, 2) = "SCHEME TOTAL"
                                            .Item(.Row, 3) = Format(Tamount, "0.00")
                                            .Item(.Row, 4) = Format(Tscwt, "0.000")
                                            .Item(.Row, 5) = "Count " & tscount
                                            .Item(.Row, 6) = Format(Tgiftwt, "0.000")
                                            Tamount = 0 : tscount = 0 : Tscwt = 0 : Tgiftwt = 0
                                            For i = 0 To .Cols.Count - 1
                                                .SetCellStyle(.Row, i, obj6)
                                            Next
                                        End If
                                        If Val(TStaffAmt) <> 0 Or Val(TStaffwt) <> 0 Then
                                            .Rows.Count = .Rows.Count + 1
                                            .Row = .Rows.Count - 1
                                            .Item(.Row, 0) = ""
                                            .Item(.Row, 1) = ""
                                            .Item(.Row, 2) = "AGENT TOTAL"
                                            .Item(.Row, 3) = Format(TStaffAmt, "0.00")
                                            .Item(.Row, 4) = Format(TStaffwt, "0.000")
                                            .Item(.Row, 5) = "Count " & tagcount
                                            .Item(.Row, 6) = Format(TStaffGift, "0.000")
                                            TStaffAmt = 0 : tagcount = 0 : TStaffwt = 0 : TStaffGift = 0
                                            For i = 0 To .Cols.Count - 1
                                                .SetCellStyle(.Row, i, obj9)
                                            Next
                                        End If
                                    Else
                                        If Val(TStaffAmt) <> 0 Or Val(TStaffwt) <> 0 Then
                                            .Row = .Rows.Count - 1
                                            .Item(.Row, 0) = ""
                                            .Item(.Row, 1) = ""
                                            .Item(.Row, 3) = Format(TStaffAmt, "0.00")
                                            .Item(.Row, 4) = Format(TStaffwt, "0.000")
                                            .Item(.Row, 5) = "Count " & tagcount
                                            .Item(.Row, 6) = Format(TStaffGift, "0.000")
                                            TStaffAmt = 0 : tagcount = 0 : TStaffwt = 0 : TStaffGift = 0
                                            For i = 0 To .Cols.Count - 1
                                                .SetCellStyle(.Row, i, obj10)
                                            Next
                                        End If
                                    End If
                                    .Rows.Count = .Rows.Count + 1
                                    .Row = .Rows.Count - 1
                                    .Item(.Row, 0) = ""
                                    .Item(.Row, 1) = ""
                                    .Item(.Row, 2) = Trim(rs5.Item("AgentName") & "")
                                    For i = 0 To .Cols.Count - 1
                                        .SetCellStyle(.Row, i, obj7)
                                    Next

                                    If ChkAbstruct.Checked = False Then
                                        .Rows.Count = .Rows.Count + 1
                                        .Row = .Rows.Count - 1
                                        .Item(.Row, 0) = ""
                                        .Item(.Row, 1) = ""
                                        .Item(.Row, 2) = Trim(rs5.Item("SCHEME") & "")
                                        For i = 0 To .Cols.Count - 1
                                            .SetCellStyle(.Row, i, obj8)
                                        Next
                                    End If
                                    ' Storing both keys after the header keeps the scheme-change
                                    ' test below from adding a second scheme header for this
                                    ' record.
                                    AccAgent = Val(rs5.Item("AgentCode") & "")
                                    AccScheme = Val(rs5.Item("SchemeCode") & "")
                                End If
                                If ChkAbstruct.Checked = False Then
                                    ' A change of scheme within the same agent closes the previous
                                    ' scheme's total and writes a cyan header for the new scheme.
                                    If Val(AccScheme) <> Val(rs5.Item("Schemecode") & "") Then
                                        If Val(Tamount) <> 0 Or Val(Tscwt) <> 0 Then
                                            .Rows.Count = .Rows.Count + 1
                                            .Row = .Rows.Count - 1
                                            .Item(.Row, 0) = ""
                                            .Item(.Row, 1) = ""
                                            .Item(.Row, 2) = "SCHEME TOTAL"
                                            .Item(.Row, 3) = Format(Tamount, "0.00")
                                            .Item(.Row, 4) = Format(Tscwt, "0.000")
                                            .Item(.Row, 5) = "Count " & tscount
                                            .Item(.Row, 6) = Format(Tgiftwt, "0.000")
                                            Tamount = 0 : tscount = 0 : Tscwt = 0 : Tgiftwt = 0
                                            For i = 0 To .Cols.Count - 1
                                                .SetCellStyle(.Row, i, obj6)
                                            Next
                                        End If
                                        .Rows.Count = .Rows.Count + 1
                                        .Row = .Rows.Count - 1
                                        .Item(.Row, 0) = ""
                                        .Item(.Row, 1) = ""
                                        .Item(.Row, 2) = Trim(rs5.Item("SCHEME") & "")
                                        For i = 0 To .Cols.Count - 1
                                            .SetCellStyle(.Row, i, obj8)
                                        Next
                                    End If
                                    AccScheme = Val(rs5.Item("SchemeCode") & "")

                                    ' Detail row for one account. Its amount and weight go into
                                    ' the scheme, agent and grand totals, and the gift weight is
                                    ' shown and added at the same time.
                                    .Rows.Count = .Rows.Count + 1
                                    .Row = .Rows.Count - 1
                                    .Item(.Row, 0) = Trim(rs5.Item("SCHEME") & "")
                                    .Item(.Row, 1) = Trim(rs5.Item("JoinDATE") & "")
                                    .Item(.Row, 2) = Trim(rs5.Item("SAVNO") & "")
                                    .Item(.Row, 3) = Format(Val(rs5.Item("AMOUNT") & ""), "0.00")
                                    .Item(.Row, 4) = Format(Val(rs5.Item("Weight") & ""), "0.000")

                                    Tamount = Tamount + Val(.Item(.Row, 3) & "")
                                    Tscwt = Tscwt + Val(.Item(.Row, 4) & "")
                                    TGrandAmt = TGrandAmt + Val(.Item(.Row, 3) & "")
                                    TGrandwt = TGrandwt + Val(.Item(.Row, 4) & "")
                                    TStaffAmt = TStaffAmt + Val(.Item(.Row, 3) & "")
                                    TStaffwt = TStaffwt + Val(.Item(.Row, 4) & "")
                                    AgXSchAmt = AgXSchAmt + Val(.Item(.Row, 3) & "")
                                    AgXSchWt = AgXSchWt + Val(.Item(.Row, 4) & "")
                                    tscount = tscount + 1
                                    tagcount = tagcount + 1
                                    TGrandCount = TGrandCount + 1
                                    AgXSchCount = AgXSchCount + 1

                                    .Item(.Row, 5) = Trim(rs5.Item("NAME") & "")
                                    .Item(.Row, 6) = Format(Val(rs5.Item("GiftIssueWeight") & ""), "0.000")
                                    Tgiftwt = Val(Tgiftwt) + Val(Format(Val(rs5.Item("GiftIssueWeight") & ""), "0.000"))
                                    TgrandGift = Val(TgrandGift) + Val(Format(Val(rs5.Item("GiftIssueWeight") & ""), "0.000"))
                                    TStaffGift = Val(TStaffGift) + Val(Format(Val(rs5.Item("GiftIssueWeight") & ""), "0.000"))

                                    .Item(.Row, 7) = Trim(rs5.Item("CELL") & "")
                                    .Item(.Row, 8) = Trim(rs5.Item("ADDRESS") & "")
                                    .Item(.Row, 10) = Trim(rs5.Item("Qty") & "")
                                    If Trim(rs5.Item("LastDate") & "") <> "" Then .Item(.Row, 11) = Format(rs5.Item("LastDate"), "MM-yyyy")
                                    .Item(.Row, 12) = Trim(rs5.Item("NewCus") & "")
                                    .Item(.Row, 13) = Trim(rs5.Item("IDProof") & "")
                                Else
                                    ' The abstract mode only accumulates here. The agent's header
                                    ' row receives these totals when the agent changes, or after
                                    ' the last record.
                                    Tamount = Tamount + Val(Format(Val(rs5.Item("AMOUNT") & ""), "0.00"))
                                    Tscwt = Tscwt + Val(Format(Val(rs5.Item("Weight") & ""), "0.000"))
                                    TGrandAmt = TGrandAmt + Val(Format(Val(rs5.Item("AMOUNT") & ""), "0.00"))
                                    TGrandwt = TGrandwt + Val(Format(Val(rs5.Item("Weight") & ""), "0.000"))
                                    TStaffAmt = TStaffAmt + Val(Format(Val(rs5.Item("AMOUNT") & ""), "0.00"))
                                    TStaffwt = TStaffwt + Val(Format(Val(rs5.Item("Weight") & ""), "0.000"))
                                    Tgiftwt = Val(Tgiftwt) + Val(Format(Val(rs5.Item("GiftIssueWeight") & ""), "0.000"))
                                    TgrandGift = Val(TgrandGift) + Val(Format(Val(rs5.Item("GiftIssueWeight") & ""), "0.000"))
                                    TStaffGift = Val(TStaffGift) + Val(Format(Val(rs5.Item("GiftIssueWeight") & ""), "0.000"))
                                    AgXSchAmt = AgXSchAmt + Val(Format(Val(rs5.Item("AMOUNT") & ""), "0.00"))
                                    AgXSchWt = AgXSchWt + Val(Format(Val(rs5.Item("Weight") & ""), "0.000"))
                                    tscount = tscount + 1
                                    tagcount = tagcount + 1
                                    TGrandCount = TGrandCount + 1
                                    AgXSchCount = AgXSchCount + 1
                                End If
                                R = R + 1
                            Loop
                            ' The closing rows mirror the in-loop break, because the last agent's
                            ' scheme and agent totals are never triggered by a following record.
                            If ChkAbstruct.Checked = False Then
                                If Val(Tamount) <> 0 Or Val(Tscwt) <> 0 Then
                                    .Rows.Count = .Rows.Count + 1
                                    .Row = .Rows.Count - 1
                                    .Item(.Row, 0) = ""
                                    .Item(.Row, 1) = ""
                                    .Item(.Row, 2) = "SCHEME TOTAL"
                                    .Item(.Row, 3) = Format(Tamount, "0.00")
                                    .Item(.Row, 4) = Format(Tscwt, "0.000")
                                    .Item(.Row, 5) = "Count " & tscount
                                    .Item(.Row, 6) = Format(Tgiftwt, "0.000")
                                    For i = 0 To .Cols.Count - 1
                                        .SetCellStyle(.Row, i, obj6)
                                    Next
                                End If
                                If Val(TStaffAmt) <> 0 Or Val(TStaffwt) <> 0 Then
                                    .Rows.Count = .Rows.Count + 1
                                    .Row = .Rows.Count - 1
                                    .Item(.Row, 0) = ""
                                    .Item(.Row, 1) = ""
                                    .Item(.Row, 2) = "AGENT TOTAL"
                                    .Item(.Row, 3) = Format(TStaffAmt, "0.00")
                                    .Item(.Row, 4) = Format(TStaffwt, "0.000")
                                    .Item(.Row, 5) = "Count " & tagcount
                                    .Item(.Row, 6) = Format(TStaffGift, "0.000")
                                    For i = 0 To .Cols.Count - 1
                                        .SetCellStyle(.Row, i, obj9)
                                    Next
                                End If
                            Else
                                ' In abstract mode, the last agent's totals fill its header row,
                                ' which is still the last row in the grid.
                                If Val(TStaffAmt) <> 0 Or Val(TStaffwt) <> 0 Then
                                    .Row = .Rows.Count - 1
                                    .Item(.Row, 0) = ""
                                    .Item(.Row, 1) = ""
                                    .Item(.Row, 3) = Format(TStaffAmt, "0.00")
                                    .Item(.Row, 4) = Format(TStaffwt, "0.000")
                                    .Item(.Row, 5) = "Count " & tagcount
                                    .Item(.Row, 6) = Format(TStaffGift, "0.000")
                                    For i = 0 To .Cols.Count - 1
                                        .SetCellStyle(.Row, i, obj10)
                                    Next
                                End If
                            End If
                            ' GRAND TOTAL closes the agent layout.
                            If Val(TGrandAmt) <> 0 Or Val(TGrandwt) <> 0 Then
                                .Rows.Count = .Rows.Count + 1
                                .Row = .Rows.Count - 1
                                .Item(.Row, 0) = ""
                                .Item(.Row, 1) = ""
                                .Item(.Row, 2) = "GRAND TOTAL"
                                .Item(.Row, 3) = Format(TGrandAmt, "0.00")
                                .Item(.Row, 4) = Format(TGrandwt, "0.000")
                                .Item(.Row, 5) = "Count " & TGrandCount
                                .Item(.Row, 6) = Format(TgrandGift, "0.000")
                                For i = 0 To .Cols.Count - 1
                                    .SetCellStyle(.Row, i, obj8)
                                Next
                            End If
                        End If
                    End With
                End If
            Else
                ' When neither the pending nor the new-savings report is chosen, the outstanding
                ' report in SavOutStanding fills the grid instead.
                SavOutStanding()
            End If
        End If
    End Sub
#End Region

End Class
