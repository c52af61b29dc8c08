' Builds a customer outstanding report in a C1FlexGrid from the Outstanding table, with opening,
' in-period and closing amounts split into debit and credit columns, followed by TOTAL and BALANCE
' rows. On View, the checked branches, the salesman combo, the date pickers and the check boxes
' are turned into the text of one SQL query. When an estimate server is configured, that query is
' a union all over the local and the remote Outstanding tables. From the grid, Ctrl+P prints, F4
' saves to an .xls file and opens it in Excel, and Enter or a double-click opens the customer
' detail form for the selected row's ID and dates. Load fills the branch list, and Activated sizes
' the window and minimizes the other open forms.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Public Class FrmCustomerTransaction

    Dim r As Integer = 0
    Dim RowSet As Integer
    Dim DataFind As Boolean
    Dim StrPass As Boolean
    Dim b As String
    Dim EntMode As Integer
    Dim SkCon As String
    Dim StrColumn As String
    Dim StrInsert As String
    Dim BooBranch As Boolean
    Dim BooPCounter As Boolean
    Dim BooProName As Boolean
    Dim BooSubProName As Boolean
    Dim BooTagtype As Boolean

    ''' <summary>
    ''' Runs each time the form gains focus, so the fixed size is re-applied and the other forms are
    ''' minimized again, not just on first load.
    ''' </summary>
    Private Sub FrmCustomerTransaction_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    Private Sub VisibleSep()
        Dim msform As Form
        For Each msform In System.Windows.Forms.Application.OpenForms
            ' Forms whose trimmed Tag is "mainform" are left alone, and so is this form, matched
            ' by Name. Both sides of And are always evaluated.
            If Trim(msform.Tag) <> "mainform" And Trim(msform.Name) <> Me.Name Then
                msform.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    ''' <summary>
    ''' Attaches the form to MainForm as an MDI child and shows MainForm, so MainForm must be
    ''' available before this form is constructed.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing this report makes MainForm's Picture1 visible again and calls MainForm.ViewSet.
    ''' </summary>
    Private Sub FrmCustomerTransaction_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub FrmCustomerTransaction_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub FrmCustomerTransaction_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        ' When DEFAULTBRANCHCODE reads as 0 (Val also gives 0 for blank or non-numeric text), all
        ' active branches are listed by name. Otherwise a union tags the default branch with Rno 1
        ' and the rest with Rno 2, so the default branch is listed first. For example, a parameter
        ' of "5" puts branch 5 at the top.
        CboBranch = conset.FillListView(CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ")" & " union " & "select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ")" & " order by rno"), MainCon, "")
    End Sub

    ''' <summary>
    ''' Rebuilds the whole grid on every click: it registers the styles, writes three fixed header
    ''' rows, composes and runs the query, fills one row per result, and then appends the summary
    ''' rows.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim GrsStyle1, GrsStyle2, BodyStyle, style1, style2, style3, Estylef, Estyles, LessStyle1, LessStyle2, RightStyle As C1.Win.C1FlexGrid.CellStyle
        Dim StockCondi As String = ""
        Dim EstCon As String
        ' The connection is opened and closed at once, so an unreachable TranStr raises an
        ' exception before the grid is cleared.
        Dim EstServConn As New SqlConnection
        EstServConn.ConnectionString = TranStr
        EstServConn.Open()
        EstServConn.Close()
        Dim oRow As C1.Win.C1FlexGrid.CellStyle
        With Msf
            Dim MyFont As New Font("Times New Roman", 12, FontStyle.Regular)
            Dim MyFont1 As New Font("Times New Roman", 12, FontStyle.Bold)
            Dim MyFont11 As New Font("Times New Roman", 14, FontStyle.Bold)

            ' Style variables are reused under new names further down, so each one ends up
            ' pointing at the last style assigned to it. Estylef stays "Font1" (bold, black) and
            ' is used for the TOTAL and BALANCE cells; GrsStyle2 stays "bigFont" and is used for
            ' the title row.
            Estylef = Nothing
            Estylef = .Styles.Add("Font1")
            Estylef.Font = MyFont1
            Estylef.ForeColor = Color.Black

            GrsStyle1 = Nothing
            GrsStyle1 = .Styles.Add("CRight1")
            GrsStyle1.Font = MyFont1
            GrsStyle1.TextAlign = TextAlignEnum.RightCenter

            Style1 = Nothing
            Style1 = .Styles.Add("CLeft1")
            Style1.TextAlign = TextAlignEnum.LeftCenter
            Style1.Font = MyFont1

            Estylef.ForeColor = Color.Black

            Estyles = Nothing
            Estyles = .Styles.Add("Font2")
            Estyles.Font = MyFont1
            Estyles.ForeColor = Label4.ForeColor

            LessStyle2 = Nothing
            LessStyle2 = .Styles.Add("Font3")
            LessStyle2.Font = MyFont11
            LessStyle2.ForeColor = Label4.ForeColor

            LessStyle1 = Nothing
            LessStyle1 = .Styles.Add("SmallFont")
            LessStyle1.Font = Label4.Font
            LessStyle1.ForeColor = Label4.ForeColor

            GrsStyle2 = Nothing
            GrsStyle2 = .Styles.Add("bigFont")
            GrsStyle2.Font = Label29.Font
            GrsStyle2.ForeColor = Label1.ForeColor

            Style2 = Nothing
            Style2 = .Styles.Add("CLeft")
            Style2.TextAlign = TextAlignEnum.LeftCenter

            style3 = Nothing
            style3 = .Styles.Add("CCenter")
            style3.TextAlign = TextAlignEnum.CenterCenter

            RightStyle = Nothing
            RightStyle = .Styles.Add("CRight")
            RightStyle.TextAlign = TextAlignEnum.RightCenter

            style2 = Nothing
            style2 = .Styles.Add("Yellow")
            style2.BackColor = Color.Yellow

            style1 = Nothing
            style1 = .Styles.Add("Cyan")
            style1.BackColor = Color.Cyan

            BodyStyle = Nothing
            BodyStyle = .Styles.Add("White")
            BodyStyle.BackColor = Color.White

            Style3 = Nothing
            Style3 = .Styles.Add("Blue")
            Style3.BackColor = Color.MediumPurple

            LessStyle2 = Nothing
            LessStyle2 = .Styles.Add("Green")
            LessStyle2.BackColor = Color.LimeGreen

            LessStyle1 = Nothing
            LessStyle1 = .Styles.Add("Rose")
            LessStyle1.BackColor = Color.LightPink

            GrsStyle1 = Nothing
            GrsStyle1 = .Styles.Add("Gray")
            GrsStyle1.BackColor = Color.LightGray

            style2 = Nothing
            style2 = .Styles.Add("Orange")
            style2.BackColor = Color.Red

            ' Column layout: 0 ID, 1 name, 2 cell, 3 bill date, 4 due date, 5/6 opening Dr/Cr, 7/8
            ' transaction Dr/Cr, 9/10 closing Dr/Cr, 11 BillNo and 12 CusCode (both hidden), 13
            ' remarks.
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 14

            .Row = .Rows.Count - 1
            ' The same title is written into columns 0 to 7 so that free merging on this row joins
            ' the identical neighbouring cells into one title spanning those columns.
            .Item(.Row, 0) = "Customer TRANSACTION From " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 1) = "Customer TRANSACTION From " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 2) = "Customer TRANSACTION From " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 3) = "Customer TRANSACTION From " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 4) = "Customer TRANSACTION From " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 5) = "Customer TRANSACTION From " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 6) = "Customer TRANSACTION From " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            .Item(.Row, 7) = "Customer TRANSACTION From " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' This loop variable r is local to the loop and hides the field r, which is left
            ' unchanged.
            For r As Integer = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, r, GrsStyle2)
            Next
            .Cols(1).TextAlign = TextAlignEnum.LeftCenter

            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
            .Rows(.Row).HeightDisplay = 30

            ' The paired captions ("Opening", "Opening" and so on) merge over each Debit/Credit
            ' pair, and the row below labels the two halves.
            .Rows.Count += 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "ID"
            .Cols(0).Width = 80
            .Item(.Row, 1) = "Customer Name"
            .Cols(1).Width = 250
            .Item(.Row, 2) = "Cell"
            .Cols(2).Width = 100
            .Item(.Row, 3) = "BillDate"
            .Cols(3).Width = 80
            ' In bill-wise mode, column 3 holds "RecIssNo-date", so it needs extra width.
            If ChkBillWise.Checked = True Then .Cols(3).Width = 150
            .Item(.Row, 4) = "DueDate"
            .Cols(4).Width = 80
            .Item(.Row, 5) = "Opening"
            .Cols(5).Width = 100
            .Item(.Row, 6) = "Opening"
            .Cols(6).Width = 100
            .Item(.Row, 7) = "Transaction"
            .Cols(7).Width = 100
            .Item(.Row, 8) = "Transaction"
            .Cols(8).Width = 100
            .Item(.Row, 9) = "Closing"
            .Cols(9).Width = 100
            .Item(.Row, 10) = "Closing"
            .Cols(10).Width = 100
            .Item(.Row, 11) = "BillNo"
            .Cols(11).Visible = False
            .Item(.Row, 12) = "CusCode"
            .Cols(12).Visible = False
            .Item(.Row, 13) = "Remarks"
            .Cols(13).Width = 100
            If ChkBillWise.Checked = False Then .Cols(13).Visible = False
            ' Closing-only view hides the opening and transaction columns; their totals are still
            ' computed and written.
            If ChkClosing.Checked = True Then
                .Cols(5).Visible = False
                .Cols(6).Visible = False
                .Cols(7).Visible = False
                .Cols(8).Visible = False
            End If

            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter

            .Rows.Count += 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = ""
            .Item(.Row, 1) = ""
            .Item(.Row, 2) = ""
            .Item(.Row, 3) = ""
            .Item(.Row, 4) = ""
            .Item(.Row, 5) = "Debit"
            .Item(.Row, 6) = "Credit"
            .Item(.Row, 7) = "Debit"
            .Item(.Row, 8) = "Credit"
            .Item(.Row, 9) = "Debit"
            .Item(.Row, 10) = "Credit"
            .Item(.Row, 11) = ""
            .Item(.Row, 12) = ""

            .AllowMerging = AllowMergingEnum.Free
            .Rows(.Row).AllowMerging = True
            .Rows(.Row).TextAlign = TextAlignEnum.CenterCenter
            ' Three fixed rows (title, captions, Debit/Credit) stay frozen, and data rows start at
            ' index 3.
            .Rows.Fixed = 3

            ' oRow ends up as style "b", with thin black horizontal borders, and is applied later
            ' to the TOTAL and BALANCE rows.
            oRow = Me.Msf.Styles.Add("test")
            oRow = Me.Msf.Styles.Add("b")
            oRow.Border.Direction = BorderDirEnum.Horizontal
            oRow.Border.Color = Color.Black
            oRow.Border.Width = 1
            oRow.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Fillet

            style2 = Nothing
            style2 = .Styles.Add("Yellow")
            style2.BackColor = Color.Yellow

            GrsStyle1 = Nothing
            GrsStyle1 = .Styles.Add("Green")
            GrsStyle1.BackColor = Color.LightGreen

            style1 = Nothing
            style1 = .Styles.Add("cyan")
            style1.BackColor = Color.Cyan

            Style3 = Nothing
            Style3 = .Styles.Add("pink")
            Style3.BackColor = Color.Pink

        End With
        Dim OpeLen, Estlen, CloLen As String
        OpeLen = "XXXXXX"
        Estlen = "XXXXXX"
        CloLen = "XXXXXX"
        EstCon = "..xxxx..df"
        Dim TotOpeAmt, TotRecAmt, CreOpeAmt, TotIssAmt, DebCloAmt, CreCloAmt As Double
        TotOpeAmt = 0
        TotRecAmt = 0
        CreOpeAmt = 0
        TotIssAmt = 0
        DebCloAmt = 0
        CreCloAmt = 0
        StockCondi = ""
        ' StockCondi becomes the remote table prefix "[server].<code><last four chars of
        ' TRANDB>.Dbo." only when both ESTIMATESERVER and ESTIMATECODE are non-blank. For example,
        ' a TRANDB of "XYZ1234" contributes "1234". One particular compcode value swaps in a fixed
        ' code.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            StockCondi = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(StockCondi) <> "" Then
                If UCase(Trim(compcode)) = "SRRE0" Then StockCondi = "SRRB4"
                StockCondi = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & StockCondi
                StockCondi = StockCondi & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If
        Dim StrLocConn As String = ""
        Dim StrLocTConn As String = ""
        Dim StrLocReConn As String = ""
        ' For each checked item except the one starting with "ALL", the number after the first
        ' backtick is taken as the branch code. For example, "Main`3" contributes "3,".
        With Me.CboBranch
            For I As Integer = 0 To .Items.Count - 1
                If .Items.Item(I).Checked = True Then
                    If Trim(Mid(Trim(.Items.Item(I).Text), 1, 10)) = "ALL" Then
                    Else
                        StrLocReConn = StrLocReConn + CStr(Val(Trim(Mid(.Items.Item(I).Text, InStr(Trim(.Items.Item(I).Text), "`") + 1)))) & ","
                    End If
                End If
            Next
        End With
        ' The trailing comma is removed and the list is wrapped as an IN filter. Checked codes 3
        ' and 7 give " and isnull(D.branch,0) in(3,7) ". When nothing is checked, or only ALL, no
        ' branch filter is applied.
        If Trim(StrLocReConn) = "" Then
        Else
            If Trim(StrLocReConn) = "0" Then
            Else
                If Mid(Trim(StrLocReConn), Len(Trim(StrLocReConn)), 1) = "," Then
                    StrLocReConn = Mid(RTrim(StrLocReConn), 1, Len(RTrim(StrLocReConn)) - 1)
                    StrLocConn = " and isnull(branch,0) in(" & StrLocReConn & ") "
                    StrLocTConn = " and isnull(T.branch,0) in(" & StrLocReConn & ") "
                    StrLocReConn = " and isnull(D.branch,0) in(" & StrLocReConn & ") "
                End If
            End If
        End If
        ' strcompcon(cn) is the table prefix for each pass: empty on pass 0 (unprefixed
        ' Outstanding) and the estimate prefix on pass 1. Bal is 1 only when that prefix exists,
        ' so the loop runs once or twice and the passes are joined with union all.
        Dim strcompcon(100) As String
        Dim Bal As Integer = 0
        Dim SalePrint As String = ""
        If Trim(StockCondi) <> "" Then Bal = 1
        SalePrint = ""
        For cn As Integer = 0 To Bal
            strcompcon(cn) = ""
            If cn = 1 Then strcompcon(cn) = StockCondi
            If Trim(SalePrint) <> "" Then SalePrint = SalePrint & " union all "
            ' CusID sorts customers whose Oper_ShName is numeric by that number, and gives
            ' non-numeric ones 9999999999 so they sort last. CustID keeps the raw text that is
            ' shown in column 0.
            SalePrint = SalePrint & " select " & _
            "(select top 1 (case when ISNUMERIC(Oper_ShName) = 1 then cast(floor(oper_shname) as decimal(20,5)) else 9999999999 end) from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusID," & _
            "(select top 1 Oper_ShName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CustID,"
            SalePrint = SalePrint & _
            "(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) CusName," & _
            "(select top 1 Cell from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Cell,"
            ' Amounts are signed: RecIss 'I' counts as positive (debit), anything else as
            ' negative. OpeAmt sums entries before the from date, Rec and Iss sum the period by
            ' type, and CloAmt sums everything up to the to date (the WHERE caps RDate). Example:
            ' issue 1000 before the period, then receipt 400 and issue 250 within it, gives OpeAmt
            ' 1000, Rec 400, Iss 250 and CloAmt 850.
            SalePrint = SalePrint & _
            "min(RDate) BillDate,max(DueDate) DueDate,CusCode," & _
            "SUM(case when RDate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then (Case when RecIss='I' then Amount else -Amount end) else 0 end) OpeAmt," & _
            "SUM(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='R' then Amount else 0 end) Rec," & _
            "SUM(case when RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and RecIss='I' then Amount else 0 end) Iss," & _
            "SUM(Case when RecIss='I' then Amount else -Amount end) CloAmt,"
            ' Both branches emit Remarks, BillNo and RecIssNos so that every union all pass has
            ' the same columns. In bill-wise mode, the first remark and the first non-zero
            ' RecIssNo of each bill, ordered by RDate and RefNo, are taken.
            If Not ChkBillWise.Checked Then
                SalePrint = SalePrint & _
                "Null Remarks,Null BillNo,Null RecIssNos"
            Else
                SalePrint = SalePrint & _
                "(select top 1 Remarks from " & strcompcon(cn) & "Outstanding where CusCode=D.CusCode and BillNo=D.BillNo and isnull(de,'')<>'Y' Order by RDate,RefNo) Remarks,BillNo," & _
                "(select top 1 RecIssNo from " & strcompcon(cn) & "Outstanding where isnull(de,'')<>'Y' and BillNo=D.BillNo and isnull(RecIssNo,0)<>0 order by Rdate,RefNo) RecIssNos "
            End If
            SalePrint = SalePrint & _
            " from " & strcompcon(cn) & "Outstanding D "
            ' Keeps rows not marked deleted, dated up to the to date, and belonging to
            ' CUSTOMER-category customers. The IN subquery opened here stays open while the flag,
            ' branch and JO/JR conditions are appended, and the period-range condition closes it.
            SalePrint = SalePrint & _
            " where isnull(de,'')<>'Y'  and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and cuscode in(select cuscode from " & MAINDB & ".Dbo.customer where category='CUSTOMER') " & _
            " and cuscode in(select Distinct cuscode from " & strcompcon(cn) & "Outstanding where isnull(de,'')<>'Y' "
            ' D.Flag refers to the outer row alias. Advance keeps only 'AD' entries, Credit
            ' excludes them, and any other choice adds no flag condition.
            If RadioAdvance.Checked Then
                SalePrint = SalePrint & " and isnull(D.Flag,'') in('AD')"
            ElseIf RadioCredit.Checked Then
                SalePrint = SalePrint & " and isnull(D.Flag,'') not in('AD')"
            End If
            SalePrint = SalePrint & StrLocReConn
            If Not chkOrder.Checked Then
                SalePrint = SalePrint & " and isnull(BillNo,'') not like 'JO%' and isnull(BillNo,'') not like 'JR%'"
            End If
            SalePrint = SalePrint & " and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "')"
            ' The JO/JR exclusion is repeated outside the subquery, so those bills are kept out of
            ' the sums as well as out of the customer selection.
            If Not chkOrder.Checked Then
                SalePrint = SalePrint & " and isnull(BillNo,'') not like 'JO%' and isnull(BillNo,'') not like 'JR%'"
            End If

            ' The salesman code is the number after the backtick in the combo text. A value of 0
            ' (for example "ALL") adds no filter. Otherwise only bills that had an entry for that
            ' salesman within the period are kept.
            If Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) > 0 Then
                SalePrint = SalePrint & " and BillNo in(select BillNo from " & strcompcon(cn) & "Outstanding where ISNULL(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and SalesMan =" & Val(Trim(Mid(CboSalesMan.Text, InStr(Trim(CboSalesMan.Text), "`") + 1))) & ")"
            End If

            ' Each result row is one customer, or one customer-and-bill pair in bill-wise mode. In
            ' summary mode BillNo is the constant Null, so it is not grouped.
            SalePrint = SalePrint & " group by CusCode "
            If ChkBillWise.Checked Then
                SalePrint = SalePrint & ",BillNo"
            End If
        Next
        ' The ORDER BY applies to the combined union. In summary mode BillNo is null, so rows
        ' order by first bill date and then by customer ID.
        SalePrint = SalePrint & " Order by BillDate,BillNo,CusID,CustId"
        Dim sr As SqlDataReader
        sr = SKDATA(SalePrint, TranCon)
        While sr.Read
            With Msf
                .Rows.Count += 1
                .Row = .Rows.Count - 1
                ' Appending "" turns DBNull into an empty string before Trim.
                .Item(.Row, 0) = Trim(sr!CustID & "")
                .Item(.Row, 1) = Trim(sr!CusName & "")
                .Item(.Row, 2) = Trim(sr!Cell & "")
                If ChkBillWise.Checked Then
                    ' For example, RecIssNos 12 shows as "12-" followed by the first bill date.
                    .Item(.Row, 3) = Val(sr!RecIssNos & "") & "-" & Format(sr!BillDate, "dd/MMM/yyyy")
                Else
                    .Item(.Row, 3) = Format(sr!BillDate, "dd/MMM/yyyy")
                End If
                ' A blank due date falls back to the bill date.
                If Trim(sr!DueDate & "") <> "" Then
                    .Item(.Row, 4) = Format(sr!DueDate, "dd/MMM/yyyy")
                Else
                    .Item(.Row, 4) = Format(sr!BillDate, "dd/MMM/yyyy")
                End If
                ' Positive opening goes to Debit (column 5) and negative opening to Credit (column
                ' 6) as an absolute value; zero leaves both blank. Totals add the formatted cell
                ' text, so they match the two-decimal figures shown. TotRecAmt collects opening
                ' credits.
                If Val(sr!OpeAmt & "") > 0 Then
                    .Item(.Row, 5) = Format(Val(sr!OpeAmt & ""), "0.00")
                    TotOpeAmt = TotOpeAmt + Val(.Item(.Row, 5) & "")
                ElseIf Val(sr!OpeAmt & "") < 0 Then
                    .Item(.Row, 6) = Format(Val(sr!OpeAmt & "") * -1, "0.00")
                    TotRecAmt = TotRecAmt + Val(.Item(.Row, 6) & "")
                End If
                ' Iss fills Debit and Rec fills Credit, with zero shown as blank. Val("") is 0, so
                ' blank cells add nothing. CreOpeAmt collects period receipts.
                .Item(.Row, 7) = IIf(Not Val(sr!Iss & "") = 0, Format(Val(sr!Iss & ""), "0.00"), "")
                TotIssAmt = TotIssAmt + Val(.Item(.Row, 7) & "")
                .Item(.Row, 8) = IIf(Not Val(sr!Rec & "") = 0, Format(Val(sr!Rec & ""), "0.00"), "")
                CreOpeAmt = CreOpeAmt + Val(.Item(.Row, 8) & "")

                ' Closing balance is split the same way as opening, into columns 9 and 10.
                If Val(sr!CloAmt & "") > 0 Then
                    .Item(.Row, 9) = Format(Val(sr!CloAmt & ""), "0.00")
                    DebCloAmt = DebCloAmt + Val(.Item(.Row, 9) & "")
                ElseIf Val(sr!CloAmt & "") < 0 Then
                    .Item(.Row, 10) = Format(Val(sr!CloAmt & "") * -1, "0.00")
                    CreCloAmt = CreCloAmt + Val(.Item(.Row, 10) & "")
                End If
                ' Hidden columns keep BillNo and CusCode with each row, and column 13 shows the
                ' remark in bill-wise mode.
                .Item(.Row, 11) = Trim(sr!BillNo & "")
                .Item(.Row, 12) = Trim(sr!CusCode & "")
                .Item(.Row, 13) = Trim(sr!Remarks & "")
            End With
        End While
        With Me.Msf
            .Rows.Count += 1
            .Row = .Rows.Count - 1
            ' Zero totals are left blank, not shown as 0.00.
            .Item(.Row, 1) = "TOTAL"
            .Item(.Row, 5) = IIf(Not Val(TotOpeAmt) = 0, Format(Val(TotOpeAmt), "0.00"), "")
            .Item(.Row, 6) = IIf(Not Val(TotRecAmt) = 0, Format(Val(TotRecAmt), "0.00"), "")
            .Item(.Row, 7) = IIf(Not Val(TotIssAmt) = 0, Format(Val(TotIssAmt), "0.00"), "")
            .Item(.Row, 8) = IIf(Not Val(CreOpeAmt) = 0, Format(Val(CreOpeAmt), "0.00"), "")
            .Item(.Row, 9) = IIf(Not Val(DebCloAmt) = 0, Format(Val(DebCloAmt), "0.00"), "")
            .Item(.Row, 10) = IIf(Not Val(CreCloAmt) = 0, Format(Val(CreCloAmt), "0.00"), "")

            For r As Integer = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, r, Estylef)
            Next

            ' The border style "b" is set on the whole row after the per-cell bold style.
            .Rows(.Row).Style = oRow
            .Rows(.Row).HeightDisplay = 30
            ' A BALANCE row is added only when the closing debit and credit totals differ, and the
            ' net goes on the larger side. Example: Dr 5000 and Cr 1200 give 3800 in column 9 with
            ' column 10 blank.
            If Not Val(DebCloAmt) - Val(CreCloAmt) = 0 Then
                .Rows.Count += 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = "BALANCE"
                .Item(.Row, 9) = IIf(Val(DebCloAmt) - Val(CreCloAmt) > 0, Format(Val(DebCloAmt) - Val(CreCloAmt), "0.00"), "")
                .Item(.Row, 10) = IIf(Val(CreCloAmt) - Val(DebCloAmt) > 0, Format(Val(CreCloAmt) - Val(DebCloAmt), "0.00"), "")

                For r As Integer = 0 To .Cols.Count - 1
                    .SetCellStyle(.Row, r, Estylef)
                Next
                .Rows(.Row).Style = oRow
                .Rows(.Row).HeightDisplay = 30
            End If
            .Refresh()
            .Focus()
        End With

    End Sub


    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' CInt of True is -1 and of False is 0, and If treats any non-zero value as true.
        ' Modifiers must equal exactly Control, so Ctrl+Shift+P does not print.
        Dim SaveFile As Integer = CInt(e.KeyCode = Keys.P And e.Modifiers = Keys.Control)
        If SaveFile Then

            Dim fileName, HeadName, BranchName As String
            HeadName = "" : BranchName = "" : fileName = ""
            With CboBranch
                ' The heading lists the text before the backtick of each checked branch, for
                ' example "Main`3" and "West`7" give "Main,West". With nothing checked it reads
                ' "All Branch".
                For I As Integer = 0 To .Items.Count - 1
                    If .Items.Item(I).Checked = True Then
                        If Trim(fileName) <> "" Then fileName = fileName & ","
                        If Trim(Mid(Trim(.Items.Item(I).Text), 1, 10)) = "ALL" Then
                        Else
                            fileName = fileName & Trim(Mid(.Items.Item(I).Text, 1, InStr(Trim(.Items.Item(I).Text), "`") - 1))
                        End If
                    End If
                Next
            End With
            If Trim(fileName) = "" Then fileName = "All Branch"
            BranchName = Trim(fileName)
            HeadName = "CUSTOMERTRANSACTION" & " [" & BranchName & "]" & "  As On " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' Fits the grid to page width and shows the preview, page setup and print dialogs. The
            ' footer's tabs push "Page {0} of {1}" to the right.
            Msf.PrintGrid("CUSTOMERTRANSACTION", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog, HeadName, "" & vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 asks for an .xls path; cancelling leaves the path blank, which shows a message
            ' and stops.
            Dim SaveFileDia As New System.Windows.Forms.SaveFileDialog
            Dim FilePath As String = ""
            SaveFileDia.Filter = "(*.xls)|*.xls"
            If SaveFileDia.ShowDialog = Windows.Forms.DialogResult.OK Then
                FilePath = SaveFileDia.FileName
            End If
            SaveFileDia.Dispose()
            If Trim(FilePath) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' Fixed cells are included, so the title and caption rows are exported too.
            Msf.SaveExcel(FilePath, "CUSTOMERTRANSACTION", FileFlags.IncludeFixedCells)

            'Execute and View the Excel File

            ' Create the Excel Instance
            Dim xlApp
            xlApp = StartExcel()

            ' Excel is opened late-bound through StartExcel, and the report stops with a message
            ' when it returns Nothing.
            If (xlApp Is Nothing) Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' Open the File
            xlApp.Workbooks.Open(FilePath)

            ' Make it Visible
            xlApp.Visible = True

        ElseIf e.KeyCode = Keys.Enter Then
            ' Handled stops the grid from acting on Enter itself. Msf_KeyPress also swallows the
            ' matching Chr(13).
            e.Handled = True
            With Msf
                ' Rows with a blank column 0, such as TOTAL and BALANCE, do nothing. The menu item
                ' is clicked first so the detail form is open before its date pickers and ID box
                ' are set. Each formatted date string converts back to a Date without the time of
                ' day.
                If Trim(.Item(.Row, 0) & "") <> "" Then
                    ReturnSet4 = "CUSTOMER TRANSACTION"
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
        If e.KeyChar = Chr(13) Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Repeats the Enter-key path of Msf_KeyDown, so any change to one should be made in the other.
    ''' </summary>
    Private Sub Msf_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Msf.MouseDoubleClick
        With Msf
            If Trim(.Item(.Row, 0) & "") <> "" Then
                ReturnSet4 = "CUSTOMER TRANSACTION"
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

    ''' <summary>
    ''' Enter jumps to the View button. F1 refills the salesman list from Operator with an "ALL"
    ''' entry; CmdView_Click reads the code after the backtick in the combo text.
    ''' </summary>
    Private Sub CboSalesMan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSalesMan.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboSalesMan = conset.FillComboBox1(CboSalesMan, "Select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' Order by Name", MainCon, "ALL", 1)
        End If
    End Sub

    Private Sub CboSalesMan_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSalesMan.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' The argument is late-bound, so any control with a BackColor works. Pattern 1 gives aqua and
    ''' any other value gives white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus from the to date to View, completing the from date, to date, View
    ''' sequence.
    ''' </summary>
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        End If
    End Sub

    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub

    ''' <summary>
    ''' Enter moves focus from the from date to the to date.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpFrDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged

    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
