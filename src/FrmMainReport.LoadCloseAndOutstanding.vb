' Builds a branch-wise savings-scheme report for a chosen date range. Loading the form fills the
' branch list and sets both date pickers to the server date; pressing Enter on the from-date and
' then the to-date moves focus on to the View button and enables it. SavOutStanding then builds
' the work tables in order: qualifying transactions go into SKSavTranAB, a categorised account
' list into SKSavMastAB, and from those two it builds a per-branch, per-scheme summary and a
' per-flag collection total. Every work table except SKMAINSAVCol carries conset.Node_ID in its
' name. Leaving the form by the exit button or by closing it calls MainForm.ViewSet.
Partial Public Class FrmMainReport
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Exit only minimizes the form, so its controls and grid stay alive; MainForm.ViewSet runs
    ''' here just as it does on a real close.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Str is late-bound, so any object with a backcolor property works and a missing property
    ''' fails only at run time; Pattern 1 paints Aqua and every other value, including 0, paints
    ''' White.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    ''' <summary>
    ''' View stays disabled until Enter is pressed here, which leads the user through the from-date
    ''' and then the to-date before running the report.
    ''' </summary>
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Enabled = True
            CmdView.Focus()
        End If
    End Sub

    Private Sub FrmMainReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.ViewSet()
    End Sub

    Private Sub FrmMainReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Me.Width = 1250
        Me.Height = 600
        emp()
        ' Only branches whose Active flag is not 'N' are listed; isnull makes a null Active count
        ' as active. Each row shows the name first and the code second.
        CboBranch = conset.FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", conset.MainCon, "")

        ' TopItem is set only when the list has items, because Items(0) on an empty list throws.
        If CboBranch.Items.Count >= 1 Then
            CboBranch.TopItem = CboBranch.Items(0)
        End If
        ' Format turns the server date into day/month-name/year text with no time part, so
        ' converting it back leaves both pickers at midnight of the server date.
        DtpFrDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
    End Sub
    Private Sub emp()
    End Sub

    ''' <summary>
    ''' Returns False, boxed in an Object, after showing a message at the first failing step, and
    ''' True only when every step succeeds. PrintDates is stored as a literal column in the
    ''' collection table.
    ''' </summary>
    Private Function SavOutStanding(ByVal PrintDates As String)
        Dim Bool As Object = False
        Dim tn As Integer
        Dim SAvBonusCode As Double
        Dim Estimate(100) As String
        Dim I, J As Integer
        Dim YELlOW, GREEN, CYAN As C1.Win.C1FlexGrid.CellStyle
        Dim LIGHTGRAY As C1.Win.C1FlexGrid.CellStyle
        Dim PINK As C1.Win.C1FlexGrid.CellStyle
        Dim StrSQL, DisStr, StrSQL1 As String
        Dim rs As SqlClient.SqlDataReader
        Dim SavDiff As Double
        StrSQL = ""
        rs = Nothing
        YELlOW = Nothing
        GREEN = Nothing
        CYAN = Nothing
        LIGHTGRAY = Nothing
        PINK = Nothing
        ' Named cell styles with light back colours are registered on the MsfReport grid each time
        ' this runs.
        YELlOW = MsfReport.Styles.Add("Yellow")
        YELlOW.BackColor = Color.FromArgb(255, 255, 192)
        GREEN = MsfReport.Styles.Add("Green")
        GREEN.BackColor = Color.FromArgb(192, 255, 192)
        CYAN = MsfReport.Styles.Add("cyan")
        CYAN.BackColor = Color.FromArgb(192, 255, 255)
        LIGHTGRAY = MsfReport.Styles.Add("LightGray")
        LIGHTGRAY.BackColor = Color.LightGray
        PINK = MsfReport.Styles.Add("Pink")
        PINK.BackColor = Color.MistyRose

        StrSQL = ""
        ' A missing or non-numeric parameter gives Val 0, which stops the run before any table is
        ' touched. The three codes read here are the only customer codes whose transactions are
        ' kept.
        StrSQL = conset.SKPARAMCONTROL("SAVINGSBONUSCODE", "ParamLong") 'ParamLong
        If Val(StrSQL) = 0 Then MsgBox("Please Set SAVINGSBONUSCODE in ParamControl") : Return Bool
        SAvBonusCode = Val(StrSQL)


        StrSQL = ""
        StrSQL = conset.SKPARAMCONTROL("SAVINGSDIFFCODE", "ParamLong") 'ParamLong
        If Val(StrSQL) = 0 Then MsgBox("Please Set SAVINGSDIFFCODE in ParamControl") : Return Bool
        SavDiff = Val(StrSQL)
        StrSQL = ""
        StrSQL1 = ""
        StrSQL = conset.SKPARAMCONTROL("SAVINGSCODE", "ParamLong") 'ParamLong
        If Val(StrSQL) = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Return Bool
        SavCode = Val(StrSQL)
        ' The per-node table is cleared, then SELECT INTO with where 1=2 copies the savtran column
        ' layout plus Name into it without rows, so the inserts below can append from both savtran
        ' and savtranl.
        conset.SKCLEAR("SKSavTranAB" & conset.Node_ID, conset.RepTranCon)
        StrSQL = "select RecIssNo,(select Top 1 CusName from " & conset.MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name"
        StrSQL += ",RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,TCusCode,SavNo,Flag,No_Ins,ChqNo,Remarks into  " & conset.RepTranDB & ".Dbo.SKSavTranAB" & conset.Node_ID & " from savtran S where 1=2 "

        conset.SKCREATE(StrSQL, conset.TranCon)

        StrSQL = ""

        DisStr = " where isnull(de,'') <>'Y' "
        J = 0
        ' J is 1 only when StrEstimate has text. The loop then runs twice, the second time with
        ' StrEstimate prefixed to each table name, so rows from both sets land in one table.
        If Trim(StrEstimate) <> "" Then J = 1

        StrSQL = ""

        For I = 0 To J
            Estimate(I) = ""
            If I = 1 Then Estimate(I) = StrEstimate
            StrSQL = "select S.RecIssNo,(select Top 1 CusName from " & conset.MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name"
            ' Both queries keep undeleted rows up to the to-date with no lower bound, because the
            ' opening amounts below need everything before the from-date.
            StrSQL += ",RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks from " & Estimate(I) & "savtran S where isnull(de,'')<>'Y' and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            StrSQL1 = "select S.RecIssNo,(select Top 1 CusName from " & conset.MAINDB & ".dbo.Customer where Cuscode=S.TCuscode)Name"
            StrSQL1 += ",RecIss,Amount,Schemecode,Branch,Weight,RecDate,CusCode,S.TCusCode,S.SavNo,S.Flag,S.No_Ins,S.ChqNo,S.Remarks from " & Estimate(I) & "savtranl S where isnull(de,'')<>'Y'  and recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

            DisStr = DisStr & TCuscodeB

            ' Transactions are kept only for savno values present in savmaster under the same
            ' DisStr filter that the account categories use.
            StrSQL = StrSQL & " and isnull(cuscode,0) in(" & SavCode & "," & SAvBonusCode & "," & SavDiff & ") and savno in(select distinct savno from " & Estimate(I) & "savmaster " & DisStr & " ) "
            StrSQL1 = StrSQL1 & " and isnull(cuscode,0) in(" & SavCode & "," & SAvBonusCode & "," & SavDiff & ") and savno in(select distinct savno from " & Estimate(I) & "savmaster " & DisStr & " ) "
            If conset.SKCREATE("Insert into  " & conset.RepTranDB & ".Dbo.SKSavTranAB" & conset.Node_ID & " " & StrSQL, conset.TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mehta") : Return Bool
            End If
            If conset.SKCREATE("Insert into  " & conset.RepTranDB & ".Dbo.SKSavTranAB" & conset.Node_ID & " " & StrSQL1, conset.TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mehta") : Return Bool
            End If
        Next

        If Trim(StrEstimate) <> "" Then J = 1
        StrSQL = ""

        For I = 0 To J
            Estimate(I) = ""
            If I = 1 Then Estimate(I) = StrEstimate
            If Trim(StrSQL) <> "" Then StrSQL = StrSQL & " union all "
            ' Only the I = 0 branch carries INTO, so the whole union, including the prefixed set,
            ' becomes SKSavMastAB. Categories overlap: an account joined before the from-date and
            ' still open past the to-date appears as both OPENING and RUNNING.
            StrSQL = StrSQL & " select 'OPENING' DETAILS,SavNo,Jdate,Amount,SchemeCode,Cuscode,WeightCash,Branch,Metal " & IIf(I = 0, " into " & conset.RepTranDB & ".Dbo.SKSavMastAB" & Trim(conset.Node_ID) & " ", "") & " from " & Estimate(I) & "savmaster " & DisStr & " and Jdate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' " & _
                            "and (isnull(closeddate,'')='' or closeddate>='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "')"
            ' Bookings split on agentcode: zero or null goes to SH_BOOKING, and any other value
            ' goes to AG_BOOKING.
            StrSQL = StrSQL & " union all select 'SH_BOOKING' DETAILS,SavNo,Jdate,Amount,SchemeCode,Cuscode,WeightCash,Branch,Metal from " & Estimate(I) & "savmaster " & DisStr & " and Jdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(agentcode,0)= 0 "
            StrSQL = StrSQL & " union all select 'AG_BOOKING' DETAILS,SavNo,Jdate,Amount,SchemeCode,Cuscode,WeightCash,Branch,Metal from " & Estimate(I) & "savmaster " & DisStr & " and Jdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(agentcode,0)<>0 "

            StrSQL = StrSQL & " union all select 'CLOSING' DETAILS,SavNo,Jdate,Amount,SchemeCode,Cuscode,WeightCash,Branch,Metal from " & Estimate(I) & "savmaster " & DisStr & " and closeddate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
            StrSQL = StrSQL & " union all select 'RUNNING' DETAILS,SavNo,Jdate,Amount,SchemeCode,Cuscode,WeightCash,Branch,Metal from " & Estimate(I) & "savmaster  " & DisStr & " and Jdate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and (isnull(closeddate,'')='' or closeddate>'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')"
        Next
        ' The old table is dropped only once the query text is complete, right before the SELECT
        ' INTO that recreates it.
        conset.SKCLEAR("SKSavMastAB" & conset.Node_ID, conset.RepTranCon)
        If conset.SKCREATE(StrSQL, conset.TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mehta") : Return Bool
        End If
        conset.SKCLEAR("SKMAINSAVAbstruct" & Trim(conset.Node_ID), conset.RepTranCon)
        conset.SKCLEAR("SKMAINSAVAbstruct", conset.RepTranCon)
        conset.SKCLEAR("SKMAINSAVCol", conset.RepTranCon)

        StrSQL = "select "
        StrSQL += "(SELECT SCHEMENAME FROM " & conset.MAINDB & ".Dbo.SCHEME WHERE SCHEMECODE=M.SCHEMECODE) SchemeName,"
        StrSQL += "SchemeCode,Branch,(Select top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=M.Branch) BranchName,"
        ' Each count is a SUM of 1 with no ELSE, so a branch and scheme with no row in a category
        ' gets NULL rather than 0. For example, 2 SH_BOOKING rows and 1 AG_BOOKING row give Rec_Wt
        ' 3.
        StrSQL += "sum(case when isnull(Details,'')='OPENING' then 1 end) Ope_Wt,"
        StrSQL += "sum(case when isnull(Details,'') in('SH_BOOKING','AG_BOOKING') then 1 end) Rec_Wt,"
        StrSQL += "sum(case when isnull(Details,'')='CLOSING' then 1 end) Iss_Wt,"
        StrSQL += "sum(case when isnull(Details,'')='RUNNING' then 1 end) Clo_Wt,0.00 Ope_Amt,0.00 Rec_Amt,0.00 Iss_Amt,0.00 Clo_Amt"
        ' These names are unqualified and this runs on RepTranCon, so they resolve in that
        ' connection's current database. The earlier tables were created with a RepTranDB
        ' qualifier, so both must refer to the same database.
        StrSQL = StrSQL & " into SKMAINSAVAbstruct" & Trim(conset.Node_ID) & " from SKSavMastAB" & Trim(conset.Node_ID) & " M group by Branch,SCHEMECODE "
        ' The union adds a second row per branch and scheme that holds amounts with zero counts,
        ' so a reader must sum both rows to get the full figures.
        StrSQL = StrSQL & " union all "
        StrSQL = StrSQL & " select "
        StrSQL += "(SELECT SCHEMENAME FROM " & conset.MAINDB & ".Dbo.SCHEME WHERE SCHEMECODE=M.SCHEMECODE) SchemeName,"
        StrSQL += "SchemeCode,Branch,(Select top 1 Branch from " & conset.MAINDB & ".Dbo.Branch where BranchCode=M.Branch) BranchName,"
        StrSQL = StrSQL & "0 Ope_wt,0 Rec_Wt,0 Iss_Wt,0 Clo_Wt,"
        ' Only SavCode transactions count. RecIss 'R' adds and any other value subtracts, so R
        ' 1000 and I 400 before the from-date give Ope_Amt 600; Clo_Amt applies the same rule
        ' through the to-date.
        StrSQL = StrSQL & " sum(case when recdate<'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & SavCode & " then (case when reciss='R' then Amount else -amount end) else 0 end) Ope_Amt,"
        StrSQL = StrSQL & "sum(case when recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & SavCode & " then (case when reciss='R' then Amount else 0 end) else 0 end) Rec_Amt,"
        StrSQL = StrSQL & "sum(case when recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & SavCode & " then (case when reciss='I' then Amount else 0 end) else 0 end) Iss_Amt,"
        StrSQL = StrSQL & "sum(case when recdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & SavCode & " then (case when reciss='R' then Amount else -amount end) else 0 end) Clo_Amt"
        StrSQL = StrSQL & " from SKSavTranAB" & Trim(conset.Node_ID) & " M "
        StrSQL = StrSQL & " group by SchemeCode,Branch"
        If conset.SKCREATE(StrSQL, conset.RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mehta") : Return Bool
        End If
        ' Single quotes in PrintDates are doubled so the text cannot end the SQL literal early.
        ' Totals are receipts in the range for SavCode, grouped by flag; the inner join drops rows
        ' whose scheme code is not in Scheme.
        StrSQL = "select '" & Replace(PrintDates, "'", "''") & "' PrintDates,(select top 1 FlagDetail from " & conset.MAINDB & ".Dbo.Flag where Flag=T.Flag) Flags,"
        StrSQL += "SUM(Amount) Amount into SKMAINSAVCol from SKSavTranAB" & Trim(conset.Node_ID) & " T "
        StrSQL = StrSQL & " inner join " & conset.MAINDB & ".dbo.scheme S on S.Schemecode=T.Schemecode "
        StrSQL = StrSQL & " where t.recdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode=" & SavCode & " and reciss='R'"
        StrSQL = StrSQL & " group by T.Flag Order by Flags "
        If conset.SKCREATE(StrSQL, conset.RepTranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mehta") : Return Bool
        End If
        Bool = True
        Return Bool


    End Function

    Private Sub MsfReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.Click

    End Sub
End Class
