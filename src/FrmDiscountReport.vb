' Builds a discount report of issued sales for a date range and shows it in a C1FlexGrid that can
' be printed or exported to Excel. The sales can come from the local database alone or, when
' configured, also from a second estimate database. CmdView_Click runs in two stages: a SELECT ...
' INTO writes one row per bill (or per item line when ChkDetails is ticked) into a per-node work
' table SKDiscRep<Node_ID>. A second query then reads that table back, adding metal header rows,
' per-metal totals and a closing summary block, and the Sno and Metal values drive both sort order
' and row colours. Branch and metal choices are parsed from list texts of the form name`code, and
' many query variants depend on compcode. The remaining handlers size the window, move focus along
' the filter controls on Enter, tint the focused control, and run printing or export from keys
' pressed on the grid.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Public Class FrmDiscountReport

#Region "DECLARATION"

    ''' <summary>
    ''' Empty means only the local sales tables are read; otherwise CmdView_Click fills it with a
    ''' "[server].database.Dbo." prefix that is put in front of the sales table names for the second
    ''' pass of its query loop. It is reset at the start of every view.
    ''' </summary>
    Dim StrEstimate As String = ""
    Dim StrColumn As String
    Dim StrInsert As String
    Dim HoCon As Boolean
    Dim Saved As Boolean
    Dim SavCode As Double
    Dim FinanceCode As Double
    Dim r As Integer = 0
    Dim PrintName As String
    Dim LineCount As Integer
    Dim Currow As Integer
    Dim PagNo As Integer
    Dim tcuscode As Double
    Dim cuspurity As Double
    Dim StrPass As Boolean
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim cond As Integer
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim b As String
    Dim CAmt As Double
    Dim CWt As Double
    Dim CTotAmt As Double
    Dim CTotWt As Double
    Dim DAmt As Double
    Dim DWt As Double
    Dim DTotAmt As Double
    Dim DTotWt As Double
    Dim SavingsAllow As Boolean
    Dim LoanAllow As Boolean
    Dim DepositAllow As Boolean
    Dim FinanceAllow As Boolean

#End Region

    ''' <summary>
    ''' Produces the grid contents in a fixed order: check the server, work out the estimate prefix
    ''' and branch filter, clear the node's work tables, build and run the SELECT ... INTO, build
    ''' the display query over the work table, fill a DataSet from it, then bind and colour the
    ''' grid. Any failure message exits before the grid is touched, so the grid keeps showing the
    ''' previous result.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click

        Dim StrEdu As String = ""
        Dim strsql As String
        Dim RdPur As SqlDataReader
        ' Reading the server clock serves as a check that the main connection answers; if no row
        ' comes back, the report stops here before any work table is cleared.
        RdPur = SKDATA("Select GetDate() Dates from Code", MainCon)
        If RdPur.Read Then
            StrEdu = Format(RdPur("Dates"), "ddMMMyyyyHHmmss") & Trim(Node_ID)
        Else
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand")
            Exit Sub
        End If
        Dim Main As String = ""
        StrEstimate = ""
        ' The estimate source is used only when both the ESTIMATESERVER and ESTIMATECODE
        ' parameters are non-blank; if either is blank, StrEstimate stays empty and the loop below
        ' makes a single pass.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            StrEstimate = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(StrEstimate) <> "" Then
                ' For compcode SRRE0 the database code from the parameter is replaced by the fixed
                ' text "SRRB4" before the prefix is assembled.
                If UCase(Trim(compcode)) = "SRRE0" Then StrEstimate = "SRRB4"
                StrEstimate = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & StrEstimate
                ' Mid from Len-3 takes the last four characters of TRANDB. For example, with
                ' server SRV, code EST and TRANDB "TRAN1234", the prefix becomes
                ' "[SRV].EST1234.Dbo.", which then reads "[SRV].EST1234.Dbo.sales".
                StrEstimate = StrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."

            End If
        End If

        Dim brach As String = ""
        With CboBranch

            ' Each checked list item contributes the numeric code after its backtick. Items whose
            ' first ten characters trim to "ALL" are skipped, so ticking only ALL produces no code
            ' at all.
            For I As Integer = 0 To .Items.Count - 1
                If .Items(I).Checked = True Then
                    If Trim(Mid(Trim(.Items(I).Text), 1, 10)) <> "ALL" Then
                        ' Example: checked items "A`3" and "B`5" give "3,5," here, because Val
                        ' turns the text after the backtick into a number and a comma follows each
                        ' code.
                        brach = brach & Val(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1))) & ","
                    End If
                End If
            Next

        End With
        ' An empty list leaves brach blank, so no branch condition is added and every branch is
        ' reported. A trailing comma is stripped and the codes are wrapped in an IN clause, so
        ' "3,5," becomes " and isnull(branch,0) in(3,5) ", where rows with a null branch count as
        ' branch 0.
        If Trim(brach) = "" Then
        ElseIf Trim(brach) = "0" Then
        ElseIf Mid(Trim(brach), Len(Trim(brach)), 1) = "," Then
            brach = Mid(RTrim(brach), 1, Len(RTrim(brach)) - 1)
            brach = " and isnull(branch,0) in(" & brach & ") "
        Else
        End If
        Dim Pos As Integer = 0
        Dim EstDB(100) As String
        Pos = 0
        ' Both per-node work tables are cleared before the SELECT ... INTO below creates
        ' SKDiscRep<Node_ID> again. The table name carries Node_ID so that different nodes running
        ' the report do not share rows.
        SKCLEAR("SKDiscRep" & Trim(Node_ID), RepTranCon)
        SKCLEAR("SKDiscRepTmp" & Trim(Node_ID), RepTranCon)
        ' Pos is the upper bound of the source loop: 0 reads only the local tables, and 1 also
        ' reads the estimate tables through StrEstimate.
        If Trim(StrEstimate) <> "" Then
            Pos = 1
        End If
        strsql = ""
        ' Pass 0 leaves EstDB empty, so table names stay unqualified and resolve on the connection
        ' that runs the statement. Pass 1 prefixes them with StrEstimate. Every pass appends its
        ' SELECTs to the same strsql, so everything runs as one statement.
        For I As Integer = 0 To Pos
            EstDB(I) = ""
            If I = 1 Then
                EstDB(I) = StrEstimate
            End If
            ' From the second pass on, a UNION ALL joins the new SELECTs to those already built.
            ' With UNION ALL, rows that appear in both sources are kept twice rather than merged.
            If Trim(strsql) <> "" Then strsql = strsql & " union all "
            ' Summary mode: each output row is one bill for one metal, with no product name and no
            ' VA. For SRRE0 it is split further into non-coin and coin rows.
            If ChkDetails.Checked = False Then
                ' For SRRE0 the sales rows are split into two SELECTs: this one excludes
                ' sub-products under stock group 1, and the one after it includes only those and
                ' marks them as coins.
                If UCase(Trim(compcode)) = "SRRE0" Then
                    strsql = strsql + " select Null Wasper,Null Coin,Null SubProName,Metal,(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=D.Metal) MetalName,(select top 1 MetalOrder from " & MAINDB & ".Dbo.Metal where MetalCode=D.Metal) MetalOrder,"
                    strsql = strsql + " Branch,(select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,"
                    strsql = strsql + " (select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) AuthorisedPerson,DiscRemarks,Floor(sum(Pieces)) Pieces,sum(NetWeight) Weight,RecIssNo BillNos,sum(Amount) BillAmount,sum(Tax) Tax,sum(Total) Total,"

                    ' The local tables give the pre-discount amount in AmtBeforedisc and the
                    ' discount as Discount minus TaxBeforedisc, while the estimate tables use
                    ' TotalBeforedisc and Discount as they stand. PerGm and Percentage below
                    ' follow whichever discount figure is chosen.
                    If Trim(EstDB(I) & "") = "" Then
                        strsql = strsql + "sum(AmtBeforedisc) TotalBeforedisc,sum(isnull(Discount,0)-isnull(TaxBeforedisc,0)) Discount,"
                        strsql = strsql + "RDate,cast(Avg(Rate) as decimal(15,2)) Rate,"
                        ' PerGm is the total discount divided by the total net weight, cast to two
                        ' decimals; a zero weight sum leaves the CASE without a branch, so PerGm
                        ' is null instead of a division error. Example: a discount of 300 over 10
                        ' g gives 30.00.
                        strsql = strsql + " cast((case when isnull(sum(isnull(NetWeight,0)),0)<>0 then isnull(SUM(isnull((isnull(Discount,0)-isnull(TaxBeforedisc,0)),0)),0)/isnull(SUM(isnull(NetWeight,0)),0) end) as decimal(15,2)) PerGm,"
                        ' Percentage is given only for metal code 'G': PerGm divided by the
                        ' average rate, times 100. Continuing the example, with an average rate of
                        ' 6000 it is 30/6000*100 = 0.50. A zero average rate or zero weight gives
                        ' null.
                        strsql = strsql + " (case when ISNULL(Metal,'')='G' then cast(cast((case when isnull(sum(isnull(NetWeight,0)),0)<>0 and isnull(Avg(ISNULL(Rate,0)),0)<>0 then isnull(SUM(isnull((isnull(Discount,0)-isnull(TaxBeforedisc,0)),0)),0)/isnull(SUM(isnull(NetWeight,0)),0) end) as decimal(15,2)) /isnull(AVG(isnull(Rate,0)),0)*100 as decimal(15,2)) end) Percentage,"
                    Else
                        strsql = strsql + "sum(TotalBeforedisc) TotalBeforedisc,sum(Discount) Discount,"
                        strsql = strsql + "RDate,cast(Avg(Rate) as decimal(15,2)) Rate,"
                        strsql = strsql + " cast((case when isnull(sum(isnull(NetWeight,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull(NetWeight,0)),0) end) as decimal(15,2)) PerGm,"
                        strsql = strsql + " (case when ISNULL(Metal,'')='G' then cast(cast((case when isnull(sum(isnull(NetWeight,0)),0)<>0 and isnull(Avg(ISNULL(Rate,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull(NetWeight,0)),0) end) as decimal(15,2)) /isnull(AVG(isnull(Rate,0)),0)*100 as decimal(15,2)) end) Percentage,"
                    End If
                    ' UpTime joins the latest UpDated date in dd/mm/yyyy form (style 103) with a
                    ' clock time taken from the earliest UpTime. Style 100 ends with a time such
                    ' as " 2:05PM"; Right(...,7) takes that part and LTrim removes the leading
                    ' blank.
                    strsql = strsql + "convert(varchar,Max(UpDated),103) + '  ' + LTrim(Right(CONVERT(VARCHAR(20), min(UpTime), 100),7)) UpTime "
                    ' The INTO clause is written only in pass 0. T-SQL requires it in the first
                    ' SELECT of a UNION, and the table it creates then receives the rows of every
                    ' SELECT that follows.
                    strsql = strsql + "  " & IIf(I = 0, " into " & RepTranDB & ".Dbo.SKDiscRep" & Trim(Node_ID) & " ", "") & " from " & EstDB(I) & "sales D where ISNULL(de,'')<>'Y' "
                    ' The date range is inclusive on both ends and is sent as dd/MMM/yyyy text
                    ' literals, so the server converts the text when comparing it with RDate.
                    strsql = strsql + " and RecIss='I' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    strsql = strsql + brach
                    ' A metal filter applies only when the combo text is neither blank nor "ALL"
                    ' and contains a backtick. The code after the backtick is used, with each
                    ' single quote doubled so that it stays one SQL string literal.
                    If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                        If InStr(Trim(cboMetal.Text), "`") > 0 Then
                            strsql = strsql & " and D.Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
                        End If
                    End If
                    ' This SELECT drops sales lines whose sub-product belongs, through Product and
                    ' ProductGroup, to stock group 1; those lines come back in the coin SELECT
                    ' that follows.
                    strsql = strsql + " and D.SubCode not in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(Select ProCode from " & MAINDB & ".Dbo.Product where ProductGroupCode in(Select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(1)))) "
                    ' The grouping makes one row per bill, branch, date, metal, staff member and
                    ' remark, so several metals on one bill become separate rows.
                    strsql = strsql + " group by recissno,BillNo,Branch,RDate,Metal,YearControl,UpStaff,DiscRemarks"

                    ' Coin rows set Coin to 1 and append " COIN" to both the metal code and the
                    ' metal name. When the display query sorts by Metal, this puts them in their
                    ' own group after the plain metal.
                    strsql = strsql + " union all select Null Wasper,1 Coin,Null SubProName,isnull(Metal,'') + ' COIN',(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=D.Metal)+' COIN' MetalName,(select top 1 MetalOrder from " & MAINDB & ".Dbo.Metal where MetalCode=D.Metal) MetalOrder,"
                    strsql = strsql + " Branch,(select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,"
                    strsql = strsql + " (select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) AuthorisedPerson,DiscRemarks,Floor(sum(Pieces)) Pieces,sum(NetWeight) Weight,RecIssNo BillNos,sum(Amount) BillAmount,sum(Tax) Tax,sum(Total) Total,"

                    If Trim(EstDB(I) & "") = "" Then
                        strsql = strsql + "sum(AmtBeforedisc) TotalBeforedisc,sum(isnull(Discount,0)-isnull(TaxBeforedisc,0)) Discount,"
                        strsql = strsql + "RDate,cast(Avg(Rate) as decimal(15,2)) Rate,"
                        strsql = strsql + " cast((case when isnull(sum(isnull(NetWeight,0)),0)<>0 then isnull(SUM(isnull((isnull(Discount,0)-isnull(TaxBeforedisc,0)),0)),0)/isnull(SUM(isnull(NetWeight,0)),0) end) as decimal(15,2)) PerGm,"
                        strsql = strsql + " (case when ISNULL(Metal,'')='G' then cast(cast((case when isnull(sum(isnull(NetWeight,0)),0)<>0 and isnull(Avg(ISNULL(Rate,0)),0)<>0 then isnull(SUM(isnull((isnull(Discount,0)-isnull(TaxBeforedisc,0)),0)),0)/isnull(SUM(isnull(NetWeight,0)),0) end) as decimal(15,2)) /isnull(AVG(isnull(Rate,0)),0)*100 as decimal(15,2)) end) Percentage,"
                    Else
                        strsql = strsql + "sum(TotalBeforedisc) TotalBeforedisc,sum(Discount) Discount,"
                        strsql = strsql + "RDate,cast(Avg(Rate) as decimal(15,2)) Rate,"
                        strsql = strsql + " cast((case when isnull(sum(isnull(NetWeight,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull(NetWeight,0)),0) end) as decimal(15,2)) PerGm,"
                        strsql = strsql + " (case when ISNULL(Metal,'')='G' then cast(cast((case when isnull(sum(isnull(NetWeight,0)),0)<>0 and isnull(Avg(ISNULL(Rate,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull(NetWeight,0)),0) end) as decimal(15,2)) /isnull(AVG(isnull(Rate,0)),0)*100 as decimal(15,2)) end) Percentage,"
                    End If
                    strsql = strsql + "convert(varchar,Max(UpDated),103) + '  ' + LTrim(Right(CONVERT(VARCHAR(20), min(UpTime), 100),7)) UpTime "
                    strsql = strsql + "  from " & EstDB(I) & "sales D where ISNULL(de,'')<>'Y' "
                    strsql = strsql + " and RecIss='I' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    strsql = strsql + brach
                    If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                        If InStr(Trim(cboMetal.Text), "`") > 0 Then
                            strsql = strsql & " and D.Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
                        End If
                    End If
                    ' This condition is the exact reverse of the NOT IN used for the first SELECT,
                    ' so each sales line lands in only one of the two SELECTs.
                    strsql = strsql + " and D.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode in(Select ProCode from " & MAINDB & ".Dbo.Product where ProductGroupCode in(Select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(1)))) "
                    strsql = strsql + " group by recissno,BillNo,Branch,RDate,Metal,YearControl,UpStaff,DiscRemarks"
                Else
                    ' Summary mode for other companies uses one sales SELECT with no coin split,
                    ' and always takes TotalBeforedisc and the plain Discount, whichever source is
                    ' read.
                    strsql = strsql + " select Null Wasper,Null Coin,Null SubProName,Metal,(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=D.Metal) MetalName,(select top 1 MetalOrder from " & MAINDB & ".Dbo.Metal where MetalCode=D.Metal) MetalOrder,"
                    strsql = strsql + " Branch,(select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,"
                    strsql = strsql + " (select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) AuthorisedPerson,DiscRemarks,Floor(sum(Pieces)) Pieces,sum(NetWeight) Weight,RecIssNo BillNos,sum(Amount) BillAmount,sum(Tax) Tax,sum(Total) Total,"
                    strsql = strsql + "sum(TotalBeforedisc) TotalBeforedisc,sum(Discount) Discount,"
                    strsql = strsql + "RDate,cast(Avg(Rate) as decimal(15,2)) Rate,"
                    strsql = strsql + " cast((case when isnull(sum(isnull(NetWeight,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull(NetWeight,0)),0) end) as decimal(15,2)) PerGm,"
                    ' For the seven company codes tested here, the Percentage CASE compares the
                    ' metal with the literal 'G........' using <>, so a percentage is computed for
                    ' any metal code that differs from that text, not just for 'G'.
                    If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                        strsql = strsql + " (case when ISNULL(Metal,'')<>'G........' then cast(cast((case when isnull(sum(isnull(NetWeight,0)),0)<>0 and isnull(Avg(ISNULL(Rate,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull(NetWeight,0)),0) end) as decimal(15,2)) /isnull(AVG(isnull(Rate,0)),0)*100 as decimal(15,2)) end) Percentage,"
                    Else
                        strsql = strsql + " (case when ISNULL(Metal,'')='G' then cast(cast((case when isnull(sum(isnull(NetWeight,0)),0)<>0 and isnull(Avg(ISNULL(Rate,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull(NetWeight,0)),0) end) as decimal(15,2)) /isnull(AVG(isnull(Rate,0)),0)*100 as decimal(15,2)) end) Percentage,"
                    End If
                    strsql = strsql + "convert(varchar,Max(UpDated),103) + '  ' + LTrim(Right(CONVERT(VARCHAR(20), min(UpTime), 100),7)) UpTime "
                    strsql = strsql + "  " & IIf(I = 0, " into " & RepTranDB & ".Dbo.SKDiscRep" & Trim(Node_ID) & " ", "") & " from " & EstDB(I) & "sales D where ISNULL(de,'')<>'Y' "
                    strsql = strsql + " and RecIss='I' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    strsql = strsql + brach
                    If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                        If InStr(Trim(cboMetal.Text), "`") > 0 Then
                            strsql = strsql & " and D.Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
                        End If
                    End If
                    ' RefNo is part of the grouping here, so one bill number with several RefNo
                    ' values yields one row per RefNo.
                    strsql = strsql + " group by recissno,BillNo,Branch,RDate,Metal,RefNo,YearControl,UpStaff,DiscRemarks"
                End If

                ' Stone lines come from SalesStone. The stone code in DiaStone is reported in the
                ' Metal column, and its name and sort order are looked up in the Metal table.
                If UCase(Trim(compcode)) = "SRRE0" Then
                    strsql = strsql + " Union All "
                    strsql = strsql + " select Null Wasper,Null Coin,Null SubProName,DiaStone Metal,(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=D.DiaStone) MetalName,(select top 1 MetalOrder from " & MAINDB & ".Dbo.Metal where MetalCode=D.DiaStone) MetalOrder,"
                    strsql = strsql + " Branch,(select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,"
                    ' Stone weight uses DiaStnWtCt when StoneCalc is 'C' and DiaStnWt otherwise.
                    ' The same choice is repeated inside PerGm and Percentage so that all three
                    ' rest on the same weight.
                    strsql = strsql + " (select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) AuthorisedPerson,DiscRemarks,Floor(sum(Pieces)) Pieces,sum((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end)) Weight,RecIssNo BillNos,sum(Amount) BillAmount,sum(Tax) Tax,sum(Total) Total,"
                    If Trim(EstDB(I) & "") = "" Then
                        strsql = strsql + "sum(AmtBeforedisc) TotalBeforedisc,sum(isnull(Discount,0)-isnull(TaxBeforedisc,0)) Discount,"
                        strsql = strsql + "RDate,cast(Avg(Rate) as decimal(15,2)) Rate,"
                        ' In this local-source stone variant, PerGm divides the plain Discount by
                        ' the stone weight, while the Discount column above subtracts
                        ' TaxBeforedisc.
                        strsql = strsql + " cast((case when isnull(sum(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0) end) as decimal(15,2)) PerGm,"
                        strsql = strsql + " (case when ISNULL(DiaStone,'')='G' then cast(cast((case when isnull(sum(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0)<>0 and isnull(Avg(ISNULL(Rate,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0) end) as decimal(15,2)) /isnull(AVG(isnull(Rate,0)),0)*100 as decimal(15,2)) end) Percentage,"
                    Else
                        strsql = strsql + "sum(TotalBeforedisc) TotalBeforedisc,sum(Discount) Discount,"
                        strsql = strsql + "RDate,cast(Avg(Rate) as decimal(15,2)) Rate,"
                        strsql = strsql + " cast((case when isnull(sum(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0) end) as decimal(15,2)) PerGm,"
                        strsql = strsql + " (case when ISNULL(DiaStone,'')='G' then cast(cast((case when isnull(sum(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0)<>0 and isnull(Avg(ISNULL(Rate,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0) end) as decimal(15,2)) /isnull(AVG(isnull(Rate,0)),0)*100 as decimal(15,2)) end) Percentage,"
                    End If
                    strsql = strsql + "convert(varchar,Max(UpDated),103) + '  ' + LTrim(Right(CONVERT(VARCHAR(20), min(UpTime), 100),7)) UpTime "
                    strsql = strsql + "  from " & EstDB(I) & "SalesStone D where ISNULL(de,'')<>'Y' "
                    strsql = strsql + " and RecIss='I' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    strsql = strsql + brach
                    If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                        If InStr(Trim(cboMetal.Text), "`") > 0 Then
                            ' The metal filter is tested against the Metal column of SalesStone,
                            ' while these rows are labelled and grouped by DiaStone.
                            strsql = strsql & " and D.Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
                        End If
                    End If
                    ' Stone rows are also grouped by Rno, so separate stone lines on one bill that
                    ' differ in Rno stay separate rows.
                    strsql = strsql + " group by Rno,recissno,BillNo,Branch,RDate,DiaStone,YearControl,UpStaff,DiscRemarks"
                Else
                    ' Stone rows for companies other than SRRE0 use the same column layout as the
                    ' sales SELECT of this mode, so the UNION ALL lines up column by column.
                    strsql = strsql + " Union All "
                    strsql = strsql + " select Null Wasper,Null Coin,Null SubProName,DiaStone Metal,(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=D.DiaStone) MetalName,(select top 1 MetalOrder from " & MAINDB & ".Dbo.Metal where MetalCode=D.DiaStone) MetalOrder,"
                    strsql = strsql + " Branch,(select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,"
                    strsql = strsql + " (select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) AuthorisedPerson,DiscRemarks,Floor(sum(Pieces)) Pieces,sum((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end)) Weight,RecIssNo BillNos,sum(Amount) BillAmount,sum(Tax) Tax,sum(Total) Total,"
                    strsql = strsql + "sum(TotalBeforedisc) TotalBeforedisc,sum(Discount) Discount,"
                    strsql = strsql + "RDate,cast(Avg(Rate) as decimal(15,2)) Rate,"
                    strsql = strsql + " cast((case when isnull(sum(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0) end) as decimal(15,2)) PerGm,"
                    If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                        strsql = strsql + " (case when ISNULL(DiaStone,'')<>'G........' then cast(cast((case when isnull(sum(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0)<>0 and isnull(Avg(ISNULL(Rate,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0) end) as decimal(15,2)) /isnull(AVG(isnull(Rate,0)),0)*100 as decimal(15,2)) end) Percentage,"
                    Else
                        strsql = strsql + " (case when ISNULL(DiaStone,'')='G' then cast(cast((case when isnull(sum(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0)<>0 and isnull(Avg(ISNULL(Rate,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0) end) as decimal(15,2)) /isnull(AVG(isnull(Rate,0)),0)*100 as decimal(15,2)) end) Percentage,"
                    End If
                    strsql = strsql + "convert(varchar,Max(UpDated),103) + '  ' + LTrim(Right(CONVERT(VARCHAR(20), min(UpTime), 100),7)) UpTime "
                    strsql = strsql + "  from " & EstDB(I) & "SalesStone D where ISNULL(de,'')<>'Y' "
                    strsql = strsql + " and RecIss='I' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    strsql = strsql + brach
                    If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                        If InStr(Trim(cboMetal.Text), "`") > 0 Then
                            strsql = strsql & " and D.Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
                        End If
                    End If
                    strsql = strsql + " group by Rno,recissno,BillNo,Branch,RDate,DiaStone,YearControl,UpStaff,DiscRemarks"
                End If
            Else
                ' Detail mode lists item lines: WasPer is taken as it is and the sub-product name
                ' is looked up, and each grouping below includes Rno and subcode. This mode has no
                ' Coin column, so both passes of the loop must stay in the same mode to keep the
                ' UNION column counts equal.
                strsql = strsql + " select WasPer,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName,Metal,(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=D.Metal) MetalName,(select top 1 MetalOrder from " & MAINDB & ".Dbo.Metal where MetalCode=D.Metal) MetalOrder,"
                strsql = strsql + " Branch,(select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,"
                strsql = strsql + " (select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) AuthorisedPerson,DiscRemarks,Floor(sum(Pieces)) Pieces,sum(NetWeight) Weight,RecIssNo BillNos,sum(Amount) BillAmount,sum(Tax) Tax,sum(Total) Total,"
                ' Only SRRE0 switches to AmtBeforedisc and Discount minus TaxBeforedisc, and only
                ' for the local source; other companies, and SRRE0's estimate pass, use
                ' TotalBeforedisc and Discount.
                If UCase(Trim(compcode)) = "SRRE0" Then
                    If Trim(EstDB(I) & "") = "" Then
                        strsql = strsql + "sum(AmtBeforedisc) TotalBeforedisc,sum(isnull(Discount,0)-isnull(TaxBeforedisc,0)) Discount,"
                        strsql = strsql + "RDate,cast(Avg(Rate) as decimal(15,2)) Rate,"
                        strsql = strsql + " cast((case when isnull(sum(isnull(NetWeight,0)),0)<>0 then isnull(SUM(isnull((isnull(Discount,0)-isnull(TaxBeforedisc,0)),0)),0)/isnull(SUM(isnull(NetWeight,0)),0) end) as decimal(15,2)) PerGm,"
                        strsql = strsql + " (case when ISNULL(Metal,'')='G' then cast(cast((case when isnull(sum(isnull(NetWeight,0)),0)<>0 and isnull(Avg(ISNULL(Rate,0)),0)<>0 then isnull(SUM(isnull((isnull(Discount,0)-isnull(TaxBeforedisc,0)),0)),0)/isnull(SUM(isnull(NetWeight,0)),0) end) as decimal(15,2)) /isnull(AVG(isnull(Rate,0)),0)*100 as decimal(15,2)) end) Percentage,"
                    Else
                        strsql = strsql + "sum(TotalBeforedisc) TotalBeforedisc,sum(Discount) Discount,"
                        strsql = strsql + "RDate,cast(Avg(Rate) as decimal(15,2)) Rate,"
                        strsql = strsql + " cast((case when isnull(sum(isnull(NetWeight,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull(NetWeight,0)),0) end) as decimal(15,2)) PerGm,"
                        strsql = strsql + " (case when ISNULL(Metal,'')='G' then cast(cast((case when isnull(sum(isnull(NetWeight,0)),0)<>0 and isnull(Avg(ISNULL(Rate,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull(NetWeight,0)),0) end) as decimal(15,2)) /isnull(AVG(isnull(Rate,0)),0)*100 as decimal(15,2)) end) Percentage,"
                    End If
                Else
                    strsql = strsql + "sum(TotalBeforedisc) TotalBeforedisc,sum(Discount) Discount,"
                    strsql = strsql + "RDate,cast(Avg(Rate) as decimal(15,2)) Rate,"
                    strsql = strsql + " cast((case when isnull(sum(isnull(NetWeight,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull(NetWeight,0)),0) end) as decimal(15,2)) PerGm,"
                    If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                        strsql = strsql + " (case when ISNULL(Metal,'')<>'G........' then cast(cast((case when isnull(sum(isnull(NetWeight,0)),0)<>0 and isnull(Avg(ISNULL(Rate,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull(NetWeight,0)),0) end) as decimal(15,2)) /isnull(AVG(isnull(Rate,0)),0)*100 as decimal(15,2)) end) Percentage,"
                    Else
                        strsql = strsql + " (case when ISNULL(Metal,'')='G' then cast(cast((case when isnull(sum(isnull(NetWeight,0)),0)<>0 and isnull(Avg(ISNULL(Rate,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull(NetWeight,0)),0) end) as decimal(15,2)) /isnull(AVG(isnull(Rate,0)),0)*100 as decimal(15,2)) end) Percentage,"
                    End If
                End If
                strsql = strsql + "convert(varchar,Max(UpDated),103) + '  ' + LTrim(Right(CONVERT(VARCHAR(20), min(UpTime), 100),7)) UpTime "
                strsql = strsql + "  " & IIf(I = 0, " into " & RepTranDB & ".Dbo.SKDiscRep" & Trim(Node_ID) & " ", "") & " from " & EstDB(I) & "sales D where ISNULL(de,'')<>'Y' "
                strsql = strsql + " and RecIss='I' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                strsql = strsql + brach
                If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                    If InStr(Trim(cboMetal.Text), "`") > 0 Then
                        strsql = strsql & " and D.Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
                    End If
                End If
                ' WasPer is part of the grouping, so item lines with different WasPer values on
                ' the same bill stay separate rows.
                strsql = strsql + " group by Rno,subcode,recissno,BillNo,RefNo,Branch,RDate,Metal,YearControl,UpStaff,DiscRemarks,WasPer"
                strsql = strsql + " Union All "
                ' Stone rows in detail mode have a null WasPer, so VA averages computed later over
                ' the work table come from sales lines alone.
                strsql = strsql + " select Null WasPer,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName,DiaStone Metal,(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=D.DiaStone) MetalName,(select top 1 MetalOrder from " & MAINDB & ".Dbo.Metal where MetalCode=D.DiaStone) MetalOrder,"
                strsql = strsql + " Branch,(select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,"
                strsql = strsql + " (select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) AuthorisedPerson,DiscRemarks,Floor(sum(Pieces)) Pieces,sum((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end)) Weight,RecIssNo BillNos,sum(Amount) BillAmount,sum(Tax) Tax,sum(Total) Total,"
                If UCase(Trim(compcode)) = "SRRE0" Then
                    If Trim(EstDB(I) & "") = "" Then
                        strsql = strsql + "sum(AmtBeforedisc) TotalBeforedisc,sum(isnull(Discount,0)-isnull(TaxBeforedisc,0)) Discount,"
                        strsql = strsql + "RDate,cast(Avg(Rate) as decimal(15,2)) Rate,"
                        strsql = strsql + " cast((case when isnull(sum(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0)<>0 then isnull(SUM(isnull((isnull(Discount,0)-isnull(TaxBeforedisc,0)),0)),0)/isnull(SUM(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0) end) as decimal(15,2)) PerGm,"
                        strsql = strsql + " (case when ISNULL(DiaStone,'')='G' then cast(cast((case when isnull(sum(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0)<>0 and isnull(Avg(ISNULL(Rate,0)),0)<>0 then isnull(SUM(isnull((isnull(Discount,0)-isnull(TaxBeforedisc,0)),0)),0)/isnull(SUM(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0) end) as decimal(15,2)) /isnull(AVG(isnull(Rate,0)),0)*100 as decimal(15,2)) end) Percentage,"
                    Else
                        strsql = strsql + "sum(TotalBeforedisc) TotalBeforedisc,sum(Discount) Discount,"
                        strsql = strsql + "RDate,cast(Avg(Rate) as decimal(15,2)) Rate,"
                        strsql = strsql + " cast((case when isnull(sum(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0) end) as decimal(15,2)) PerGm,"
                        strsql = strsql + " (case when ISNULL(DiaStone,'')='G' then cast(cast((case when isnull(sum(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0)<>0 and isnull(Avg(ISNULL(Rate,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0) end) as decimal(15,2)) /isnull(AVG(isnull(Rate,0)),0)*100 as decimal(15,2)) end) Percentage,"
                    End If
                Else
                    strsql = strsql + "sum(TotalBeforedisc) TotalBeforedisc,sum(Discount) Discount,"
                    strsql = strsql + "RDate,cast(Avg(Rate) as decimal(15,2)) Rate,"
                    strsql = strsql + " cast((case when isnull(sum(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0) end) as decimal(15,2)) PerGm,"
                    If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                        strsql = strsql + " (case when ISNULL(DiaStone,'')<>'G........' then cast(cast((case when isnull(sum(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0)<>0 and isnull(Avg(ISNULL(Rate,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0) end) as decimal(15,2)) /isnull(AVG(isnull(Rate,0)),0)*100 as decimal(15,2)) end) Percentage,"
                    Else
                        strsql = strsql + " (case when ISNULL(DiaStone,'')='G' then cast(cast((case when isnull(sum(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0)<>0 and isnull(Avg(ISNULL(Rate,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull((Case when isnull(StoneCalc,'')='C' then DiaStnWtCt else DiaStnWt end),0)),0) end) as decimal(15,2)) /isnull(AVG(isnull(Rate,0)),0)*100 as decimal(15,2)) end) Percentage,"
                    End If
                End If
                strsql = strsql + "convert(varchar,Max(UpDated),103) + '  ' + LTrim(Right(CONVERT(VARCHAR(20), min(UpTime), 100),7)) UpTime "
                strsql = strsql + "  from " & EstDB(I) & "SalesStone D where ISNULL(de,'')<>'Y' "
                strsql = strsql + " and RecIss='I' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                strsql = strsql + brach
                If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                    If InStr(Trim(cboMetal.Text), "`") > 0 Then
                        strsql = strsql & " and D.Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
                    End If
                End If
                ' Metal appears in this grouping next to DiaStone, so stone lines of one stone
                ' code that carry different Metal values become separate rows.
                strsql = strsql + " group by Rno,subcode,recissno,BillNo,Branch,RDate,DiaStone,YearControl,UpStaff,DiscRemarks,metal"
            End If
        Next
        ' This ORDER BY applies to the whole UNION and sets the order in which rows are inserted
        ' into the work table; the display query sorts again on its own.
        strsql = strsql + " order by Metal,recissno"

        ' SKCREATE runs the statement on TranCon; the INTO target is qualified with RepTranDB, so
        ' the table is created in that database even though the connection is TranCon. A failure
        ' shows the message and stops before the grid is rebound.
        If Not SKCREATE(strsql, TranCon) Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand")
            Exit Sub
        End If
        Dim Wher As String
        ' A discount-percentage filter is built only when TxtDiscPer gives a non-zero Val, so 0 or
        ' non-numeric text leaves every row in. Example: ">=" and "3" give " where
        ' isnull(Percentage,0)>=3", where a null percentage counts as 0. The same clause is
        ' appended to every SELECT of the display query.
        If Val(TxtDiscPer.Text) <> 0 Then
            Wher = " where isnull(Percentage,0)" & Trim(CboDiscPer.Text) & Val(TxtDiscPer.Text)
        End If
        ' One header row per metal: Sno 0 and the metal name in Details, with every other field
        ' null. Sno 0 sorts it above that metal's bill rows and also selects its green style
        ' later.
        strsql = "select 0 Sno,Null BillDate,Null BillNo,MetalName Details,Null Pieces,Null Weight,Null Rate,Null BeforeDiscount,Null Discount,Null AfterDiscount,Null PerGm,Null [%],Null [VA%],Null Details,Metal,Null Branch,Null RDate,Null Authorised,Null UpTime,Null DiscLevel from SKDiscRep" & Trim(Node_ID) & " " & Wher
        strsql = strsql + " group by Metal,MetalName"
        If ChkDetails.Checked = True Then
            strsql = strsql + " union all"
            ' Bill rows carry Sno 100. Amounts are floored to whole units, and the rows are graded
            ' by Percentage: above 4 gives MD, above 2.5 gives SUPERVISOR, anything else
            ' (including null) gives STAFF. Example: 3.1 gives SUPERVISOR, and exactly 4 still
            ' gives SUPERVISOR.
            strsql = strsql + " select 100 Sno,convert(varchar,RDate,103) BillDate,BillNos,SubProName Details,Pieces,Weight,Rate,floor(TotalBeforeDisc),floor(Discount) Discount,floor(Total) Total,PerGm,Percentage,WasPer VA,SubProName Details,Metal,Branch,RDate,DiscRemarks Authorised,UpTime,(case when ISNULL(Percentage,0)>4 then 'MD' when ISNULL(Percentage,0)>2.5 then 'SUPERVISOR' else 'STAFF' end) DiscLevel from SKDiscRep" & Trim(Node_ID) & " " & Wher
        Else
            strsql = strsql + " union all"
            ' In summary mode the Details column shows the branch name instead of a product, and
            ' VA is null.
            strsql = strsql + " select 100 Sno,convert(varchar,RDate,103) BillDate,BillNos,BranchName Details,Pieces,Weight,Rate,floor(TotalBeforeDisc),floor(Discount) Discount,floor(Total) Total,PerGm,Percentage,Null VA,Null Details,Metal,Branch,RDate,DiscRemarks Authorised,UpTime,(case when ISNULL(Percentage,0)>4 then 'MD' when ISNULL(Percentage,0)>2.5 then 'SUPERVISOR' else 'STAFF' end) DiscLevel from SKDiscRep" & Trim(Node_ID) & " " & Wher
        End If
        strsql = strsql + " union all"
        ' Per-metal TOTAL row with Sno 9999, so it sorts after that metal's Sno 100 rows. It sums
        ' the floored values, and PerGm and Percentage are recomputed from the summed discount and
        ' weight rather than averaged from the bill rows.
        strsql = strsql + " select 9999 Sno,Null BillDate,Null BillNos,'TOTAL' Details,sum(Pieces) Pieces,sum(Weight) Weight,cast(Avg(Rate) as decimal(15,2)) Rate,sum(floor(TotalBeforeDisc)) TotalBeforeDisc,sum(floor(Discount)) Discount,sum(floor(Total)) Total,"
        strsql = strsql + " cast((case when isnull(sum(isnull(Weight,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull(Weight,0)),0) end) as decimal(15,2)) PerGm,"
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
            strsql = strsql + " (case when ISNULL(Metal,'')<>'G........' then cast(cast((case when isnull(sum(isnull(Weight,0)),0)<>0 and isnull(Avg(ISNULL(Rate,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull(Weight,0)),0) end) as decimal(15,2)) /isnull(AVG(isnull(Rate,0)),0)*100 as decimal(15,2)) end) Percentage,"
        Else
            strsql = strsql + " (case when ISNULL(Metal,'')='G' then cast(cast((case when isnull(sum(isnull(Weight,0)),0)<>0 and isnull(Avg(ISNULL(Rate,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull(Weight,0)),0) end) as decimal(15,2)) /isnull(AVG(isnull(Rate,0)),0)*100 as decimal(15,2)) end) Percentage,"
        End If
        ' VA is the average WasPer with three decimals; SQL AVG ignores nulls, so in summary mode,
        ' where every WasPer is null, it comes out null.
        strsql = strsql + "cast(avg(WasPer) as decimal(15,3)) VA,Null BranchName,Metal,Null Branch,Null RDate,Null Authorised,Null UpTime,Null DiscLevel from SKDiscRep" & Trim(Node_ID) & " " & Wher
        strsql = strsql + " group by metal"

        strsql = strsql + " union all "
        ' TOP 2 over the per-metal groups yields at most two blank rows, tagged with Metal
        ' 'ZZZZZZZ', which sorts after any ordinary metal code and separates the grid body from
        ' the summary block.
        strsql = strsql + " select top 2 99999 Sno,Null BillDate,Null BillNos,Null  Details,Null Pieces,Null Weight,Null Rate,Null TotalBeforeDisc,Null Discount,Null Total,Null PerGm,Null Percentage,Null VA,Null BranchName,'ZZZZZZZ' Metal,Null Branch,Null RDate,Null Authorised,Null UpTime,Null DiscLevel from SKDiscRep" & Trim(Node_ID) & " " & Wher & " group by metal,MetalName "
        strsql = strsql + " union all "
        ' Summary block: one row per metal carrying Metal 'ZZZZZZZZ', one letter longer than the
        ' blank rows, so the whole block sorts after them. The metal's name is kept in Details so
        ' that each summary line can still be identified.
        strsql = strsql + " select 99999 Sno,Null BillDate,Null BillNos,MetalName Details,sum(Pieces) Pieces,sum(Weight) Weight,cast(Avg(Rate) as decimal(15,2)) Rate,sum(floor(TotalBeforeDisc)) TotalBeforeDisc,sum(floor(Discount)) Discount,sum(floor(Total)) Total, cast((case when isnull(sum(isnull(Weight,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull(Weight,0)),0) end) as decimal(15,2)) PerGm, "
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
            strsql = strsql + "(case when ISNULL(Metal,'')<>'G........' then cast(cast((case when isnull(sum(isnull(Weight,0)),0)<>0 and isnull(Avg(ISNULL(Rate,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull(Weight,0)),0) end) as decimal(15,2)) /isnull(AVG(isnull(Rate,0)),0)*100 as decimal(15,2)) end) Percentage,"
        Else
            strsql = strsql + "(case when ISNULL(Metal,'')='G' then cast(cast((case when isnull(sum(isnull(Weight,0)),0)<>0 and isnull(Avg(ISNULL(Rate,0)),0)<>0 then isnull(SUM(isnull(Discount,0)),0)/isnull(SUM(isnull(Weight,0)),0) end) as decimal(15,2)) /isnull(AVG(isnull(Rate,0)),0)*100 as decimal(15,2)) end) Percentage,"
        End If
        strsql = strsql + "cast(avg(WasPer) as decimal(15,3)) VA,Null BranchName,'ZZZZZZZZ' Metal,Null Branch,Null RDate,Null Authorised,Null UpTime,Null DiscLevel from SKDiscRep" & Trim(Node_ID) & " " & Wher & " group by metal,MetalName "
        ' The five codes listed sort [%] in descending order within each date, so larger discounts
        ' come first. Other companies sort every key ascending. [%] and BillNo are the aliases
        ' given in the first SELECT of the display query.
        If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
            strsql = strsql + " order by Metal ASC,Sno ASC,RDate ASC,[%] DESC,BillNo ASC"
        Else
            strsql = strsql + " order by Metal,Sno,RDate,[%],BillNo"
        End If
        ' The display query runs on a separate connection opened from RepTranStr and names
        ' SKDiscRep<Node_ID> without a database prefix, so that connection must point at the
        ' database where SKCREATE made the table.
        Dim Rdocon As New SqlConnection
        Rdocon.ConnectionString = RepTranStr
        Rdocon.Open()
        Dim SAdapper As New SqlClient.SqlDataAdapter(strsql, Rdocon)
        Dim SDs As New DataSet
        ' The connection is closed right after Fill; the grid binds to the in-memory DataSet
        ' table, not to the open query.
        SAdapper.Fill(SDs, "SKDisc")
        Rdocon.Close()
        ' Clearing DataSource before setting it rebinds the grid from scratch to the new result.
        With MsfReport
            .DataSource = Nothing
            .DataSource = SDs.Tables("SKDisc")
            .Cols(0).Visible = False
            Dim Ftr As System.Drawing.Font = New System.Drawing.Font("Times New Roman", 10, FontStyle.Bold)
            .Font = Ftr
            .Rows.DefaultSize = 23
            ' For the five codes that sort [%] in descending order, grid column 1 is hidden as
            ' well as column 0.
            If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                .Cols(1).Visible = False
            End If
            ' Columns are hidden by index, not by name, so adding or moving a column in the
            ' display SELECT changes which four columns disappear.
            For I As Integer = 13 To 16
                .Cols(I).Visible = False
            Next
            ' Named styles are added to the grid's style collection on each view. The Red style is
            ' given the same LightPink colour as Rose.
            Dim Yellow As C1.Win.C1FlexGrid.CellStyle = Nothing
            Yellow = .Styles.Add("Yellow")
            Yellow.BackColor = Color.Yellow

            Dim Cyan As C1.Win.C1FlexGrid.CellStyle = Nothing
            Cyan = .Styles.Add("Cyan")
            Cyan.BackColor = Color.Cyan

            Dim White As C1.Win.C1FlexGrid.CellStyle = Nothing
            White = .Styles.Add("White")
            White.BackColor = Color.White

            Dim Blue As C1.Win.C1FlexGrid.CellStyle = Nothing
            Blue = .Styles.Add("Blue")
            Blue.BackColor = Color.MediumPurple

            Dim Green As C1.Win.C1FlexGrid.CellStyle = Nothing
            Green = .Styles.Add("Green")
            Green.BackColor = Color.LightGreen

            Dim Rose As C1.Win.C1FlexGrid.CellStyle = Nothing
            Rose = .Styles.Add("Rose")
            Rose.BackColor = Color.LightPink

            Dim Gray As C1.Win.C1FlexGrid.CellStyle = Nothing
            Gray = .Styles.Add("Gray")
            Gray.BackColor = Color.LightGray

            Dim Orange As C1.Win.C1FlexGrid.CellStyle = Nothing
            Orange = .Styles.Add("Orange")
            Orange.BackColor = Color.Orange

            Dim Red As C1.Win.C1FlexGrid.CellStyle = Nothing
            Red = .Styles.Add("Red")
            Red.BackColor = Color.LightPink

            Dim Cnt As Integer
            Cnt = 0

            ' Rows are coloured by their Sno value: header rows (0) green, TOTAL rows (9999) cyan.
            ' The loop also maps 1, 99 and 999 to Rose, Gray and Yellow. Bill rows (100) and the
            ' trailing 99999 rows keep the default style. Row 0 is skipped because it holds the
            ' column captions.
            For I As Integer = 1 To .Rows.Count - 1
                If Val(.Item(I, "Sno") & "") = 0 Then
                    For J As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, Green)
                    Next
                ElseIf Val(.Item(I, "Sno") & "") = 1 Then
                    For J As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, Rose)
                    Next

                ElseIf Val(.Item(I, "Sno") & "") = 99 Then
                    For J As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, Gray)
                    Next
                ElseIf Val(.Item(I, "Sno") & "") = 999 Then
                    For J As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, Yellow)
                    Next
                ElseIf Val(.Item(I, "Sno") & "") = 9999 Then
                    For J As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, Cyan)
                    Next
                End If
            Next

            ' Column widths are fitted after styling, since the bold 10-point font set above
            ' affects the measured width.
            .AutoSizeCols()

            .Refresh()
        End With

    End Sub
    ''' <summary>
    ''' The form makes itself an MDI child of MainForm and shows MainForm, so opening this report
    ''' also brings the main window up.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    ''' <summary>
    ''' Each time the form is activated it is set back to 1250 by 600 in the normal window state,
    ''' and the other open forms are minimized.
    ''' </summary>
    Private Sub FrmDiscountReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 600
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    ''' <summary>
    ''' Minimizes every open form except those whose Tag is "mainform" and those whose Name equals
    ''' this form's Name, which keeps this report and the main window in view.
    ''' </summary>
    Private Sub VisibleSep()
        For Each FRM As Form In Application.OpenForms
            If Trim(FRM.Tag) <> "mainform" And Trim(FRM.Name) <> Me.Name Then
                FRM.WindowState = FormWindowState.Minimized

            End If
        Next
    End Sub
    ''' <summary>
    ''' On close, MainForm.ViewSet is called, the same step the Exit button takes after minimizing.
    ''' </summary>
    Private Sub FrmDiscountReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Setup runs once per load: window size, the detail checkbox default, comparison operators,
    ''' the branch list and both dates. The metal list is not filled here; F1 in the metal combo
    ''' fills it.
    ''' </summary>
    Private Sub FrmDiscountReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 600
        ' For these seven company codes the report opens in detail mode.
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
            ChkDetails.Checked = True

            ChkDetails.Refresh()


        End If
        ' These are the comparison operators pasted into the discount-percentage WHERE clause; "="
        ' is preselected.
        With CboDiscPer
            .Items.Clear()
            .Items.Add("=")
            .Items.Add("<")
            .Items.Add("<=")
            .Items.Add(">")
            .Items.Add(">=")
            .Text = .Items.Item(0)
        End With
        emp()
        ' The branch list shows branches whose Active flag is not 'N'. FillListView returns the
        ' list control, which is assigned back to CboBranch; CboBranch_KeyDown repeats this call
        ' on F1 to refresh it.
        CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
        ' Both dates start at ServerDate, so the first view covers that single day.
        DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
    End Sub

    Private Sub emp()
    End Sub


    ''' <summary>
    ''' Exit does not close the form: it shows MainForm.Picture1, minimizes this window and calls
    ''' MainForm.ViewSet, so the filters and the grid survive until the form is shown again.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub


    ''' <summary>
    ''' Takes any control as Object and sets backcolor late-bound, so a sender that has no such
    ''' property fails at run time. Pattern 1 gives Aqua for a focused control, and any other value
    ''' gives White.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus along the filter controls in a fixed chain: branch, from-date, to-date,
    ''' metal, then the View button.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            cboMetal.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+P prints the grid through its own print settings, and F4 saves it as an .xls file and
    ''' opens that file in Excel.
    ''' </summary>
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim RetVal As String = "" : Dim PageNo As Integer
            Dim Temp As String
            Dim PrintDocument1 As PrintDocument = MsfReport.PrintParameters.PrintDocument
            ' PrintDocument margins are in hundredths of an inch, so these give one inch at left,
            ' right and bottom and 1.5 inches at the top, in portrait.
            With PrintDocument1.DefaultPageSettings
                .Landscape = False
                .Margins.Left = 100
                .Margins.Top = 150
                .Margins.Bottom = 100
                .Margins.Right = 100
            End With
            Dim GFlaS As Integer = 0

            RetVal = ""
            Dim BriN As String = ""
            ' Collects the names of the checked branches, meaning the text before the backtick,
            ' joined by commas for the printed header; the ALL entry adds no name.
            For I As Integer = 0 To CboBranch.Items.Count - 1
                If CboBranch.Items(I).Checked = True Then
                    If Trim(BriN) <> "" Then
                        BriN = BriN + ","
                    End If
                    If Trim(Mid(Trim(CboBranch.Items(I).Text), 1, 10)) <> "ALL" Then
                        BriN = BriN + Trim(Mid(CboBranch.Items(I).Text, 1, InStr(Trim(CboBranch.Items(I).Text), "`") - 1))
                    End If
                End If
            Next
            RetVal = "DISCOUNT REPORT "
            RetVal = RetVal & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")

            Dim TempNam As String = ""
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                ' The leading blank and tab put the header text into the second tab-separated
                ' section of the C1 print header. The seven listed codes print only the branch
                ' line and the title, while others also print the COM and city lines above them.
                TempNam = " " & Chr(9) & "Branch : " & BriN & Chr(13) & Chr(10) & RetVal
            Else
                TempNam = " " & Chr(9) & COM & Chr(13) & Chr(10) & city & Chr(13) & Chr(10) & "Branch : " & BriN & Chr(13) & Chr(10) & RetVal
            End If
            Dim FooBas As String = ""
            If Trim(FooBas) <> "" Then
                FooBas = FooBas & ", "
            End If
            ' The footer gets the page line "Page {0} of {1}"; PrintGrid replaces {0} and {1} with
            ' the current page number and the page count.
            FooBas = " " & Chr(9) & FooBas & Chr(13) & Chr(10) & "  Page {0} of {1}"

            Dim FontFooter As System.Drawing.Font = New System.Drawing.Font("Times New Roman (Western)", 8, System.Drawing.FontStyle.Regular)
            MsfReport.PrintParameters.FooterFont = FontFooter
            Dim FontHead As System.Drawing.Font = New System.Drawing.Font("Times New Roman (Western)", 10, System.Drawing.FontStyle.Regular)
            MsfReport.PrintParameters.HeaderFont = FontHead
            ' FitToPageWidth scales the grid's columns to one page width, and the other flags open
            ' the preview, page-setup and print dialogs before anything is printed.
            MsfReport.PrintGrid("DISCOUNTREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, TempNam, FooBas)
        ElseIf e.KeyCode = Keys.F4 Then
            ' Cancelling the save dialog leaves Filename empty, which shows "InValid File" and
            ' ends the export before anything is written.
            Dim PrintDialog1 As New SaveFileDialog
            Dim Filename As String
            Filename = ""
            PrintDialog1.Filter = "(*.xls)|*.xls"
            If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Filename = PrintDialog1.FileName
            End If
            PrintDialog1.Dispose()
            If Trim(Filename) = "" Then MsgBox("InValid File") : Exit Sub
            ' IncludeFixedCells writes the caption row into the sheet, so the column headings are
            ' exported along with the data.
            MsfReport.SaveExcel(Filename, "DiscountReport", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim xlApp As Object
            ' StartExcel returns a late-bound object; when it returns Nothing, the file has
            ' already been saved but is not opened, and only the message is shown.
            xlApp = StartExcel()
            If xlApp Is Nothing Then MsgBox("It appears that Excel is not installed on this " & _
                 "machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical) : Exit Sub
            xlApp.Workbooks.Open(Filename)
            xlApp.Visible = True
        End If
    End Sub

    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub

    Private Sub cboMetal_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMetal.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter enables and focuses the View button. F1 fills the metal combo from the Metal table
    ''' with an extra "ALL" entry, and its texts give the name`code form that CmdView_Click parses.
    ''' </summary>
    Private Sub cboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Enabled = True
            CmdView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        End If
    End Sub

    Private Sub cboMetal_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMetal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cboMetal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMetal.SelectedIndexChanged

    End Sub


    Private Sub MsfReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfReport.Click

    End Sub

    Private Sub CboDiscPer_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDiscPer.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves on to the percentage value box, whose number is joined to this operator in the
    ''' report filter.
    ''' </summary>
    Private Sub CboDiscPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDiscPer.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtDiscPer.Focus()
        End If
    End Sub

    Private Sub CboDiscPer_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDiscPer.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboDiscPer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDiscPer.SelectedIndexChanged

    End Sub

    Private Sub TxtDiscPer_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDiscPer.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter goes straight to the View button.
    ''' </summary>
    Private Sub TxtDiscPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDiscPer.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        End If
    End Sub

    Private Sub TxtDiscPer_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDiscPer.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to the from-date. F1 reloads the active-branch list with the same query used at
    ''' load, which clears the ticks already set.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
        End If
    End Sub

    ''' <summary>
    ''' When HeadOffice is False, leaving the branch list with nothing ticked shows a message and
    ''' returns focus to the list, so the list keeps its highlight. Otherwise the colour is reset to
    ''' White.
    ''' </summary>
    Private Sub CboBranch_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        If HeadOffice = False And CboBranch.CheckedItems.Count = 0 Then
            MsgBox("Invalid Branch Selection") : CboBranch.Focus() : Exit Sub
        Else
            BackColorSk(sender, 0)
        End If
    End Sub

End Class
