Imports System.Data.SqlClient
Public Class FrmCustomerSummary
    Dim r As Integer = 0
    Dim RowSet As Integer
    Dim DataFind, StrPass As Boolean
    Dim b As String
    Dim EntMode As Integer
    Dim SkCon As String
    Dim StrColumn, StrInsert As String
    Dim BooBranch, BooPCounter, BooProName, BooSubProName, BooTagtype As Boolean
    Private Sub FrmCustomerSummary_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    Private Sub VisibleSep()
        Dim frm As Form
        For Each frm In Application.OpenForms
            If Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next frm
    End Sub
    Public Sub New()
        MyBase.New()
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub FrmCustomerSummary_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub FrmCustomerSummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        CboBranch = FillListView(CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
    End Sub
    ''' <summary>
    ''' Builds the whole report on each click. The grid is rebuilt from scratch, and the rows come
    ''' from a work table that is recreated on every run. CnTran is opened and closed here; the
    ''' queries below go through TranCon and RepTranCon.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim DateCondStr, DbM, DbMC, StrTran As String
        Dim EsyDb As String = ""
        Dim CnTran As SqlConnection = New SqlConnection
        Dim StrTranDetail As String : StrTranDetail = ""
        ' CnTran is opened and closed at once, so a bad TranStr throws here before the grid is
        ' cleared or the work table is touched; the queries below do not use CnTran.
        CnTran.ConnectionString = TranStr
        CnTran.Open()
        CnTran.Close()

        ' Builds the grid in three passes: three fixed header rows, then one row per record of the
        ' SKCusSum work table, then a TOTAL row and, when the closing sides differ, a BALANCE row.
        With Msf
            ' Each run adds these styles to Msf.Styles under fixed names. The fonts for the title
            ' and detail styles are taken from Label29, Label4 and Label1, so the grid matches the
            ' form's own labels.
            Dim CsTitle1, CsHead1, CsLeft, CsRight, CsCenter, CsLeftBold, CsRightBold, CsFont2, CSfont3, SmallFont As C1.Win.C1FlexGrid.CellStyle
            Dim CsYellow, CsCyan, CsWhite, CsBlue, CsOrange, CsGreen, CsRose, CsGray As C1.Win.C1FlexGrid.CellStyle
            Dim Fonttitle1, Fonttitle2, FontHead1 As Font

            Fonttitle1 = New Font("Times New Roman", 12, FontStyle.Regular)
            FontHead1 = New Font("Times New Roman", 12, FontStyle.Bold)
            Fonttitle2 = New Font("Times New Roman", 14, FontStyle.Bold)
            CsHead1 = Nothing : CsHead1 = .Styles.Add("Font1")
            CsHead1.Font = FontHead1
            CsHead1.ForeColor = Color.Black

            CsRightBold = Nothing
            CsRightBold = .Styles.Add("CRight1")
            CsRightBold.Font = FontHead1
            CsRightBold.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

            CsLeftBold = Nothing
            CsLeftBold = .Styles.Add("CLeft1")
            CsLeftBold.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            CsLeftBold.Font = FontHead1


            CsHead1.ForeColor = Color.Black

            CsFont2 = Nothing
            CsFont2 = .Styles.Add("Font2")
            CsFont2.Font = FontHead1
            CsFont2.ForeColor = Label4.ForeColor

            CSfont3 = Nothing
            CSfont3 = .Styles.Add("Font3")
            CSfont3.Font = Fonttitle2
            CSfont3.ForeColor = Label4.ForeColor

            SmallFont = Nothing
            SmallFont = .Styles.Add("SmallFont")
            SmallFont.Font = Label4.Font
            SmallFont.ForeColor = Label4.ForeColor

            CsTitle1 = Nothing
            CsTitle1 = .Styles.Add("bigFont")
            CsTitle1.Font = Label29.Font
            CsTitle1.ForeColor = Label1.ForeColor


            CsLeft = Nothing
            CsLeft = .Styles.Add("CLeft")
            CsLeft.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

            CsCenter = Nothing
            CsCenter = .Styles.Add("CCenter")
            CsCenter.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

            CsRight = Nothing
            CsRight = .Styles.Add("CRight")
            CsRight.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter


            'Colors
            CsYellow = Nothing
            CsYellow = .Styles.Add("Yellow")
            CsYellow.BackColor = Color.Yellow

            CsCyan = Nothing
            CsCyan = .Styles.Add("Cyan")
            CsCyan.BackColor = Color.Cyan

            CsWhite = Nothing
            CsWhite = .Styles.Add("White")
            CsWhite.BackColor = Color.White

            CsBlue = Nothing
            CsBlue = .Styles.Add("Blue")
            CsBlue.BackColor = Color.MediumPurple

            CsGreen = Nothing
            CsGreen = .Styles.Add("Green")
            CsGreen.BackColor = Color.LimeGreen

            CsRose = Nothing
            CsRose = .Styles.Add("Rose")
            CsRose.BackColor = Color.LightPink

            CsGray = Nothing
            CsGray = .Styles.Add("Gray")
            CsGray.BackColor = Color.LightGray

            CsOrange = Nothing
            CsOrange = .Styles.Add("Orange")
            CsOrange.BackColor = Color.Red

            'Header Part
            .Clear()
            ' Row 0 is the title. The same text is written into all 16 cells and merging is set to
            ' Free, so the grid shows one merged caption across the full width.
            .Rows.Count = 1
            .Cols.Count = 16
            .Row = .Rows.Count - 1

            For Col As Integer = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, Col, CsTitle1)
                .Item(.Row, Col) = "Customer Summary From " + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " To " + Format(DtpToDate.Value, "dd/MMM/yyyy")
            Next

            Msf.Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            Msf.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            Msf.Rows(.Row).AllowMerging = True
            Msf.Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            Msf.Rows(.Row).HeightDisplay = 30
            ' Row 1 holds the column captions. Opening, Transaction and Closing each appear in two
            ' adjacent cells, so free merging joins each pair over the Debit/Credit row added
            ' below.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1

            .Item(.Row, 0) = "ID"
            ' For these company codes the ID column is hidden. It still gets each row's CustID,
            ' because Enter and double-click read column 0 to open the detail form.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                Msf.Cols(0).Visible = False
            Else
                Msf.Cols(0).Width = 80
            End If
            .Item(.Row, 1) = "Customer Name" : .Cols(1).Width = 250
            .Item(.Row, 2) = "Cell" : .Cols(2).Width = 100
            .Item(.Row, 3) = "BillDate" : .Cols(3).Width = 80
            .Item(.Row, 4) = "BillNo" : .Cols(4).Width = 90
            ' In summary mode the query groups only by customer and returns null for RecIssNos,
            ' which feeds column 4, so that column is hidden.
            If ChkSummary.Checked = True Then .Cols(4).Visible = False
            .Item(.Row, 5) = "DueDate" : .Cols(5).Width = 80
            .Item(.Row, 6) = "Opening" : .Cols(6).Width = 100
            .Item(.Row, 7) = "Opening" : .Cols(7).Width = 100
            .Item(.Row, 8) = "Transaction" : .Cols(8).Width = 100
            .Item(.Row, 9) = "Transaction" : .Cols(9).Width = 100
            .Item(.Row, 10) = "Closing" : .Cols(10).Width = 100
            .Item(.Row, 11) = "Closing" : .Cols(11).Width = 100
            ' Columns 12 and 13 are hidden. They keep the raw BillNo and CusCode for each row,
            ' while column 4 shows the receipt/issue number instead.
            .Item(.Row, 12) = "BillNo" : .Cols(12).Visible = False
            .Item(.Row, 13) = "CusCode" : .Cols(13).Visible = False
            .Item(.Row, 13) = "CusCode" : .Cols(13).Visible = False
            .Item(.Row, 14) = "Reference"
            .Item(.Row, 15) = "Remarks"
            If ChkSummary.Checked = True Then .Cols(15).Visible = False
            Msf.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            Msf.Rows(.Row).AllowMerging = True
            Msf.Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = ""
            .Item(.Row, 1) = ""
            .Item(.Row, 2) = ""
            .Item(.Row, 3) = ""
            .Item(.Row, 4) = ""

            .Item(.Row, 6) = "Debit"
            .Item(.Row, 7) = "Credit"
            .Item(.Row, 8) = "Debit"
            .Item(.Row, 9) = "Credit"
            .Item(.Row, 10) = "Debit"
            .Item(.Row, 11) = "Credit"
            .Item(.Row, 12) = ""
            .Item(.Row, 13) = ""
            ' ChkClosing leaves only the Closing pair visible by hiding the Opening and
            ' Transaction columns. The amounts are still filled and totalled.
            If ChkClosing.Checked = True Then
                .Cols(6).Visible = False
                .Cols(7).Visible = False
                .Cols(8).Visible = False
                .Cols(9).Visible = False
            End If
            Msf.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            Msf.Rows(.Row).AllowMerging = True
            Msf.Rows(.Row).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            ' Fixing the three header rows keeps them in view while scrolling. F4 export includes
            ' them through IncludeFixedCells.
            .Rows.Fixed = 3

            ' CsRight ends up as style "b", a thin horizontal black border. It is the row style
            ' later given to the TOTAL and BALANCE rows.
            CsRight = Msf.Styles.Add("test")
            CsRight = Msf.Styles.Add("b")
            CsRight.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
            CsRight.Border.Color = Color.Black
            CsRight.Border.Width = 1
            CsRight.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Fillet

            CsYellow = Nothing
            CsYellow = .Styles.Add("Yellow")
            CsYellow.BackColor = Color.Yellow

            CsGreen = Nothing
            CsGreen = .Styles.Add("Green")
            CsGreen.BackColor = Color.LightGreen

            CsCyan = Nothing
            CsCyan = .Styles.Add("cyan")
            CsCyan.BackColor = Color.Cyan


            CsRose = Nothing
            CsRose = .Styles.Add("pink")
            CsRose.BackColor = Color.Pink

            DbM = "XXXXXX" : StrTran = "XXXXXX" : DbMC = "XXXXXX" : DateCondStr = "..xxxx..df"
            Dim G2TranOpenAmt, G2TranRecAmt, G2TranCloAmt, TranOpenAmt, TranIssAmt, TranCloAmt As Double

            ' EsyDb becomes a database prefix only when both the estimate server and the estimate
            ' code are set. For example, server SRV, code EST and TRANDB "TRN0102" give
            ' "[SRV].EST0102.Dbo.", because the last four characters of TRANDB are appended.
            EsyDb = ""
            If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
                EsyDb = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
                If Trim(EsyDb) <> "" Then
                    ' For this company code the estimate code from the parameter table is replaced
                    ' by a fixed one before the prefix is built.
                    If UCase(Trim(compcode)) = "SRRE0" Then EsyDb = "SRRB4"
                    EsyDb = "[" + SKPARAMCONTROL("ESTIMATESERVER", "ParamText") + "]." + EsyDb
                    EsyDb = EsyDb + Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) + ".Dbo."
                End If
            End If


            ' Checked branch items are read as "Name`Code". The text after the first backtick goes
            ' through Val, and any item whose first ten characters trim to ALL is skipped.
            ' Checking "Main`3" and "City`5" gives "3,5,".
            Dim BranchStr1, BranchStr2, BranchStr3 As String : BranchStr1 = "" : BranchStr2 = "" : BranchStr3 = ""
            With CboBranch
                For i As Integer = 0 To CboBranch.Items.Count - 1
                    If .Items(i).Checked = True Then
                        If Trim(Mid(Trim(CboBranch.Items(i).Text), 1, 10)) <> "ALL" Then
                            BranchStr2 = BranchStr2 & Val(Trim(Mid(CboBranch.Items(i).Text, InStr(Trim(CboBranch.Items(i).Text), "`") + 1))) & ","
                        End If
                    End If
                Next i
            End With
            ' An empty list or a bare "0" adds no branch filter, so every branch is included. Only
            ' a list ending in a comma is trimmed and turned into the IN clauses.
            If Trim(BranchStr2) = "" Then
            ElseIf Trim(BranchStr2) = "0" Then
            ElseIf Mid(Trim(BranchStr2), Len(Trim(BranchStr2)), 1) = "," Then
                BranchStr2 = Mid(RTrim(BranchStr2), 1, Len(RTrim(BranchStr2)) - 1)
                BranchStr1 = " and isnull(branch,0) in(" & BranchStr2 & ") "
                BranchStr3 = " and isnull(T.branch,0) in(" & BranchStr2 & ") "
                ' After this line BranchStr2 holds the finished " and isnull(D.branch,0) in(...)"
                ' clause rather than the code list. That clause is appended to the outer query.
                BranchStr2 = " and isnull(D.branch,0) in(" & BranchStr2 & ") "
            Else
            End If
            Dim DbM1(100) As String
            Dim DbR As Integer = 0
            ' DbR is 0 or 1, so the loop builds one SELECT from the local Outstanding table, plus
            ' a second SELECT from the estimate database when EsyDb is set. The two are joined
            ' with UNION ALL.
            If Trim(EsyDb) <> "" Then DbR = 1
            ' SKCLEAR runs on RepTranCon before SKCREATE. The table name carries Node_ID, so runs
            ' from different Node_ID values use different tables.
            SKCLEAR("SKCusSum" & Trim(Node_ID), RepTranCon)
            StrTranDetail = ""
            Dim J As Integer
            ' On pass 0 the DbM1 prefix is empty, so "Outstanding" resolves in the database of the
            ' connection that runs the query. On pass 1 every Outstanding reference in that SELECT
            ' is qualified with the estimate prefix.
            For J = 0 To DbR
                DbM1(J) = ""
                If J = 1 Then DbM1(J) = EsyDb
                If Trim(StrTranDetail) <> "" Then StrTranDetail = StrTranDetail & " union all "
                ' CusID is the customer's Oper_ShName floored as a decimal when it is numeric, and
                ' 9999999999 otherwise. Numeric IDs therefore sort in number order and the rest
                ' sort after them. CustID keeps the raw text for display.
                StrTranDetail = StrTranDetail & " select (select top 1 (case when ISNUMERIC(Oper_ShName) = 1 then cast(floor(oper_shname) as decimal(20,5)) else 9999999999 end) from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusID,(select top 1 Oper_ShName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CustID,"
                StrTranDetail = StrTranDetail & "(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusName,"
                StrTranDetail = StrTranDetail & "(select top 1 Cell from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Cell,"
                StrTranDetail = StrTranDetail & "min(RDate) BillDate,"
                ' Summary mode returns nulls for the bill-level columns, so the column list stays
                ' the same for either grouping and for both union parts.
                If ChkSummary.Checked = True Then
                    StrTranDetail = StrTranDetail & "Null BillNo,Null Remarks,"
                Else
                    StrTranDetail = StrTranDetail & "BillNo,"
                    StrTranDetail = StrTranDetail & "(select top 1 Remarks from " & DbM1(J) & "Outstanding where CusCode=D.CusCode and BillNo=D.BillNo and isnull(de,'')<>'Y' Order by RDate,RefNo) Remarks,"
                End If
                StrTranDetail = StrTranDetail & "max(DueDate) DueDate,CusCode,"
                StrTranDetail = StrTranDetail & "SUM(case when RDate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (Case when RecIss='I' then Amount else -Amount end) else 0 end) OpeAmt,"
                ' Rec and Iss take only the entries dated within the range, each as a positive
                ' total. If 400 of the bill above is received inside the range, Rec is 400 and Iss
                ' is 0.
                StrTranDetail = StrTranDetail & "SUM(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Amount else 0 end) Rec,"
                StrTranDetail = StrTranDetail & "SUM(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Amount else 0 end) Iss,"
                ' CloAmt has no date condition of its own. The WHERE clause already caps RDate at
                ' the to-date, so it is the net balance as of that date; for the bill above, 1000
                ' - 400 = 600.
                StrTranDetail = StrTranDetail & "SUM(Case when RecIss='I' then Amount else -Amount end) CloAmt,"
                If ChkSummary.Checked = True Then
                    StrTranDetail = StrTranDetail & "Null RecIssNos,"
                    StrTranDetail = StrTranDetail & "Null RefSalesManName "
                Else
                    StrTranDetail = StrTranDetail & "(select top 1 RecIssNo from " & DbM1(J) & "Outstanding where isnull(de,'')<>'Y' and BillNo=D.BillNo and isnull(RecIssNo,0)<>0 order by Rdate,RefNo) RecIssNos, "
                    StrTranDetail = StrTranDetail & "(Select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=(select top 1 RefSalesMan from " & DbM1(J) & "Outstanding where isnull(de,'')<>'Y' and BillNo=D.BillNo and isnull(RefSalesMan,0)<>0)) RefSalesManName "
                End If
                ' INTO appears only in the first SELECT of the union. SQL Server then creates the
                ' RepTranDB work table from the combined result of both parts.
                If J = 0 Then StrTranDetail = StrTranDetail & " into " & RepTranDB & ".dbo.SKCusSum" & Trim(Node_ID)
                StrTranDetail = StrTranDetail & " from " & DbM1(J) & "Outstanding D "
                ' Only entries whose CusCode belongs to a customer of category CUSTOMER are
                ' included, and deleted entries (de='Y') are skipped.
                StrTranDetail = StrTranDetail & " where isnull(de,'')<>'Y'  and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode in(select cuscode from " & MAINDB & ".Dbo.customer where category='CUSTOMER')"
                ' Advance keeps only entries flagged AD, CreditBal drops them, and any other
                ' choice adds no flag filter.
                If RadioAdvance.Checked = True Then
                    StrTranDetail = StrTranDetail & " and isnull(D.Flag,'') in('AD')"
                ElseIf RadioCreditBal.Checked = True Then
                    StrTranDetail = StrTranDetail & " and isnull(D.Flag,'') not in('AD')"
                End If
                StrTranDetail = StrTranDetail & BranchStr2

                ' The salesman code is the text after the backtick. With no backtick, InStr
                ' returns 0 and Mid takes the whole text, so "ALL" gives Val 0 and no salesman
                ' filter is added. A positive code keeps only bills that have an entry for that
                ' salesman.
                If Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) > 0 Then
                    StrTranDetail = StrTranDetail & " and BillNo in(select BillNo from " & DbM1(J) & "Outstanding where ISNULL(de,'')<>'Y' and RDate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and SalesMan =" & Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) & ")"
                End If
                ' With chkOrder unchecked, bill numbers starting with JO or JR are left out.
                If chkOrder.Checked = False Then
                    StrTranDetail = StrTranDetail & " and isnull(BillNo,'') not like 'JO%' and isnull(BillNo,'') not like 'JR%'"
                End If

                ' With ChkOpening unchecked, rows are limited to bills whose net balance up to the
                ' to-date is nonzero. The subquery repeats the salesman, flag and order filters
                ' before its own GROUP BY CusCode, BillNo with HAVING net <> 0.
                If ChkOpening.Checked = False Then
                    StrTranDetail = StrTranDetail & " and BillNo in(select BillNo from " & DbM1(J) & "Outstanding where ISNULL(de,'')<>'Y' and RDate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                    If Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) > 0 Then
                        StrTranDetail = StrTranDetail & " and BillNo in(select BillNo from " & DbM1(J) & "Outstanding where ISNULL(de,'')<>'Y' and RDate <='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and SalesMan =" & Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) & ")"
                    End If
                    If RadioAdvance.Checked = True Then
                        StrTranDetail = StrTranDetail & " and isnull(D.Flag,'') in('AD')"
                    ElseIf RadioCreditBal.Checked = True Then
                        StrTranDetail = StrTranDetail & " and isnull(D.Flag,'') not in('AD')"
                    End If
                    If chkOrder.Checked = False Then
                        StrTranDetail = StrTranDetail & " and isnull(BillNo,'') not like 'JO%' and isnull(BillNo,'') not like 'JR%'"
                    End If
                    StrTranDetail = StrTranDetail & " group by CusCode,BillNo "
                    StrTranDetail = StrTranDetail & " having isnull(SUM(Case when RecIss='I' then Amount else -Amount end),0)<>0 "
                    StrTranDetail = StrTranDetail & ")"

                End If
                ' Summary mode makes one row per customer. Otherwise there is one row per customer
                ' and bill, and min(RDate) and max(DueDate) are taken within that group.
                If ChkSummary.Checked = True Then
                    StrTranDetail = StrTranDetail & " group by CusCode "
                Else
                    StrTranDetail = StrTranDetail & " group by CusCode,BillNo "
                End If
                ' Credit keeps groups with a negative net balance and Debit keeps those with a
                ' positive one. Any other choice keeps a group if any one of opening, receipts,
                ' issues or closing is nonzero.
                If RadioCredit.Checked = True Then
                    StrTranDetail = StrTranDetail & " having isnull(SUM(Case when RecIss='I' then Amount else -Amount end),0)<0 "
                ElseIf RadioDebit.Checked = True Then
                    StrTranDetail = StrTranDetail & " having isnull(SUM(Case when RecIss='I' then Amount else -Amount end),0)>0 "
                Else
                    StrTranDetail = StrTranDetail & " having "
                    StrTranDetail = StrTranDetail & " (isnull(SUM(case when RDate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (Case when RecIss='I' then Amount else -Amount end) else 0 end),0)<>0 or"
                    StrTranDetail = StrTranDetail & " isnull(SUM(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Amount else 0 end),0)<>0 or"
                    StrTranDetail = StrTranDetail & " isnull(SUM(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Amount else 0 end),0)<>0 or"
                    StrTranDetail = StrTranDetail & " isnull(SUM(Case when RecIss='I' then Amount else -Amount end),0)<>0)"
                End If

            Next
            ' This ORDER BY is added after the loop, so it sorts the whole union. The read-back
            ' query below sorts again because the table itself does not keep an order.
            StrTranDetail = StrTranDetail & " Order by BillDate,BillNo,CusID,CustId"
            ' SKCREATE runs the SELECT INTO on TranCon. When it returns False, the user is told
            ' and the handler exits, leaving only the three header rows in the grid.
            If SKCREATE(StrTranDetail, TranCon) = False Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand") : Exit Sub
            StrTranDetail = "Select * from SKCusSum" & Trim(Node_ID) & " "
            StrTranDetail = StrTranDetail & " Order by BillDate,BillNo,CusID,CustId"
            ' The work table is read through RepTranCon with no database prefix, so RepTranCon
            ' must point at RepTranDB, where the table was created.
            Dim Rs As SqlDataReader : Rs = SKDATA(StrTranDetail, RepTranCon)
            Do While Rs.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim(Rs("CustID") & "")
                .Item(.Row, 1) = Trim(Rs("CusName") & "")
                .Item(.Row, 2) = Trim(Rs("Cell") & "")
                .Item(.Row, 3) = Format(Rs("BillDate"), "dd/MMM/yyyy")
                ' Column 4 is captioned BillNo but shows the first nonzero RecIssNo of the bill.
                ' The actual BillNo goes to hidden column 12.
                .Item(.Row, 4) = Trim(Rs("RecIssNos") & "")
                ' Column 5 shows the age in days from BillDate to today, then the due date, or the
                ' bill date again when DueDate is null. A bill dated ten days ago with no due date
                ' shows "10 / " followed by its bill date.
                If Trim(Rs("DueDate") & "") <> "" Then
                    .Item(.Row, 5) = DateDiff(DateInterval.Day, Rs("BillDate"), Date.Today) & " / " & Format(Rs("DueDate"), "dd/MMM/yyyy")
                Else
                    .Item(.Row, 5) = DateDiff(DateInterval.Day, Rs("BillDate"), Date.Today) & " / " & Format(Rs("BillDate"), "dd/MMM/yyyy")
                End If

                ' A positive opening goes to Debit (column 6) and a negative one to Credit (column
                ' 7) as a positive figure. A zero opening leaves both cells blank. The totals add
                ' the cell text already rounded to two decimals, so they match what is shown.
                If Val(Rs("OpeAmt") & "") > 0 Then
                    .Item(.Row, 6) = Format(Val(Rs("OpeAmt") & ""), "0.00")
                    TranOpenAmt = TranOpenAmt + Val(.Item(.Row, 6) & "")
                ElseIf Val(Rs("OpeAmt") & "") < 0 Then
                    .Item(.Row, 7) = Format(Val(Rs("OpeAmt") & "") * -1, "0.00")
                    G2TranOpenAmt = G2TranOpenAmt + Val(.Item(.Row, 7) & "")
                End If
                ' A zero issue or receipt leaves the cell empty. Val of the empty string is 0, so
                ' the running totals are not changed.
                .Item(.Row, 8) = IIf(Val(Rs("Iss") & "") <> 0, Format(Val(Rs("Iss") & ""), "0.00"), "")
                TranIssAmt = TranIssAmt + Val(.Item(.Row, 8) & "")
                .Item(.Row, 9) = IIf(Val(Rs("Rec") & "") <> 0, Format(Val(Rs("Rec") & ""), "0.00"), "")
                G2TranRecAmt = G2TranRecAmt + Val(.Item(.Row, 9) & "")

                ' Closing is split the same way as opening. TranCloAmt collects debit balances and
                ' G2TranCloAmt collects credit balances.
                If Val(Rs("CloAmt") & "") > 0 Then
                    .Item(.Row, 10) = Format(Val(Rs("CloAmt") & ""), "0.00")
                    TranCloAmt = TranCloAmt + Val(.Item(.Row, 10) & "")
                ElseIf Val(Rs("CloAmt") & "") < 0 Then
                    .Item(.Row, 11) = Format(Val(Rs("CloAmt") & "") * -1, "0.00")
                    G2TranCloAmt = G2TranCloAmt + Val(.Item(.Row, 11) & "")
                End If
                .Item(.Row, 12) = Trim(Rs("BillNo") & "")
                .Item(.Row, 13) = Trim(Rs("CusCode") & "")
                .Item(.Row, 14) = Trim(Rs("RefSalesManName") & "")
                .Item(.Row, 15) = Trim(Rs("Remarks") & "")
            Loop

            ' The TOTAL row gets the six column sums, each left blank when it is zero. It uses the
            ' bold header style and the bordered style "b".
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 1) = "TOTAL"
            .Item(.Row, 6) = IIf(Val(TranOpenAmt) <> 0, Format(Val(TranOpenAmt), "0.00"), "")
            .Item(.Row, 7) = IIf(Val(G2TranOpenAmt) <> 0, Format(Val(G2TranOpenAmt), "0.00"), "")
            .Item(.Row, 8) = IIf(Val(TranIssAmt) <> 0, Format(Val(TranIssAmt), "0.00"), "")
            .Item(.Row, 9) = IIf(Val(G2TranRecAmt) <> 0, Format(Val(G2TranRecAmt), "0.00"), "")
            .Item(.Row, 10) = IIf(Val(TranCloAmt) <> 0, Format(Val(TranCloAmt), "0.00"), "")
            .Item(.Row, 11) = IIf(Val(G2TranCloAmt) <> 0, Format(Val(G2TranCloAmt), "0.00"), "")

            For Col As Integer = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, Col, CsHead1)
            Next
            Msf.Rows(.Row).Style = CsRight
            Msf.Rows(.Row).HeightDisplay = 30
            ' BALANCE shows the net of the two closing totals on the larger side. With 5000 debit
            ' and 1200 credit it shows 3800 under Debit. When the two are equal, no BALANCE row is
            ' added.
            If Val(TranCloAmt) - Val(G2TranCloAmt) <> 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "BALANCE"
                .Item(.Row, 10) = IIf(Val(TranCloAmt) - Val(G2TranCloAmt) > 0, Format(Val(TranCloAmt) - Val(G2TranCloAmt), "0.00"), "")
                .Item(.Row, 11) = IIf(Val(G2TranCloAmt) - Val(TranCloAmt) > 0, Format(Val(G2TranCloAmt) - Val(TranCloAmt), "0.00"), "")
                For Col As Integer = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, Col, CsHead1)
                Next
                Msf.Rows(.Row).Style = CsRight
                Msf.Rows(.Row).HeightDisplay = 30
            End If
            .AutoSizeCols()
            .Refresh()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Ctrl+P prints the grid, F4 exports it to Excel, and Enter opens the customer detail for the
    ''' current row.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim pd As System.Drawing.Printing.PrintDocument
            Dim AheadStr1 As String = ""
            Dim WorkingAdd As String = "" : Dim WorkStr As String = ""
            ' The print heading lists the names of the checked branches, taking the text before
            ' each backtick. If no names were collected, the heading reads "All Branch".
            With CboBranch
                For i As Integer = 0 To .Items.Count - 1
                    If .Items(i).Checked = True Then
                        If Trim(WorkStr) <> "" Then WorkStr = WorkStr & ","
                        If Trim(Mid(Trim(.Items(i).Text), 1, 10)) <> "ALL" Then
                            WorkStr = WorkStr & Trim(Mid(.Items(i).Text, 1, InStr(Trim(.Items(i).Text), "`") - 1))
                        End If
                    End If
                Next
            End With
            If Trim(WorkStr) = "" Then WorkStr = "All Branch"
            WorkingAdd = Trim(WorkStr)
            AheadStr1 = "CUSTOMERSUMMARY [" + WorkingAdd + "]  As On " + Format(DtpToDate.Value, "dd/MMM/yyyy")
            Dim AheadStr As String = ""
            pd = Msf.PrintParameters.PrintDocument
            With pd.DefaultPageSettings
                ' For these company codes the page is printed in landscape with a larger bottom
                ' margin. AheadStr then holds a signature line that is printed as the footer
                ' before the page counter.
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                    .Landscape = True
                    AheadStr = "       Prepared                                       Checked                                  Recommand                                 Authorised"
                    .Margins.Left = 100
                    .Margins.Top = 100
                    .Margins.Bottom = 300
                    .Margins.Right = 100
                Else
                    .Margins.Left = 100
                    .Margins.Top = 100
                    .Margins.Bottom = 100
                    .Margins.Right = 100
                End If
            End With
            ' PrintGrid fills the "Page {0} of {1}" placeholders. The flags show the page setup,
            ' preview and print dialogs in turn and fit the grid to the page width.
            Msf.PrintGrid("CUSTOMERSUMMARY", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, AheadStr1, AheadStr + "" + vbTab + vbTab + "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim SFD As New SaveFileDialog
            Dim BrowsedPath As String = ""
            SFD.Filter = "(*.xls)|*.xls"
            ' Cancelling the save dialog leaves BrowsedPath empty. The empty path is reported as
            ' an invalid file and nothing is saved.
            If SFD.ShowDialog() = DialogResult.OK Then
                BrowsedPath = SFD.FileName
            End If
            SFD.Dispose()
            If Trim(BrowsedPath) = "" Then MsgBox("InValid File") : Exit Sub

            ' The file is saved first, with the fixed header rows included. StartExcel is then
            ' used late-bound only to open and show that saved file, so the export exists even
            ' when Excel cannot be started.
            Msf.SaveExcel(BrowsedPath, "CUSTOMERSUMMARY", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim excel As Object
            excel = StartExcel()
            If excel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Return
            End If

            excel.Workbooks.Open(BrowsedPath)
            excel.Visible = True
        ElseIf e.KeyCode = Keys.Enter Then
            ' Marking the key handled stops the grid's own Enter handling, such as moving to the
            ' next row, before the detail form is opened.
            e.Handled = True
            With Msf
                ' Rows with an empty column 0 are skipped. These are the header, TOTAL and BALANCE
                ' rows, and any row whose customer has no CustID.
                If Trim(.Item(.Row, 0) & "") <> "" Then
                    ReturnSet4 = "CUSTOMER SUMMARY"
                    ' ReturnSet4 is set before the menu click. The detail form then gets this
                    ' report's dates and the row's customer ID, and its TxtCusID_KeyDown handler
                    ' is called directly so the lookup runs without a real key press.
                    MainForm.MnuCustomerDetail.PerformClick()
                    FrmCustomerDetail.DtpFrDate.Value = Format(DtpFrDate.Value, "dd/MMM/yyyy")
                    FrmCustomerDetail.DtpToDate.Value = Format(DtpToDate.Value, "dd/MMM/yyyy")
                    FrmCustomerDetail.TxtCusID.Text = Trim(.Item(.Row, 0) & "")
                    FrmCustomerDetail.TxtCusID_KeyDown(FrmCustomerDetail.TxtCusID, E1)
                End If
            End With

        End If
    End Sub
    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        ' KeyDown marks Enter as handled, but the matching KeyPress still arrives, so the
        ' carriage-return character is suppressed here as well.
        If e.KeyChar = ChrW(13) Then e.Handled = True
    End Sub

    ''' <summary>
    ''' A double-click does the same as Enter in Msf_KeyDown for the current row, including the skip
    ''' for rows with an empty column 0.
    ''' </summary>
    Private Sub Msf_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Msf.MouseDoubleClick
        With Msf
            If Trim(.Item(.Row, 0) & "") <> "" Then
                ReturnSet4 = "CUSTOMER SUMMARY"
                MainForm.MnuCustomerDetail.PerformClick()
                FrmCustomerDetail.DtpFrDate.Value = Format(DtpFrDate.Value, "dd/MMM/yyyy")
                FrmCustomerDetail.DtpToDate.Value = Format(DtpToDate.Value, "dd/MMM/yyyy")
                FrmCustomerDetail.TxtCusID.Text = Trim(.Item(.Row, 0) & "")
                FrmCustomerDetail.TxtCusID_KeyDown(FrmCustomerDetail.TxtCusID, E1)
            End If
        End With

    End Sub

    Private Sub CboSalesMan_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSalesMan.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSalesMan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSalesMan.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 refills the salesman list with an ALL entry. Choosing ALL gives code 0 in
            ' CmdView_Click and so no salesman filter.
            CboSalesMan = FillComboBox1(CboSalesMan, "Select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' Order by Name", MainCon, "ALL", 1)
        End If
    End Sub

    Private Sub CboSalesMan_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSalesMan.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Highlights the control that has focus in aqua (Pattern 1) and sets it back to white
    ''' otherwise. The BackColor property is reached late-bound, so Str can be any control that has
    ''' one.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = System.Drawing.Color.Aqua
        Else
            Str.backcolor = System.Drawing.Color.White
        End If
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the branch list the same way as the form's Load handler, with the default
            ' branch first when one is configured.
            CboBranch = FillListView(CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
