' Builds and shows a payments report for a chosen date range and set of branches. Clicking View
' first runs NewView. It assembles one large UNION ALL query over sales, collection and purchase
' tables, optionally repeated against an estimate server, and stores the result with SELECT ...
' INTO in a table named SKPayREPs plus the node id. FillView then reads only the PAYMENTS rows of
' that table into the grid and adds group header, subtotal and grand-total rows. The Generate flag
' records whether the table has been built, so Filter can re-query it with new Account or Remarks
' values instead of rebuilding it. Ctrl+P prints the grid and F4 exports it to Excel.
Imports System.Data.SqlClient
Imports System.Resources
Imports C1.Win.C1FlexGrid
Public Class FrmPaymentReport
    ''' <summary>
    ''' Set True only after CmdView has both built the report table and filled the grid. CmdFilter
    ''' reads it to choose between a full rebuild and a plain re-query of the existing table. A
    ''' failed build leaves it False, so the next Filter click rebuilds.
    ''' </summary>
    Dim Generate As Boolean
    ''' <summary>
    ''' Table-name prefix for the estimate server, in the form [server].&lt;code&gt;&lt;last four
    ''' characters of TRANDB&gt;.Dbo. It stays empty when no estimate server is configured, and
    ''' NewView then makes a single pass over the local tables.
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
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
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


    ''' <summary>
    ''' Each time the form gains focus it returns to 1250 by 600 in normal state. It also minimizes
    ''' the other open forms through VisibleSep, so this report is left showing beside the main
    ''' form.
    ''' </summary>
    Private Sub FrmPaymentReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 600
        Me.WindowState = FormWindowState.Normal
        Call VisibleSep()
    End Sub

    ''' <summary>
    ''' Attaches the form as an MDI child of MainForm and makes MainForm visible, so the report
    ''' always opens inside the main window.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    ''' <summary>
    ''' Minimizes every open form except the one tagged "mainform" and this form itself, which is
    ''' matched by Name. VB's Trim turns an unset Tag into an empty string, so forms without a Tag
    ''' are compared rather than causing an error.
    ''' </summary>
    Private Sub VisibleSep()
        For Each frm As Form In Application.OpenForms
            If Not Trim(frm.Tag) = "mainform" And Not Trim(frm.Name) = Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    ''' <summary>
    ''' Prepares the filters: it loads the branch check-list and sets both dates to the server date,
    ''' so a fresh form reports a single day.
    ''' </summary>
    Private Sub FrmPaymentReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 600
        Call emp()
        ' When DEFAULTBRANCHCODE is 0, or not numeric (Val then gives 0), the active branches are
        ' listed by name. Otherwise the query unions the default branch with Rno 1 and all other
        ' branches with Rno 2 and orders by Rno, so the default branch is listed first. Example:
        ' with the parameter set to 3, branch 3 heads the list. Branches marked active 'N' are
        ' left out either way.
        CboBranch = FillListView(CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        ' ServerDate is formatted as dd/MMM/yyyy text and converted back to a date, so only the
        ' date part reaches the picker.
        DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")

    End Sub
    Private Sub emp()

    End Sub
    ''' <summary>
    ''' Leaving the report only minimizes it and restores the main form's picture and layout through
    ''' ViewSet. The form instance, its filters and the grid contents therefore remain for the next
    ''' visit.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Focus highlight shared by the combo and list controls: Pattern 1 paints the control aqua,
    ''' and any other value restores white. BackColor is set late-bound, so Str must be an object
    ''' that exposes that property.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Enter walks the input order: from date, then to date, then the View button.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    ''' <summary>
    ''' View is enabled only once the date range has been confirmed with Enter, and focus then moves
    ''' to it.
    ''' </summary>
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Enabled = True
            CmdView.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the report table from scratch and shows it. Generate is cleared first, so if
    ''' NewView fails and the method exits early, a later Filter click triggers another full rebuild
    ''' instead of re-querying the old table.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Generate = False
        StrEstimate = ""
        ' The prefix is built only when both ESTIMATESERVER and ESTIMATECODE are set. Example:
        ' server S1, code EST and TRANDB TRAN1234 give [S1].EST1234.Dbo., because Mid from
        ' position Len-3 takes the last four characters of TRANDB. One compcode replaces the code
        ' with a fixed value before the suffix is added.
        If Not Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) = "" Then
            StrEstimate = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Not Trim(StrEstimate) = "" Then
                If UCase(Trim(compcode)) = "SRRE0" Then StrEstimate = "SRRB4"
                StrEstimate = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & StrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If
        ' NewView returns an Object holding True or False. Comparing it with False catches a
        ' failed table build; nothing is then shown and Generate stays False.
        If NewView("") = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Prakash")
            Exit Sub
        End If
        Call FillView()
        Generate = True
    End Sub


    ''' <summary>
    ''' Reads the PAYMENTS rows from the per-node table built by NewView, lays them out in the grid
    ''' with header, subtotal and total rows, then formats and colours them. It never touches the
    ''' source tables, so it can be rerun after the Account or Remarks filter changes. It needs
    ''' NewView to have created the table first.
    ''' </summary>
    Private Sub FillView()
        Dim RptSqlConn As SqlClient.SqlConnection
        Dim RptAdp As SqlClient.SqlDataAdapter
        Dim RptDs As DataSet
        Dim i As Integer = 0
        Dim SelStr As String = ""
        ' Both layouts union four SELECTs over the same PAYMENTS rows: detail rows per bill (Rnos
        ' 10), a header row per group (Rnos 0), a subtotal per group (Rnos 99) and one grand total
        ' (Sno 999). This layout groups by RDate with the date text in Account. Column names come
        ' from the first SELECT, so the later Rno aliases are ignored and the sort column is Rnos.
        ' Example: two bills on one date come out as header, bill, bill, subtotal.
        If ChkDateWiseBreakUp.Checked Then
            SelStr = "select 0 Sno,RDate,Null Rno,convert(varchar,RDate,103) Dates,RecIssNo BillNo,StockType Account,Remarks,cast(SUM(iTotal) as varchar(50)) Amount,10 Rnos,StaffName"
            SelStr = SelStr & " from SKPayREPs" & Trim(Node_ID) & " D where isnull(EntryPoint,'') in('PAYMENTS') "
            ' Each optional filter is added to every SELECT of the union, so header, subtotal and
            ' total rows cover exactly the same rows as the details. A blank combo means no filter
            ' on that column. The value is passed as a parameter, and in (@Account) matches that
            ' single value.
            If Not Trim(CboAccount.Text) = "" Then SelStr = SelStr & " and isnull(StockType,'') in (@Account) "
            If Not Trim(CboRemarks.Text) = "" Then SelStr = SelStr & " and isnull(Remarks,'') in (@Remarks) "
            SelStr = SelStr & " group by recissno,sno,stocktype,Remarks,billtype,RDate,StaffName"
            SelStr = SelStr & " union all"
            SelStr = SelStr & " select 0 Sno,RDate,Null Rno,Null Dates,Null BillNo,convert(varchar,RDate,103) Account,Null Remarks,Null Amount,0 Rno,Null StaffName"
            SelStr = SelStr & " from SKPayREPs" & Trim(Node_ID) & " D where isnull(EntryPoint,'') in('PAYMENTS') "
            If Not Trim(CboAccount.Text) = "" Then SelStr = SelStr & " and isnull(StockType,'') in (@Account) "
            If Not Trim(CboRemarks.Text) = "" Then SelStr = SelStr & " and isnull(Remarks,'') in (@Remarks) "
            SelStr = SelStr & " group by RDate "
            SelStr = SelStr & " union all"
            SelStr = SelStr & " select 0 Sno,RDate,Null Rno,Null Dates,Null BillNo,convert(varchar,RDate,103) Account,Null Remarks,cast(SUM(iTotal) as varchar(50)) Amount,99 Rno,Null StaffName"
            SelStr = SelStr & " from SKPayREPs" & Trim(Node_ID) & " D where isnull(EntryPoint,'') in('PAYMENTS') "
            If Not Trim(CboAccount.Text) = "" Then SelStr = SelStr & " and isnull(StockType,'') in (@Account) "
            If Not Trim(CboRemarks.Text) = "" Then SelStr = SelStr & " and isnull(Remarks,'') in (@Remarks) "
            SelStr = SelStr & " group by RDate "
            SelStr = SelStr & " union all"
            ' An aggregate with no GROUP BY always returns one row, even when nothing matches. Sno
            ' 999 also sorts after every Sno 0 row. The grid's last row is therefore always this
            ' TOTAL row, and the footer code below relies on that.
            SelStr = SelStr & " select 999 Sno,Null RDate,Null Rno,Null Dates,Null BillNo,'TOTAL' Account,Null Remarks,cast(SUM(iTotal) as varchar(50)) Amount,999 Rno,Null StaffName "
            SelStr = SelStr & " from SKPayREPs" & Trim(Node_ID) & " D where isnull(EntryPoint,'') in('PAYMENTS') "
            If Not Trim(CboAccount.Text) = "" Then SelStr = SelStr & " and isnull(StockType,'') in (@Account) "
            If Not Trim(CboRemarks.Text) = "" Then SelStr = SelStr & " and isnull(Remarks,'') in (@Remarks) "
            SelStr = SelStr & " Order by Sno,RDate,Rnos,recissno"
        Else
            ' Same four-part structure, but grouped by account (StockType). Header and subtotal
            ' rows carry the account name and no date, and within Sno the rows are ordered by
            ' StockType first and date later.
            SelStr = "select 0 Sno,RDate,Null Rno,convert(varchar,RDate,103) Dates,RecIssNo BillNo,StockType Account,Remarks,cast(SUM(iTotal) as varchar(50)) Amount,10 Rnos,StaffName "
            SelStr = SelStr & " from SKPayREPs" & Trim(Node_ID) & " D where isnull(EntryPoint,'') in('PAYMENTS') "
            If Not Trim(CboAccount.Text) = "" Then SelStr = SelStr & " and isnull(StockType,'') in (@Account) "
            If Not Trim(CboRemarks.Text) = "" Then SelStr = SelStr & " and isnull(Remarks,'') in (@Remarks) "
            SelStr = SelStr & " group by recissno,sno,stocktype,Remarks,billtype,RDate,StaffName"
            SelStr = SelStr & " union all"
            SelStr = SelStr & " select 0 Sno,Null RDate,Null Rno,Null Dates,Null BillNo,StockType Account,Null Remarks,Null Amount,0 Rno,Null StaffName"
            SelStr = SelStr & " from SKPayREPs" & Trim(Node_ID) & " D where isnull(EntryPoint,'') in('PAYMENTS') "
            If Not Trim(CboAccount.Text) = "" Then SelStr = SelStr & " and isnull(StockType,'') in (@Account) "
            If Not Trim(CboRemarks.Text) = "" Then SelStr = SelStr & " and isnull(Remarks,'') in (@Remarks) "
            SelStr = SelStr & " group by StockType "
            SelStr = SelStr & " union all"
            SelStr = SelStr & " select 0 Sno,Null RDate,Null Rno,Null Dates,Null BillNo,StockType Account,Null Remarks,cast(SUM(iTotal) as varchar(50)) Amount,99 Rno,Null StaffName"
            SelStr = SelStr & " from SKPayREPs" & Trim(Node_ID) & " D where isnull(EntryPoint,'') in('PAYMENTS') "
            If Not Trim(CboAccount.Text) = "" Then SelStr = SelStr & " and isnull(StockType,'') in (@Account) "
            If Not Trim(CboRemarks.Text) = "" Then SelStr = SelStr & " and isnull(Remarks,'') in (@Remarks) "
            SelStr = SelStr & " group by StockType "
            SelStr = SelStr & " union all"
            SelStr = SelStr & " select 999 Sno,Null RDate,Null Rno,Null Dates,Null BillNo,'TOTAL' Account,Null Remarks,cast(SUM(iTotal) as varchar(50)) Amount,999 Rno,Null StaffName "
            SelStr = SelStr & " from SKPayREPs" & Trim(Node_ID) & " D where isnull(EntryPoint,'') in('PAYMENTS') "
            If Not Trim(CboAccount.Text) = "" Then SelStr = SelStr & " and isnull(StockType,'') in (@Account) "
            If Not Trim(CboRemarks.Text) = "" Then SelStr = SelStr & " and isnull(Remarks,'') in (@Remarks) "
            SelStr = SelStr & " Order by Sno,StockType,Rnos,RDate,recissno"
        End If
        ' The connection uses RepTranStr, the database where the per-node table is read from, and
        ' is disposed as soon as Fill has copied the rows.
        RptSqlConn = New SqlClient.SqlConnection
        RptSqlConn.ConnectionString = RepTranStr
        RptSqlConn.Open()

        RptAdp = New SqlClient.SqlDataAdapter(SelStr, RptSqlConn)
        ' Both parameters are always supplied, whether or not the query text uses them, with the
        ' trimmed combo text as the value.
        RptAdp.SelectCommand.Parameters.AddWithValue("@Account", Trim(CboAccount.Text))
        RptAdp.SelectCommand.Parameters.AddWithValue("@Remarks", Trim(CboRemarks.Text))
        RptDs = New DataSet
        ' The DataSet table takes the report table's name so it can be fetched by that name when
        ' binding.
        RptAdp.Fill(RptDs, "SKPayREPs" & Node_ID)
        RptSqlConn.Dispose()

        ' Setting DataSource to Nothing first drops the earlier binding, so the grid takes the new
        ' table's columns afresh.
        With MsfReport
            .DataSource = Nothing
            .DataSource = RptDs.Tables("SKPayREPs" & Node_ID)

            ' Columns here are addressed by grid position, while the loop below uses column names.
            ' Reordering the SELECT columns, in either layout, changes which columns these indexes
            ' hide or right-align.
            .Cols(0).Visible = False
            .Cols(1).Visible = False
            .Cols(2).Visible = False
            .Cols(8).Visible = False
            .Cols(7).TextAlign = TextAlignEnum.RightCenter
            .Refresh()

            ' Each colour is registered as a named style on the grid and later applied cell by
            ' cell to whole rows.
            Dim stgrow As C1.Win.C1FlexGrid.CellStyle = Nothing
            stgrow = .Styles.Add("Yellow")
            stgrow.BackColor = Color.Yellow

            Dim stblue As C1.Win.C1FlexGrid.CellStyle = Nothing
            stblue = .Styles.Add("Cyan")
            stblue.BackColor = Color.Cyan

            Dim stWhite As C1.Win.C1FlexGrid.CellStyle = Nothing
            stWhite = .Styles.Add("White")
            stWhite.BackColor = Color.White

            Dim stblue11 As C1.Win.C1FlexGrid.CellStyle = Nothing
            stblue11 = .Styles.Add("Blue")
            stblue11.BackColor = Color.MediumPurple

            Dim stgreen As C1.Win.C1FlexGrid.CellStyle = Nothing
            stgreen = .Styles.Add("Green")
            stgreen.BackColor = Color.LightGreen

            Dim stpink As C1.Win.C1FlexGrid.CellStyle = Nothing
            stpink = .Styles.Add("Rose")
            stpink.BackColor = Color.LightPink

            Dim stor As C1.Win.C1FlexGrid.CellStyle = Nothing
            stor = .Styles.Add("Gray")
            stor.BackColor = Color.LightGray

            Dim stora As C1.Win.C1FlexGrid.CellStyle = Nothing
            stora = .Styles.Add("Orange")
            stora.BackColor = Color.Orange

            Dim storp As C1.Win.C1FlexGrid.CellStyle = Nothing
            storp = .Styles.Add("Red")
            storp.BackColor = Color.LightPink

            Dim srno As Integer = 0

            ' The loop starts after the header row and stops before the last row, which is handled
            ' as the footer. Each row's number goes into column 2. A non-zero Amount, which
            ' arrives as varchar, is parsed with Val and rewritten with digit grouping and no
            ' decimals. Example: 1234567.4 becomes 1,234,567 under a culture that groups by three.
            ' Blank or zero amounts are left as they are.
            For i = 1 To .Rows.Count - 2
                .Item(i, 2) = i
                If Not Val(.Item(i, "Amount") & "") = 0 Then
                    .Item(i, "Amount") = Format(Val(.Item(i, "Amount") & ""), "##,##,##,##,###")

                End If

                ' The row colour is picked by the first matching Sno and Rnos test. For the rows
                ' FillView's query produces, Sno 0 with Rnos 0 is a group header (light green) and
                ' Sno 0 with Rnos 99 is a group subtotal (yellow). Detail rows (Rnos 10) match no
                ' test and keep the default style.
                If Val(.Item(i, "Sno") & "") = 1000 Then

                    For J = 0 To .Cols.Count - 1

                        .SetCellStyle(i, J, stpink)
                    Next
                ElseIf Val(.Item(i, "Sno") & "") = 9900 Then
                    For J = 0 To .Cols.Count - 1

                        .SetCellStyle(i, J, stor)
                    Next
                ElseIf Val(.Item(i, "Sno") & "") = 9990000 Then
                    For J = 0 To .Cols.Count - 1

                        .SetCellStyle(i, J, stgrow)
                    Next
                ElseIf Val(.Item(i, "Sno") & "") = 0 And Val(.Item(i, "Rnos") & "") = 0 Then
                    For J = 0 To .Cols.Count - 1

                        .SetCellStyle(i, J, stgreen)
                    Next
                ElseIf Val(.Item(i, "Sno") & "") = 0 And Val(.Item(i, "Rnos") & "") = 99 Then
                    For J = 0 To .Cols.Count - 1

                        .SetCellStyle(i, J, stgrow)
                    Next
                ElseIf Val(.Item(i, "Sno") & "") = 9999 Then

                    For J = 0 To .Cols.Count - 1

                        .SetCellStyle(i, J, stblue)
                    Next
                End If

            Next

            'Footer

            i = .Rows.Count - 1
            ' The last row, always the TOTAL row from the Sno 999 SELECT, is painted cyan and
            ' given the same amount formatting as the body rows.
            For J = 0 To .Cols.Count - 1
                .SetCellStyle(i, J, stblue)
            Next
            If Not Val(.Item(i, "Amount") & "") = 0 Then
                .Item(i, "Amount") = Format(Val(.Item(i, "Amount") & ""), "##,##,##,##,###")

            End If
            ' Columns are sized after formatting, so widths fit the grouped amount text.
            .AutoSizeCols()
        End With

    End Sub

    ''' <summary>
    ''' Builds the per-node report table in one statement and stores it with SELECT ... INTO. The
    ''' statement is a UNION ALL of many SELECTs, each tagged with an Sno code and an EntryPoint
    ''' label. It runs once over the local tables and, when StrEstimate is set, once more over the
    ''' estimate server. Every SELECT gets the same date range plus the branch and project clauses.
    ''' Returns True when SKCREATE succeeds, and False after showing a message otherwise.
    ''' </summary>
    Private Function NewView(ByVal PrintDates As String) As Object
        NewView = False
        Dim LoanAlloc As Double
        Dim ESTCondi As String = ""
        Dim BRHCODE As String = ""
        LoanAlloc = Val(SKPARAMCONTROL("SAVINGSCODE", "PARAMLONG"))
        Dim strcostcentre As String = ""
        ' Collects the codes of checked branches; each code is the numeric part after the backtick
        ' in the item's text. Items whose first ten characters read ALL are skipped. Example:
        ' checked items Main`1 and East`3 give "1,3,", the trailing comma is cut, and the clause
        ' becomes and isnull(D.branch,0) in(1,3), where a row with no branch counts as branch 0.
        ' With nothing checked, or only ALL, no branch clause is added.
        With CboBranch
            For ii = 0 To .Items.Count - 1 Step 1
                If .Items(ii).Checked = True Then
                    If Not Trim(Mid(Trim(.Items(ii).Text), 1, 10)) = "ALL" Then strcostcentre = strcostcentre & Val(Trim(Mid(.Items(ii).Text, InStr(Trim(.Items(ii).Text), "`") + 1))) & ","
                End If
            Next
        End With
        If Trim(strcostcentre) = "" Then
        ElseIf Trim(strcostcentre) = "0" Then
        Else
            If Mid(Trim(strcostcentre), Len(Trim(strcostcentre)), 1) = "," Then
                strcostcentre = Mid(RTrim(strcostcentre), 1, Len(RTrim(strcostcentre)) - 1)
                BRHCODE = " and isnull(D.branch,0) in(" & strcostcentre & ") "
            Else : End If
        End If
        Dim str As Integer
        str = 0
        Dim SQRYSTRARR(100) As String
        str = 0
        ' str is the last pass index: 0 gives one pass over the local tables, and 1 adds a second
        ' pass whose table names carry the StrEstimate prefix.
        If Not Trim(StrEstimate) = "" Then str = 1
        Dim STRFILTER As String = ""
        Dim DEPLOYMENTPROJECT As String = ""
        ' For four compcodes every SELECT is further limited to project code 4. A missing project
        ' code counts as 0 and is therefore excluded.
        If UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "AEJ12" Then DEPLOYMENTPROJECT = " and isnull(d.projectcode,0) in (4) "
        Dim STRING1 As String = ""
        ' Each pass appends the same list of SELECTs. SQRYSTRARR holds the table prefix per pass:
        ' empty on pass 0, so names resolve in the connection's current database, and StrEstimate
        ' on pass 1. From pass 1 on, the new block is joined to the text so far with union all.
        For i1 As Integer = 0 To str
            SQRYSTRARR(i1) = ""
            If i1 = 1 Then SQRYSTRARR(i1) = StrEstimate
            If Not Trim(STRING1) = "" Then STRING1 = STRING1 & " union all "
            ' This first Sales SELECT ends with 1=2 below, so it contributes no rows. It still
            ' fixes the column names of the whole union (StaffName through RateItems), and later
            ' SELECTs fill them by position whatever their own aliases say. Example: their
            ' StockGroupCode lands in StockType. The INTO clause is emitted only on pass 0,
            ' because in a union only the first SELECT may carry INTO.
            STRING1 = STRING1 & " Select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,RecIssNo,RDate,Branch,Null EntryPoint,Null Remarks,0 Sno,(Select Top 1 StockTypeCode from " & MAINDB & ".Dbo.StockType where StockTypeCode=(Select Top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=(Select Top 1 StockGroupCode=(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            ' StockType is resolved by a chain of top-1 lookups in MAINDB, from sub product to
            ' product, product group, stock group and stock type. Rows with De = 'Y' are skipped
            ' here and in every other SELECT.
            STRING1 = STRING1 & " (select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=" & " (select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)))))) StockType,BillType,sum(Weight) IGrsWt,sum(NetWeight) INetWt,Null RGrsWt,Null RNetWt,Sum(Total) RTotal,Null ITotal,Sum(isnull(RateID,0)*isnull(Pieces,0)) RateItems " & IIf(i1 = 0, " into " & RepTranDB & ".Dbo.SKPayREPs" & Trim(Node_ID) & " ", "") & " from " & SQRYSTRARR(i1) & "Sales D where ISNULL(De,'')<>'Y'"
            ' Dates are written into the SQL as dd/MMM/yyyy literals and compared with BETWEEN, so
            ' the to date is included as well as the from date.
            STRING1 = STRING1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecISs='I'"
            STRING1 = STRING1 & STRFILTER
            STRING1 = STRING1 & BRHCODE
            STRING1 = STRING1 & DEPLOYMENTPROJECT
            STRING1 = STRING1 & " and 1=2 "
            STRING1 = STRING1 & " group by D.UpStaff,RecIssNo,RDate,Branch,BillType,SubCode"
            STRING1 = STRING1 & " union all"

            ' Sno 20 and Sno 120 rows copy figures from ReportsTest, each picking only the source
            ' rows that carry its own Sno. The 20 rows bring receipt weights, issue totals and
            ' rate items, and the 120 rows bring receipt and issue totals.
            STRING1 = STRING1 & " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,RecIssNo,RDate,Branch,Null EntryPoint,Null Remarks,20 Sno,StockGroupCode,BillType,Null IGrsWt,Null INetWt,sum(RGrsWt) RGrsWt,sum(RNetWt) RNetWt,Null RTotal,Sum(ITotal) ITotal,Sum(RateItems) RateItems " & " from " & SQRYSTRARR(i1) & "ReportsTest D where ISNULL(De,'')<>'Y'"
            STRING1 = STRING1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and Sno=20 "
            STRING1 = STRING1 & STRFILTER
            STRING1 = STRING1 & BRHCODE
            STRING1 = STRING1 & DEPLOYMENTPROJECT
            STRING1 = STRING1 & " group by D.UpStaff,RecIssNo,RDate,Branch,BillType,StockGroupCode"
            STRING1 = STRING1 & " union all"

            STRING1 = STRING1 & " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,RecIssNo,RDate,Branch,Null EntryPoint,Null Remarks,120 Sno,StockGroupCode,BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,Sum(RTotal) RTotal,Sum(ITotal) ITotal,Null RateItems " & " from " & SQRYSTRARR(i1) & "ReportsTest D where ISNULL(De,'')<>'Y'"
            STRING1 = STRING1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and Sno=120 "
            STRING1 = STRING1 & BRHCODE
            STRING1 = STRING1 & DEPLOYMENTPROJECT
            STRING1 = STRING1 & " group by D.UpStaff,RecIssNo,RDate,Branch,BillType,StockGroupCode"
            STRING1 = STRING1 & " union all"


            ' Sno 30 rows measure, for SA and OD bills, how far the sold item fell below its tag.
            ' They take tag weight minus sold weight, and tag rate times pieces minus sold rate
            ' times pieces, only where some tag figure exceeds the sold one. Example: tag gross
            ' 10.5 against sold 10.2 adds 0.3 to RGrsWt. BillType is written as PS.
            STRING1 = STRING1 & " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,RecIssNo,RDate,Branch,Null EntryPoint,Null Remarks,30 Sno,(select Top 1 StockTypeCode from " & MAINDB & ".Dbo.STockType where StockTypeCode=(Select Top 1 StockTypeCode from " & MAINDB & ".Dbo.StockGroup where StockGroupCode=(select top 1 StockGroupCode from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
            STRING1 = STRING1 & " (select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode="
            STRING1 = STRING1 & " D.ProCode)))) StockGroupCode,'PS' BillType,Null IGrsWt,Null INetWt,sum(isnull(TagGrsWeight,0)-isnull(Weight,0)) RGrsWt,sum(isnull(TagNetWeight,0)-isnull(NetWeight,0)) RNetWt,Null RTotal,Null ITotal,Sum((isnull(TagRateID,0)*isnull(TagPieces,0))-(isnull(RateID,0)*isnull(Pieces,0))) RateItems " & " from " & SQRYSTRARR(i1) & "Sales D where ISNULL(De,'')<>'Y'"
            STRING1 = STRING1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' " & " AND ISNULL(D.BILLTYPE,'')  in('SA','OD') and (isnull(tagdiamondamt,0)>isnull(diamondamt,0) or isnull(tagdiawt,0)>isnull(diamondwt,0) or isnull(tagstoneamt,0)>isnull(stoneamt,0) or isnull(tagstnwt,0)>isnull(stonewt,0) or isnull(tagdiamondpcs,0)>isnull(diamondpcs,0) or isnull(tagstonepcs,0)>isnull(stonepcs,0) or isnull(tagrateid,0)>isnull(rateid,0) or isnull(taggrsweight,0)>isnull(weight,0) or isnull(tagnetweight,0)>isnull(netweight,0))"
            STRING1 = STRING1 & STRFILTER
            STRING1 = STRING1 & BRHCODE
            STRING1 = STRING1 & DEPLOYMENTPROJECT
            STRING1 = STRING1 & " group by D.UpStaff,RecIssNo,RDate,Branch,BillType,ProCode"
            STRING1 = STRING1 & " union all"


            ' Sno 130 rows list collection entries per bill and customer, with receipts (RecIss R)
            ' summed into RTotal and issues (I) into ITotal. This is the only SELECT that passes
            ' the stored EntryPoint through; the others write a fixed label or Null. It is
            ' therefore the sole source of the PAYMENTS rows that FillView and the combo lists
            ' read. The customer is TCusCode when it is set and non-zero, otherwise CusCode.
            STRING1 = STRING1 & " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,RecIssNo,RDate,Branch,EntryPoint,Remarks,130 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=(case when isnull(D.TCusCode,0)=0 then D.CusCode else D.TCusCode end))"
            STRING1 = STRING1 & " StockGroupCode,BillNo BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='R' then Amount else 0 end) RTotal,sum(case when RecIss='I' then Amount else 0 end) ITotal,Null RateItems " & " from " & SQRYSTRARR(i1) & "Collection D where ISNULL(De,'')<>'Y' and isnull(flag,'') not in('C','S','P','T','LS','RO','CR','OR','R','TB','CH','O') "
            STRING1 = STRING1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            STRING1 = STRING1 & STRFILTER
            STRING1 = STRING1 & BRHCODE
            STRING1 = STRING1 & DEPLOYMENTPROJECT
            ' OutStandingGeneral entries are kept out here and taken by the next SELECT, which
            ' relabels them CREDIT, so the two split the rows that pass the flag test between
            ' them.
            STRING1 = STRING1 & " and isnull(D.EntryPoint,'') not in('OutStandingGeneral') "
            STRING1 = STRING1 & " group by D.UpStaff,RecIssNo,RDate,Branch,BillType,(case when isnull(D.TCusCode,0)=0 then D.CusCode else D.TCusCode end),BillNo,Entrypoint,Remarks"
            STRING1 = STRING1 & " union all"

            STRING1 = STRING1 & " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,RecIssNo,RDate,Branch,'CREDIT' EntryPoint,Remarks,130 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=(case when isnull(D.TCusCode,0)=0 then D.CusCode else D.TCusCode end))"
            STRING1 = STRING1 & " StockGroupCode,BillNo BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='R' then Amount else 0 end) RTotal,sum(case when RecIss='I' then Amount else 0 end) ITotal,Null RateItems " & " from " & SQRYSTRARR(i1) & "Collection D where ISNULL(De,'')<>'Y' and isnull(flag,'') not in('C','S','P','T','LS','RO','CR','OR','R','TB','CH','O') "
            STRING1 = STRING1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            STRING1 = STRING1 & STRFILTER
            STRING1 = STRING1 & BRHCODE
            STRING1 = STRING1 & DEPLOYMENTPROJECT
            STRING1 = STRING1 & " and isnull(D.EntryPoint,'') in('OutStandingGeneral') "
            STRING1 = STRING1 & " group by D.UpStaff,RecIssNo,RDate,Branch,BillType,(case when isnull(D.TCusCode,0)=0 then D.CusCode else D.TCusCode end),BillNo,Entrypoint,Remarks"
            STRING1 = STRING1 & " union all"

            ' Flag CR splits three ways on the bill number. Bills not starting JO or JR are CREDIT
            ' here. JO and JR bills go to ORDER ADVANCE, except ORDER DELIVERY and REPAIR DELIVERY
            ' entries, which are CREDIT further down. Example: a CR row with bill JO15 and
            ' EntryPoint ORDER DELIVERY lands in the last of the three.
            STRING1 = STRING1 & " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,RecIssNo,RDate,Branch,'CREDIT' EntryPoint,Remarks,130 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode)"
            STRING1 = STRING1 & " StockGroupCode,BillNo BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='R' then Amount else 0 end) RTotal,sum(case when RecIss='I' then Amount else 0 end) ITotal,Null RateItems " & " from " & SQRYSTRARR(i1) & "Collection D where ISNULL(De,'')<>'Y' and isnull(flag,'') in('CR') and isnull(BillNo,'') Not Like 'JO%'  and isnull(BillNo,'') Not Like 'JR%'"
            STRING1 = STRING1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            STRING1 = STRING1 & DEPLOYMENTPROJECT
            STRING1 = STRING1 & BRHCODE
            STRING1 = STRING1 & STRFILTER
            STRING1 = STRING1 & " group by D.UpStaff,RecIssNo,RDate,Branch,BillType,TCusCode,BillNo,Entrypoint,Remarks"
            STRING1 = STRING1 & " union all"

            ' Flags O, R, CH, TB and OR each get a fixed label (ONLINE, CREDIT CARD, CHIT, TOBE,
            ' ORDER ADVANCE) and otherwise share the shape of the CREDIT rows. The customer name
            ' comes from TCusCode alone, so a row without one gets a Null name.
            STRING1 = STRING1 & " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,RecIssNo,RDate,Branch,'ONLINE' EntryPoint,Remarks,130 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode)"
            STRING1 = STRING1 & " StockGroupCode,BillNo BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='R' then Amount else 0 end) RTotal,sum(case when RecIss='I' then Amount else 0 end) ITotal,Null RateItems " & " from " & SQRYSTRARR(i1) & "Collection D where ISNULL(De,'')<>'Y' and isnull(flag,'') in('O') and isnull(BillNo,'') Not Like 'JO%'  and isnull(BillNo,'') Not Like 'JR%'"
            STRING1 = STRING1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            STRING1 = STRING1 & STRFILTER
            STRING1 = STRING1 & BRHCODE
            STRING1 = STRING1 & DEPLOYMENTPROJECT
            STRING1 = STRING1 & " group by D.UpStaff,RecIssNo,RDate,Branch,BillType,TCusCode,BillNo,Entrypoint,Remarks"
            STRING1 = STRING1 & " union all"

            STRING1 = STRING1 & " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,RecIssNo,RDate,Branch,'CREDIT CARD' EntryPoint,Remarks,130 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode)"
            STRING1 = STRING1 & " StockGroupCode,BillNo BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='R' then Amount else 0 end) RTotal,sum(case when RecIss='I' then Amount else 0 end) ITotal,Null RateItems " & " from " & SQRYSTRARR(i1) & "Collection D where ISNULL(De,'')<>'Y' and isnull(flag,'') in('R') "
            STRING1 = STRING1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            STRING1 = STRING1 & STRFILTER
            STRING1 = STRING1 & BRHCODE
            STRING1 = STRING1 & DEPLOYMENTPROJECT
            STRING1 = STRING1 & " group by D.UpStaff,RecIssNo,RDate,Branch,BillType,TCusCode,BillNo,Entrypoint,Remarks"
            STRING1 = STRING1 & " union all"

            ' Chit rows append the SavNo to the remarks, and SavNo is added to the GROUP BY so
            ' each number keeps its own row.
            STRING1 = STRING1 & " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,RecIssNo,RDate,Branch,'CHIT' EntryPoint,cast(isnull(Remarks,'') as varchar(100))+ ' ' +cast(isnull(SavNo,'') as varchar(50)) ,130 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode)"
            STRING1 = STRING1 & " StockGroupCode,BillNo BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='R' then Amount else 0 end) RTotal,sum(case when RecIss='I' then Amount else 0 end) ITotal,Null RateItems " & " from " & SQRYSTRARR(i1) & "Collection D where ISNULL(De,'')<>'Y' and isnull(flag,'') in('CH') "
            STRING1 = STRING1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            STRING1 = STRING1 & STRFILTER
            STRING1 = STRING1 & BRHCODE
            STRING1 = STRING1 & DEPLOYMENTPROJECT
            STRING1 = STRING1 & " group by D.UpStaff,RecIssNo,RDate,Branch,BillType,TCusCode,BillNo,Entrypoint,Remarks,SavNo"
            STRING1 = STRING1 & " union all"


            STRING1 = STRING1 & " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,RecIssNo,RDate,Branch,'TOBE' EntryPoint,Remarks,130 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode)"
            STRING1 = STRING1 & " StockGroupCode,BillNo BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='R' then Amount else 0 end) RTotal,sum(case when RecIss='I' then Amount else 0 end) ITotal,Null RateItems " & " from " & SQRYSTRARR(i1) & "Collection D where ISNULL(De,'')<>'Y' and isnull(flag,'') in('TB') "
            STRING1 = STRING1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            STRING1 = STRING1 & STRFILTER
            STRING1 = STRING1 & BRHCODE
            STRING1 = STRING1 & DEPLOYMENTPROJECT
            STRING1 = STRING1 & " group by D.UpStaff,RecIssNo,RDate,Branch,BillType,TCusCode,BillNo,Entrypoint,Remarks"
            STRING1 = STRING1 & " union all"


            STRING1 = STRING1 & " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,RecIssNo,RDate,Branch,'ORDER ADVANCE' EntryPoint,Remarks,130 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode)"
            STRING1 = STRING1 & " StockGroupCode,BillNo BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='R' then Amount else 0 end) RTotal,sum(case when RecIss='I' then Amount else 0 end) ITotal,Null RateItems " & " from " & SQRYSTRARR(i1) & "Collection D where ISNULL(De,'')<>'Y' and isnull(flag,'') in('OR') "
            STRING1 = STRING1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            STRING1 = STRING1 & STRFILTER
            STRING1 = STRING1 & BRHCODE
            STRING1 = STRING1 & DEPLOYMENTPROJECT
            STRING1 = STRING1 & " group by D.UpStaff,RecIssNo,RDate,Branch,BillType,TCusCode,BillNo,Entrypoint,Remarks"
            STRING1 = STRING1 & " union all"

            STRING1 = STRING1 & " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,RecIssNo,RDate,Branch,'ORDER ADVANCE' EntryPoint,Remarks,130 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode)"
            STRING1 = STRING1 & " StockGroupCode,BillNo BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='R' then Amount else 0 end) RTotal,sum(case when RecIss='I' then Amount else 0 end) ITotal,Null RateItems " & " from " & SQRYSTRARR(i1) & "Collection D where ISNULL(De,'')<>'Y' and isnull(flag,'') in('CR') and (isnull(BillNo,'') Like 'JO%' or isnull(BillNo,'') Like 'JR%') and isnull(EntryPoint,'') not in('ORDER DELIVERY','REPAIR DELIVERY') "
            STRING1 = STRING1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            STRING1 = STRING1 & STRFILTER
            STRING1 = STRING1 & BRHCODE
            STRING1 = STRING1 & DEPLOYMENTPROJECT
            STRING1 = STRING1 & " group by D.UpStaff,RecIssNo,RDate,Branch,BillType,TCusCode,BillNo,Entrypoint,Remarks"
            STRING1 = STRING1 & " union all"

            STRING1 = STRING1 & " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,RecIssNo,RDate,Branch,'CREDIT' EntryPoint,Remarks,130 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode)"
            STRING1 = STRING1 & " StockGroupCode,BillNo BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='R' then Amount else 0 end) RTotal,sum(case when RecIss='I' then Amount else 0 end) ITotal,Null RateItems " & " from " & SQRYSTRARR(i1) & "Collection D where ISNULL(De,'')<>'Y' and isnull(flag,'') in('CR') and (isnull(BillNo,'') Like 'JO%' or isnull(BillNo,'') Like 'JR%') and isnull(EntryPoint,'') in('ORDER DELIVERY','REPAIR DELIVERY') "
            STRING1 = STRING1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            STRING1 = STRING1 & STRFILTER
            STRING1 = STRING1 & BRHCODE
            STRING1 = STRING1 & DEPLOYMENTPROJECT
            STRING1 = STRING1 & " group by D.UpStaff,RecIssNo,RDate,Branch,BillType,TCusCode,BillNo,Entrypoint,Remarks"
            STRING1 = STRING1 & " union all"


            ' Flag LS rows are labelled DISCOUNT.
            STRING1 = STRING1 & " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,RecIssNo,RDate,Branch,'DISCOUNT' EntryPoint,Remarks,130 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode)"
            STRING1 = STRING1 & " StockGroupCode,BillNo BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='R' then Amount else 0 end) RTotal,sum(case when RecIss='I' then Amount else 0 end) ITotal,Null RateItems " & " from " & SQRYSTRARR(i1) & "Collection D where ISNULL(De,'')<>'Y' and isnull(flag,'') in('LS') "
            STRING1 = STRING1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            STRING1 = STRING1 & STRFILTER
            STRING1 = STRING1 & BRHCODE
            STRING1 = STRING1 & DEPLOYMENTPROJECT
            STRING1 = STRING1 & " group by D.UpStaff,RecIssNo,RDate,Branch,BillType,TCusCode,BillNo,Entrypoint,Remarks"
            STRING1 = STRING1 & " union all"

            ' Round-off is netted per bill with no customer or bill number: receipts add and
            ' issues subtract. Example: R 0.40 and I 0.10 give RTotal 0.30.
            STRING1 = STRING1 & " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,RecIssNo,RDate,Branch,'ROUND OFF' EntryPoint,Null Remarks,130 Sno,Null"
            STRING1 = STRING1 & " StockGroupCode,Null BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='R' then Amount else -Amount end) RTotal,Null ITotal,Null RateItems " & " from " & SQRYSTRARR(i1) & "Collection D where ISNULL(De,'')<>'Y' and isnull(flag,'') in('RO') "
            STRING1 = STRING1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            STRING1 = STRING1 & STRFILTER
            STRING1 = STRING1 & BRHCODE
            STRING1 = STRING1 & DEPLOYMENTPROJECT
            STRING1 = STRING1 & " group by D.UpStaff,RecIssNo,RDate,Branch"
            STRING1 = STRING1 & " union all"

            ' Sno 110 rows take JOURNAL ENTRY lines from DPurchase, leaving out flag C, with the
            ' bill number in BillType. The CASE expressions have no ELSE, so a bill with only
            ' receipts gets a Null ITotal rather than 0.
            STRING1 = STRING1 & " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,RecIssNo,RDate,Branch,Null EntryPoint,Remarks,110 Sno,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode)"
            STRING1 = STRING1 & " StockGroupCode,cast(RecIssNo as varchar(100)) BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when Reciss='R' then Amount End) RTotal,sum(case when Reciss='I' then Amount End) ITotal,Null RateItems " & " from " & SQRYSTRARR(i1) & "DPurchase D where ISNULL(De,'')<>'Y'"
            STRING1 = STRING1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' AND ISNULL(D.EntryPoint,'')='JOURNAL ENTRY' and ISNULL(Flag,'')<>'C'"
            STRING1 = STRING1 & STRFILTER
            STRING1 = STRING1 & BRHCODE
            STRING1 = STRING1 & DEPLOYMENTPROJECT
            STRING1 = STRING1 & " group by D.UpStaff,RecIssNo,RDate,Branch,BillType,CusCode,RecIssNo,RDate,Remarks"
            STRING1 = STRING1 & " union all"

            ' These four Sno 120 SELECTs net Collection and DPurchase amounts per bill and flag as
            ' issues minus receipts, then route the result by sign. A positive net goes to RTotal,
            ' a negative one is negated into ITotal, and a zero net fails both HAVING tests.
            ' Example: I 500 and R 800 net to -300, which appears as ITotal 300. The flag's
            ' description from MAINDB.Flag fills the StockType column.
            STRING1 = STRING1 & " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,RecIssNo,RDate,Branch,Null EntryPoint,Null Remarks,120 Sno,(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=D.Flag)"
            STRING1 = STRING1 & " StockGroupCode,Flag BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='I' then Amount else -Amount end) RTotal,Null ITotal,Null RateItems "
            STRING1 = STRING1 & " from " & SQRYSTRARR(i1) & "Collection D where ISNULL(De,'')<>'Y'"
            STRING1 = STRING1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            STRING1 = STRING1 & DEPLOYMENTPROJECT
            STRING1 = STRING1 & BRHCODE
            STRING1 = STRING1 & " group by D.UpStaff,RecIssNo,RDate,Branch,Flag"
            STRING1 = STRING1 & " having isnull(sum(case when RecIss='I' then Amount else -Amount end),0)>0"
            STRING1 = STRING1 & " union all"

            STRING1 = STRING1 & " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,RecIssNo,RDate,Branch,Null EntryPoint,Null Remarks,120 Sno,(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=D.Flag)"
            STRING1 = STRING1 & " StockGroupCode,Flag BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='I' then Amount else -Amount end) RTotal,Null ITotal,Null RateItems "
            STRING1 = STRING1 & " from " & SQRYSTRARR(i1) & "DPurchase D where ISNULL(De,'')<>'Y' "
            STRING1 = STRING1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            STRING1 = STRING1 & DEPLOYMENTPROJECT
            STRING1 = STRING1 & BRHCODE
            STRING1 = STRING1 & " group by D.UpStaff,RecIssNo,RDate,Branch,Flag"
            STRING1 = STRING1 & " having isnull(sum(case when RecIss='I' then Amount else -Amount end),0)>0"
            STRING1 = STRING1 & " union all"

            STRING1 = STRING1 & " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,RecIssNo,RDate,Branch,Null EntryPoint,Null Remarks,120 Sno,(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=D.Flag)"
            STRING1 = STRING1 & " StockGroupCode,Flag BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,Null RTotal,isnull(sum(case when RecIss='I' then Amount else -Amount end),0)*-1 ITotal,Null RateItems "
            STRING1 = STRING1 & " from " & SQRYSTRARR(i1) & "Collection D where ISNULL(De,'')<>'Y'"
            STRING1 = STRING1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            STRING1 = STRING1 & DEPLOYMENTPROJECT
            STRING1 = STRING1 & BRHCODE
            STRING1 = STRING1 & " group by D.UpStaff,RecIssNo,RDate,Branch,Flag"
            STRING1 = STRING1 & " having isnull(sum(case when RecIss='I' then Amount else -Amount end),0)<0"
            STRING1 = STRING1 & " union all"


            STRING1 = STRING1 & " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,RecIssNo,RDate,Branch,Null EntryPoint,Null Remarks,120 Sno,(select top 1 FlagDetail from " & MAINDB & ".Dbo.Flag where Flag=D.Flag)"
            STRING1 = STRING1 & " StockGroupCode,Flag BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,Null RTotal,isnull(sum(case when RecIss='I' then Amount else -Amount end),0)*-1 ITotal,Null RateItems "
            STRING1 = STRING1 & " from " & SQRYSTRARR(i1) & "DPurchase D where ISNULL(De,'')<>'Y' "
            STRING1 = STRING1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            STRING1 = STRING1 & DEPLOYMENTPROJECT
            STRING1 = STRING1 & BRHCODE
            STRING1 = STRING1 & " group by D.UpStaff,RecIssNo,RDate,Branch,Flag"
            STRING1 = STRING1 & " having isnull(sum(case when RecIss='I' then Amount else -Amount end),0)<0"
            STRING1 = STRING1 & " union all"

            ' Sno 999 rows total flags C, R, Q, O and CH per bill, from DPurchase and then
            ' Collection, as issues minus receipts, under the label Collection Total. Unlike the
            ' netting SELECTs above, they have no HAVING, so zero and negative totals stay.
            STRING1 = STRING1 & " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,RecIssNo,RDate,Branch,Null EntryPoint,Null Remarks,999 Sno,'Collection Total'"
            STRING1 = STRING1 & " StockGroupCode,Null BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='I' then Amount else -Amount end) RTotal, Null ITotal,Null RateItems "
            STRING1 = STRING1 & " from " & SQRYSTRARR(i1) & "DPurchase D where ISNULL(De,'')<>'Y' and flag in('C','R','Q','O','CH')"
            STRING1 = STRING1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            STRING1 = STRING1 & STRFILTER
            STRING1 = STRING1 & DEPLOYMENTPROJECT
            STRING1 = STRING1 & BRHCODE
            STRING1 = STRING1 & " group by D.UpStaff,RecIssNo,RDate,Branch"
            STRING1 = STRING1 & " union all"

            STRING1 = STRING1 & " select (Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.UpStaff) StaffName,RecIssNo,RDate,Branch,Null EntryPoint,Null Remarks,999 Sno,'Collection Total'"
            STRING1 = STRING1 & " StockGroupCode,Null BillType,Null IGrsWt,Null INetWt,Null RGrsWt,Null RNetWt,sum(case when RecIss='I' then Amount else -Amount end) RTotal,Null ITotal,Null RateItems "
            STRING1 = STRING1 & " from " & SQRYSTRARR(i1) & "Collection D where ISNULL(De,'')<>'Y' and flag in('C','R','Q','O','CH')"
            STRING1 = STRING1 & " and RDate BetWeen '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            STRING1 = STRING1 & STRFILTER
            STRING1 = STRING1 & DEPLOYMENTPROJECT
            STRING1 = STRING1 & BRHCODE
            STRING1 = STRING1 & " group by D.UpStaff,RecIssNo,RDate,Branch"
        Next i1
        ' This ORDER BY applies to the whole union across both passes, and Sno and StockType are
        ' names taken from the first SELECT.
        STRING1 = STRING1 & " Order by Sno,StockType"
        ' The per-node table is cleared on the report connection before the statement runs on
        ' TranCon, since SELECT ... INTO creates its target and fails if a table of that name
        ' exists. If creation fails, a message is shown and the function exits still returning
        ' False.
        SKCLEAR("SKPayREPs" & Trim(Node_ID), RepTranCon)
        If SKCREATE(STRING1, TranCon) = False Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Prakash") : Exit Function
        NewView = True
    End Function

    ''' <summary>
    ''' Ctrl+P prints the grid through the grid's own print support; F4 saves it as an .xls file and
    ''' opens that file in Excel.
    ''' </summary>
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim pfont As System.Drawing.Font
            Dim hfont As System.Drawing.Font
            Dim i As Integer

            With MsfReport
                Dim doc As System.Drawing.Printing.PrintDocument
                Dim pgs As System.Drawing.Printing.PageSettings
                doc = .PrintParameters.PrintDocument
                pgs = doc.DefaultPageSettings

                '-- Landscape Setup
                pgs.Landscape = False

                '-- Page margins
                pgs.Margins.Left = 75
                ' Page margins are in hundredths of an inch, so 400 gives a four-inch top margin.
                ' Clearing pgs afterwards only drops the local reference; the values stay on the
                ' document's default page settings.
                pgs.Margins.Top = 400
                pgs.Margins.Bottom = 300
                pgs.Margins.Right = 100
                pgs = Nothing


                ' The header's branch line lists the names of the checked branches, meaning the
                ' text before the backtick, separated by commas. Every checked item other than ALL
                ' needs a backtick: otherwise InStr returns 0, Mid gets a length of -1 and throws.
                Dim TAmt As Double = 0
                Dim BILLNOs As String = ""
                Dim Branch As String = ""
                With CboBranch
                    For ii = 0 To .Items.Count - 1 Step 1
                        If .Items(ii).Checked = True Then
                            If Not Trim(BILLNOs) = "" Then BILLNOs = BILLNOs & ","
                            If Not Trim(Mid(Trim(.Items(ii).Text), 1, 10)) = "ALL" Then BILLNOs = BILLNOs & Trim(Mid(.Items(ii).Text, 1, InStr(Trim(.Items(ii).Text), "`") - 1))
                        End If
                    Next
                End With
                Dim Title As String = ""

                Title = "PAYMENT REPORT "
                Title = Title & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                Dim head As String = ""
                ' The header is a space and a tab followed by a letterhead. Fixed letterheads are
                ' chosen for particular compcode groups, and any other compcode uses the COM and
                ' city values. Every variant ends with the branch line and the title with its date
                ' range.
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                    head = " " & vbTab & "GOLDEN GEMS" & vbNewLine & "12, Market Road," & vbNewLine & "SALEM" & vbNewLine & "TAMIL NADU" & vbNewLine
                    head = head & "Branch : " & BILLNOs & vbNewLine
                    head = head & Title
                ElseIf UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Then
                    head = " " & vbTab & "GOLDEN GEMS" & vbNewLine & "45/67, Market Road," & vbNewLine & "SALEM" & vbNewLine & "TAMIL NADU" & vbNewLine
                    head = head & "Branch : " & BILLNOs & vbNewLine
                    head = head & Title
                ElseIf UCase(Trim(compcode)) = "SRRI0" Then
                    head = " " & vbTab & "GOLDEN GEMS" & vbNewLine & "8/120-1, Main Road, Bypass," & vbNewLine & "HARUR" & vbNewLine & "TAMIL NADU" & vbNewLine
                    head = head & "Branch : " & BILLNOs & vbNewLine
                    head = head & Title
                ElseIf UCase(Trim(compcode)) = "SRRC8" Then
                    head = " " & vbTab & "GOLDEN GEMS" & vbNewLine & "Near Bus Stand, Main Bypass," & vbNewLine & "DHARMAPURI" & vbNewLine & "TAMIL NADU" & vbNewLine
                    head = head & "Branch : " & BILLNOs & vbNewLine
                    head = head & Title
                Else
                    head = " " & vbTab & COM & vbNewLine & city & vbNewLine & "Branch : " & BILLNOs & vbNewLine
                    head = head & Title
                End If
                Dim foot As String = ""


                ' users is always empty here, so the footer holds only the page line, where
                ' PrintGrid replaces {0} and {1} with the page number and the page count.
                Dim users As String = ""
                If Not Trim(users) = "" Then users = users & ", "
                foot = " " & vbTab & users & vbNewLine & "  Page {0} of {1}"

                ' The footer prints at 8 points and the header at 10, in a family named Times New
                ' Roman (Western); if no installed font has that name, System.Drawing falls back
                ' to a default family.
                pfont = New System.Drawing.Font("Times New Roman (Western)", 8, FontStyle.Regular)
                .PrintParameters.FooterFont = pfont
                hfont = New System.Drawing.Font("Times New Roman (Western)", 10, FontStyle.Regular)
                .PrintParameters.HeaderFont = hfont
                ' FitToPageWidth scales the columns to one page width, and the flags request
                ' preview, page setup and print dialogs.
                .PrintGrid("PaymentReport", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog _
                    Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog, head, foot)
            End With
        ElseIf e.KeyCode = Keys.F4 Then
            ' The filter offers only .xls files. Cancelling the dialog leaves FNm empty, which is
            ' reported as an invalid file and ends the export before anything is written.
            Dim Fd As New SaveFileDialog
            Dim FNm As String = ""
            Fd.Filter = "(*.xls)|*.xls"
            If (Fd.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                FNm = Fd.FileName
                Fd.Dispose()
            End If
            If Trim(FNm) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If

            ' IncludeFixedCells writes the header row too, so the sheet keeps the column titles.
            ' The file is written before Excel is started, so it exists even when Excel cannot be
            ' opened.
            MsfReport.SaveExcel(FNm, "PaymentReport", FileFlags.IncludeFixedCells)

            Dim OExcel As Object
            ' StartExcel gives Nothing when Excel cannot be started; otherwise the saved workbook
            ' is opened in a visible Excel window through late binding.
            OExcel = StartExcel()

            If OExcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            OExcel.Workbooks.Open(FNm)
            OExcel.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The Enter and Leave handlers of Account, Remarks and Branch all call BackColorSk, painting
    ''' the focused control aqua and restoring white when focus leaves.
    ''' </summary>
    Private Sub CboAccount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAccount.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves on to Remarks. F1 reloads the list with the distinct StockType values of
    ''' PAYMENTS rows from the per-node table. The list is therefore filled only after View has
    ''' built that table, and it reflects the last build, not the dates now shown.
    ''' </summary>
    Private Sub CboAccount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboAccount.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboRemarks.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim str As String = ""
            str = "select distinct StockType Name from SKPayREPs" & Trim(Node_ID) & " D where isnull(EntryPoint,'') in('PAYMENTS') Order by Name"
            CboAccount = FillComboBoxNormal(CboAccount, str, RepTranCon, "")
        End If
    End Sub

    Private Sub CboAccount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAccount.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboAccount_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboAccount.SelectedIndexChanged

    End Sub

    Private Sub CboRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboRemarks.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' F1 loads the distinct remarks of PAYMENTS rows, narrowed to the chosen account when one is
    ''' entered. Single quotes in the account are doubled so the text stays a valid SQL literal.
    ''' Enter moves on to Filter.
    ''' </summary>
    Private Sub CboRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdFilter.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim str As String = ""
            str = "select distinct Remarks Name from SKPayREPs" & Trim(Node_ID) & " D where isnull(EntryPoint,'') in('PAYMENTS') "
            If Not Trim(CboAccount.Text) = "" Then str = str & " and isnull(StockType,'')='" & Replace(Trim(CboAccount.Text), "'", "''") & "' "
            str = str & " Order by Name"
            CboRemarks = FillComboBoxNormal(CboRemarks, str, RepTranCon, "")
        End If
    End Sub

    Private Sub CboRemarks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboRemarks.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Before the first successful build, Filter acts like View and builds the table. After that it
    ''' only reruns FillView: changed Account or Remarks values apply at once, but changed dates or
    ''' branches need View to take effect.
    ''' </summary>
    Private Sub CmdFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFilter.Click
        If Generate = False Then

            CmdView_Click(CmdView, SKClick)

        Else
            Call FillView()
        End If
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to the from date; F1 reloads the branch list with the same query the form uses
    ''' on load.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboBranch = FillListView(CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
