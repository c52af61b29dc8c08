' Builds a gift coupon receipt report for a date range and a set of checked branches, optionally
' narrowed by product, sub-product and customer, and shows it in a grid. View builds a SELECT INTO
' over the GiftCoupon table, adding a union over a second database when the estimate server
' settings are filled. SKCLEAR and SKCREATE turn it into a scratch table for this node, which is
' then read back with a total row and copied into the grid. Entry controls turn aqua on focus, and
' Enter moves through branch, party, product, sub-product, from date, to date and View. The grid
' prints on Ctrl+P and exports on F4.
Imports System.Data.SqlClient

Public Class FrmGiftCouponReport
    ''' <summary>
    ''' Count of rows copied into the grid by the last View. It is reset before each read, so it
    ''' ends as the number of detail rows plus the total row.
    ''' </summary>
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
    ''' Each activation resizes the form to sit inside the main window at its top-left corner, then
    ''' minimizes the other open forms.
    ''' </summary>
    Private Sub FrmGiftCouponReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = MainForm.Width - 20
        Me.Height = MainForm.Height - 85
        Me.WindowState = FormWindowState.Normal
        Me.Left = 0
        Me.Top = 0

        VisibleSep()
    End Sub

    ''' <summary>
    ''' Minimizes every open form except the one tagged "mainform" and this form. The main form is
    ''' matched by Tag while this form is matched by Name.
    ''' </summary>
    Private Sub VisibleSep()
        Dim oform As Form
        For Each oform In Application.OpenForms
            If Trim(oform.Tag) <> "mainform" And Trim(oform.Name) <> Me.Name Then
                oform.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    ''' <summary>
    ''' Lets the main form restore its own layout through ViewSet once this report closes.
    ''' </summary>
    Private Sub FrmGiftCouponReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Starts with an empty grid of zero rows and columns, so nothing shows until View runs. It
    ''' also loads the branch list, sets both dates to the server date and starts the timer.
    ''' </summary>
    Private Sub FrmGiftCouponReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = MainForm.Width - 20
        Me.Height = MainForm.Height - 85
        Me.Left = 0
        Me.Top = 0

        ButtonColors()
        MsfReport.Clear()
        MsfReport.Cols.Count = 0
        MsfReport.Rows.Count = 0
        emp()
        StrToolTip.SetToolTip(MsfReport, "F4 --> Excel Posting")
        ' Format yields a string, and assigning it to Value relies on implicit string-to-date
        ' conversion, which leaves the picker at the server date with no time part.
        DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        SkTimer.Enabled = True
    End Sub

    Private Sub emp()
        ' A DEFAULTBRANCHCODE of 0 lists every active branch by name; any other value lists only
        ' that branch. A null active flag counts as active, because only 'N' is excluded.
        CboBranch = FillListView(CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        ' With a single branch offered it is pre-checked, so View passes its branch check without
        ' user action.
        If CboBranch.Items.Count = 1 Then CboBranch.Items(0).Checked = True
    End Sub

    ''' <summary>
    ''' Paints a vertical gradient bitmap as the button background. Pattern 1 gives white-to-blue
    ''' with white text, and any other value gives white-to-light-blue with blue text.
    ''' </summary>
    Private Sub DrawcolorButton(ByVal Str As Button, ByVal Pattern As Integer)
        Dim mybrush1 As Drawing2D.LinearGradientBrush
        Dim tempsurface1 As Graphics
        Dim tempimage1 As Bitmap
        Dim newupperColor As Color
        Dim newlowerColor As Color
        With Str
            tempimage1 = New Bitmap(.Width, .Height, Imaging.PixelFormat.Format32bppArgb)
            tempsurface1 = Graphics.FromImage(tempimage1)
            newupperColor = Color.FromArgb(0, 155, 255)
            newlowerColor = Color.FromArgb(0, 155, 255)
            If Pattern = 1 Then
                newupperColor = Color.FromArgb(255, 255, 255)
                newlowerColor = Color.FromArgb(0, 0, 255)
                .ForeColor = Color.White
            Else
                newupperColor = Color.FromArgb(255, 255, 255)
                newlowerColor = Color.FromArgb(0, 155, 255)
                .ForeColor = Color.Blue
            End If
            mybrush1 = New Drawing2D.LinearGradientBrush(.DisplayRectangle, newupperColor, newlowerColor, Drawing2D.LinearGradientMode.Vertical)
            tempsurface1.FillRectangle(mybrush1, .DisplayRectangle)
            ' The brush and drawing surface are released here, but the bitmap is kept because it
            ' becomes the button's BackgroundImage.
            mybrush1.Dispose()
            tempsurface1.Dispose()
            .BackgroundImage = tempimage1
            .Image = Nothing
        End With
    End Sub

    Private Sub ButtonColors()
        DrawcolorButton(CmdView, 0)
        DrawcolorButton(CmdExit, 0)

    End Sub

    ''' <summary>
    ''' Makes the form an MDI child of MainForm, and shows MainForm so the child has a visible
    ''' parent.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    ''' <summary>
    ''' Runs the whole report: validate input, build filters, materialize the data on the server,
    ''' then fill and style the grid.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim FlexColor As C1.Win.C1FlexGrid.CellStyle
        Dim FlexColor1 As C1.Win.C1FlexGrid.CellStyle
        Dim FlexColor2 As C1.Win.C1FlexGrid.CellStyle
        Dim FlexColor4 As C1.Win.C1FlexGrid.CellStyle
        Dim FlexColor5 As C1.Win.C1FlexGrid.CellStyle
        Dim FlexColor6 As C1.Win.C1FlexGrid.CellStyle
        Dim FlexColor7 As C1.Win.C1FlexGrid.CellStyle
        Dim FlexColor8 As C1.Win.C1FlexGrid.CellStyle
        Dim SqlStr As String
        Dim SqlStr1 As String
        Dim SqlCaption As String
        Dim SqlBranch As String
        Dim SqlBranch1 As String
        Dim EstimateDB As String

        ' Stops before any SQL is built when no branch is checked, so the branch filter below is
        ' never empty here.
        If CboBranch.CheckedItems.Count = 0 Then
            MsgBox("Invalid Branch Selection", MsgBoxStyle.Critical, "J.Doe")
            Exit Sub
        End If

        EstimateDB = ""
        EstimateDB = ""

        ' The estimate prefix is built only when both ESTIMATESERVER and ESTIMATECODE are filled.
        ' It joins server, code and the last four characters of TRANDB, e.g. server S, code EST,
        ' TRANDB TRAN2324 gives "S.EST2324.Dbo.".
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            EstimateDB = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(EstimateDB) <> "" Then
                EstimateDB = SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & EstimateDB
                EstimateDB = EstimateDB & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If

        ' A zero user code on the main login form means nobody is logged in, so the report is
        ' refused.
        If Val(frmSKSUNMAIN.lblusercode.Text) = 0 Then
            MsgBox("Invalid Login Kindly Re_Login")
            Return
        End If

        SqlBranch = "" : SqlBranch1 = ""

        With CboBranch
            Dim cnt As Integer
            ' Item text is expected as "Name`Code". The code after the backtick is read with Val
            ' and followed by a comma, e.g. "North`3" adds "3,".
            For cnt = 0 To .Items.Count - 1
                If .Items(cnt).Checked Then SqlBranch = SqlBranch & Val(Trim(Mid(.Items(cnt).Text, InStr(Trim(.Items(cnt).Text), "`") + 1))) & ","
            Next
        End With

        ' Only a list ending in a comma becomes a filter: "3,5," is trimmed to "3,5" and wrapped
        ' as " and isnull(D.branch,0) in(3,5) ". The query uses SqlBranch, while SqlBranch1 is the
        ' unprefixed form.
        If Trim(SqlBranch) = "" Then
        ElseIf Trim(SqlBranch) = "0" Then
        ElseIf Mid(Trim(SqlBranch), Len(Trim(SqlBranch)), 1) = "," Then
            SqlBranch = Mid(RTrim(SqlBranch), 1, Len(RTrim(SqlBranch)) - 1)
            SqlBranch1 = " and isnull(branch,0) in(" & SqlBranch & ") "
            SqlBranch = " and isnull(D.branch,0) in(" & SqlBranch & ") "
        Else
        End If

        SqlStr = ""
        SqlCaption = "GIFT COUPON REPORT"

        ' Any product choice other than ALL or blank limits rows to that product's sub-product
        ' codes, using the number after the backtick.
        If Trim(CboProName.Text) <> "ALL" And Trim(CboProName.Text) <> "" Then
            SqlStr = SqlStr & " and D.subcode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where Procode=" & Val(Trim(Mid(CboProName.Text, InStr(CboProName.Text, "`") + 1))) & ") "
        End If

        If Trim(CboSubProName.Text) <> "ALL" And Trim(CboSubProName.Text) <> "" Then
            SqlStr = SqlStr & " and D.subcode = " & Val(Trim(Mid(CboSubProName.Text, InStr(CboSubProName.Text, "`") + 1))) & " "
        End If

        ' A chosen customer limits rows to its code, read from after the backtick in the same way
        ' as the product.
        If Trim(CmbParty.Text) <> "ALL" And Trim(CmbParty.Text) <> "" Then
            SqlStr = SqlStr & " and D.CusCode = " & Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) & " "
        End If

        Dim Cntr As Integer = 0
        Dim CurTranDb(100) As String
        Dim K As Integer

        Cntr = 0

        ' Cntr is 1 only when an estimate prefix exists, so the loop below builds one or two
        ' SELECTs joined by UNION ALL.
        If Trim(EstimateDB) <> "" Then Cntr = 1

        SqlStr1 = ""

        For K = 0 To Cntr
            CurTranDb(K) = ""
            ' Pass 0 has an empty prefix, so GiftCoupon resolves in TranCon's own database. Pass 1
            ' reads the same table through the estimate prefix.
            If K = 1 Then CurTranDb(K) = EstimateDB
            If Trim(SqlStr1) <> "" Then SqlStr1 = SqlStr1 & " union all "

            ' Each pass groups non-deleted receipt rows (RecIss 'R') per customer, receipt number,
            ' branch and date. It sums Amount, counts lines, and fetches customer and branch names
            ' from MAINDB by subquery.
            SqlStr1 = SqlStr1 & " select Cast(0 as int) Rno,CONVERT(Varchar,Rdate,103) Dates,RecIssNo,Sum(Amount) Amount,count(*) Cnt,"
            SqlStr1 = SqlStr1 & " (Select Top 1 CusName from " & MAINDB & ".dbo.Customer where Cuscode=D.CusCode) CusName,"
            SqlStr1 = SqlStr1 & " (Select Top 1 Branch from " & MAINDB & ".dbo.Branch where BranchCode=D.Branch) BranchName,"
            SqlStr1 = SqlStr1 & " RDate,YearControl,Branch,BillNo,RefNo,Remarks,CusCode "
            ' INTO appears only in the first SELECT. In a SQL Server union this creates the target
            ' table from the combined result, and the Node_ID suffix gives each node its own
            ' table.
            SqlStr1 = SqlStr1 & " " & IIf(K = 0, " into  " & RepTranDB & ".Dbo.SKGiftRep1" & Trim(Node_ID) & " ", "") & " from " & CurTranDb(K) & "GiftCoupon D "
            SqlStr1 = SqlStr1 & " where rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and ISNULL(D.De,'')<>'Y' and RecIss='R' "
            SqlStr1 = SqlStr1 & SqlStr
            SqlStr1 = SqlStr1 & SqlBranch
            SqlStr1 = SqlStr1 & " group by D.CusCode,D.RecIssNo,D.Branch,D.Rdate,YearControl,BillNo,RefNo,Remarks"

        Next

        ' SELECT INTO needs a target that does not exist yet, so SKCLEAR is given the scratch
        ' table name before SKCREATE runs. The table is qualified with RepTranDB, so it can be
        ' reached from both connections.
        SKCLEAR("SKGiftRep1" & Trim(Node_ID), RepTranCon)

        ' If creation fails the grid is left as it was and nothing further runs.
        If SKCREATE(SqlStr1, TranCon) = False Then
            MsgBox("Report Generate Problem Kindly Retry")
            Exit Sub
        End If

        With MsfReport

            FlexColor5 = .Styles.Add("Yellow")
            FlexColor5.BackColor = Color.Cornsilk
            FlexColor = .Styles.Add("Cyan")
            FlexColor.BackColor = Color.LightCyan
            FlexColor4 = .Styles.Add("White")
            FlexColor4.BackColor = Color.White
            FlexColor1 = .Styles.Add("Blue")
            FlexColor1.BackColor = Color.MediumPurple
            FlexColor2 = .Styles.Add("Green")
            FlexColor2.BackColor = Color.Cyan
            FlexColor6 = .Styles.Add("Rose")
            FlexColor6.BackColor = Color.MistyRose
            FlexColor7 = .Styles.Add("Gray")
            FlexColor7.BackColor = Color.FromArgb(243, 243, 243)
            FlexColor8 = .Styles.Add("Orange")
            FlexColor8.BackColor = Color.Orange

            ' Grid reset to one header row and 15 columns. Amount and the key columns (RDate,
            ' RefNo, BillNo, YearControl, Branch, Sno, CusCode) stay hidden but are still filled
            ' for later use.
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 15
            .Row = .Rows.Count - 1

            .Item(.Row, 0) = "Sno"
            .Item(.Row, 1) = "Dates"
            .Item(.Row, 2) = "RecIssNo"
            .Item(.Row, 3) = "Amount"
            .Cols(3).Visible = False
            .Item(.Row, 4) = "Count"
            .Item(.Row, 5) = "CustomerName"
            .Item(.Row, 6) = "Branch Name"
            .Item(.Row, 7) = "RDate"
            .Cols(7).Visible = False
            .Item(.Row, 8) = "RefNo"
            .Cols(8).Visible = False
            .Item(.Row, 9) = "BillNo"
            .Cols(9).Visible = False
            .Item(.Row, 10) = "YearControl"
            .Cols(10).Visible = False
            .Item(.Row, 11) = "Branch"
            .Cols(11).Visible = False
            .Item(.Row, 12) = "Remarks"
            .Item(.Row, 13) = "Sno"
            .Cols(13).Visible = False
            .Item(.Row, 14) = "CusCode"
            .Cols(14).Visible = False

            Dim RSet As SqlClient.SqlDataReader
            Dim LastRow As Integer = .Rows.Count - 1
            Dim RowSet As Integer

            Dim StrValue As Double, IRow As Integer

            ' Detail rows carry Sno 0, and one extra row with Sno 999 holds the summed Amount and
            ' Cnt labelled TOTAL. Sorting on Sno first keeps that total last whatever the rest of
            ' the order is.
            SqlStr1 = "Select Rno,Dates,RecIssNo,Amount,Cnt,CusName,BranchName,RDate,YearControl,Branch,BillNo,RefNo,Remarks,0 Sno,CusCode "
            SqlStr1 = SqlStr1 & " from SKGiftRep1" & Trim(Node_ID) & " D "
            SqlStr1 = SqlStr1 & " Union All "
            SqlStr1 = SqlStr1 & " Select Null Rno,Null Dates,Null RecIssNo,sum(Amount) Amount,sum(Cnt) Cnt,'TOTAL' CusName,Null BranchName,Null RDate,Null YearControl,Null Branch,Null BillNo,Null RefNo,Null Remarks,999 Sno,Null CusCode "
            SqlStr1 = SqlStr1 & " from SKGiftRep1" & Trim(Node_ID) & " D "

            ' A customer-wise choice sorts by customer and then date; the product choice and the
            ' default both sort by date and then receipt number.
            If RadioCustomer.Checked = True Then
                SqlStr1 = SqlStr1 & " Order by Sno,CusName,CusCode,RDate,RecIssNo "
            ElseIf RadioProduct.Checked = True Then
                SqlStr1 = SqlStr1 & " Order by Sno,RDate,RecIssNo,CusName,CusCode "
            Else
                SqlStr1 = SqlStr1 & " Order by Sno,RDate,RecIssNo,CusName,CusCode "
            End If

            RSet = SKDATA(SqlStr1, RepTranCon)

            RowSet = .Rows.Count

            StrValue = 999999.11545
            IRow = 0
            r = 0
            Do While RSet.Read() = True
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                ' Only detail rows get a running serial number in column 0; the total row leaves
                ' it blank.
                If Val(RSet("Sno") & "") = 0 Then
                    IRow = IRow + 1
                    .Item(.Row, 0) = IRow
                End If
                .Item(.Row, 1) = Trim(RSet("Dates") & "")
                ' A receipt number of 0 or null is shown blank, which also blanks it on the total
                ' row.
                .Item(.Row, 2) = IIf(Val(RSet("RecIssNo") & "") = 0, "", Val(RSet("RecIssNo") & ""))
                .Item(.Row, 3) = Format(Val(RSet("Amount") & ""), "0.00")
                .Item(.Row, 4) = Val(RSet("Cnt") & "")
                .Item(.Row, 5) = Trim(RSet("CusName") & "")
                .Item(.Row, 6) = Trim(RSet("BranchName") & "")
                ' RDate is null on the total row, so date formatting is skipped there to avoid
                ' formatting an empty value.
                If Trim(RSet("RDate") & "") <> "" Then .Item(.Row, 7) = Format(RSet("RDate"), "dd/MMM/yyyy")
                .Item(.Row, 8) = Val(RSet("RefNo") & "")
                .Item(.Row, 9) = Trim(RSet("BillNo") & "")
                .Item(.Row, 10) = Trim(RSet("YearControl") & "")
                .Item(.Row, 11) = Val(RSet("Branch") & "")
                .Item(.Row, 12) = Trim(RSet("Remarks") & "")
                .Item(.Row, 13) = Val(RSet("Sno") & "")
                .Item(.Row, 14) = Val(RSet("CusCode") & "")
                ' The total row is painted with the LightCyan style across every column; Cntr is
                ' reused here as the column index.
                If Val(RSet("Sno") & "") = 999 Then
                    For Cntr = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, Cntr, FlexColor)
                    Next
                End If
                r = r + 1
            Loop
            RSet.Close()
            .AutoSizeCols()
        End With
    End Sub

    ''' <summary>
    ''' Sets BackColor late-bound on any control: 1 gives aqua for focus and any other value gives
    ''' white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then Str.backcolor = System.Drawing.Color.Aqua Else Str.backcolor = System.Drawing.Color.White
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then CmdView.Focus()
    End Sub

    ''' <summary>
    ''' When the main form's from date is later than its to date, the timer stops itself, shows a
    ''' message and ends the whole application through End.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        ' Ctrl+P prints with a header listing the checked branch names (the text before the
        ' backtick), or "ALL BRANCH" when the list is empty. Fit-to-width, preview, page setup and
        ' print dialogs are all enabled, and the footer shows page numbers.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim StrHead As String = ""
            Dim StrHead1 As String = ""

            With CboBranch
                Dim cnt As Integer
                For cnt = 0 To .Items.Count - 1
                    If .Items(cnt).Checked Then StrHead1 = StrHead1 & Trim(Mid(.Items(cnt).Text, 1, InStr(Trim(.Items(cnt).Text), "`") - 1)) & ","
                Next
            End With
            If Trim(StrHead1) = "" Then
            ElseIf Trim(StrHead1) = "0" Then
            ElseIf Mid(Trim(StrHead1), Len(Trim(StrHead1)), 1) = "," Then
                StrHead1 = Mid(RTrim(StrHead1), 1, Len(RTrim(StrHead1)) - 1)
                StrHead1 = " Branch : " & StrHead1
            Else
            End If

            If Trim(StrHead1) = "" Then StrHead1 = "ALL BRANCH"
            StrHead = "GIFT COUPON [" & StrHead1 & "] Date " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            MsfReport.PrintGrid("GIFT COUPON", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, StrHead, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim SqlRet As Object
            Dim SaveFileDlg As SaveFileDialog
            SaveFileDlg = New SaveFileDialog
            Dim SavePath As String = ""
            SaveFileDlg.Filter = "(*.xls)|*.xls"
            If SaveFileDlg.ShowDialog() = DialogResult.OK Then
                SavePath = SaveFileDlg.FileName
            End If
            SaveFileDlg.Dispose()
            If Trim(SavePath) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            MsfReport.SaveExcel(SavePath, "GIFTCOUPON", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            SqlRet = StartExcel()
            If SqlRet Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' The workbook is opened through late binding, so these calls are resolved at run time
            ' on whatever StartExcel returned.
            SqlRet.Workbooks.Open(SavePath)
            SqlRet.Visible = True
        ElseIf e.KeyCode = Keys.Escape Then
            DataFind = False
            EntMode = 1
            DtpFrDate.Focus()
        End If
    End Sub

    Private Sub MsfReport_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfReport.KeyPress
        ' Every typed character is marked handled so it never reaches the grid's own key handling.
        e.Handled = True
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then CmbParty.Focus() : Exit Sub
        ' F1 reloads the branch list. With a default branch set it now lists that branch first
        ' (Rno 1) and every other active branch after it (Rno 2), unlike Load, which shows only
        ' the default.
        If e.KeyCode = Keys.F1 Then CboBranch = FillListView(CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        If CboBranch.CheckedItems.Count = 0 Then
            ' Leaving with nothing checked asks for confirmation. No returns focus to the list,
            ' and Yes leaves it with the aqua highlight still on.
            If MsgBox("Invalid Branch Selection. Are You Allow", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "J.Doe") = vbNo Then CboBranch.Focus() : Exit Sub
        Else
            BackColorSk(sender, 0)
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub


    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then CboProName.Focus() : Exit Sub
        ' F1 fills the party list with non-deleted customers ordered by name. It passes "ALL", the
        ' text the View filter treats as no customer filter.
        If e.KeyCode = Keys.F1 Then CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' Order by CusName", MainCon, "ALL", 1) : Exit Sub
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProName.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProName.KeyDown
        ' F1 is ignored here; Enter moves on to the sub-product list.
        If e.KeyCode = Keys.F1 Then Exit Sub
        If e.KeyCode = Keys.Enter Then CboSubProName.Focus() : Exit Sub
    End Sub

    Private Sub CboProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSubProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSubProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProName.KeyDown
        If e.KeyCode = Keys.F1 Then Exit Sub
        If e.KeyCode = Keys.Enter Then DtpFrDate.Focus() : Exit Sub
    End Sub

    Private Sub CboSubProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Leave
        BackColorSk(sender, 0)
    End Sub


    ''' <summary>
    ''' Picking a sub-product writes its parent as "ProName`ProCode" into the product box. The
    ''' product filter then covers the sub-product, and the sub-product filter narrows it further.
    ''' </summary>
    Private Sub CboSubProName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubProName.SelectedIndexChanged
        Dim RsPro As SqlClient.SqlDataReader
        ' Text without a backtick carries no code, so no lookup is made.
        If InStr(Trim(CboSubProName.Text), "`", CompareMethod.Text) = 0 Then Exit Sub
        RsPro = SKDATA("Select * from Product where Procode=(select top 1 Procode from SubProduct where subcode=" & Val(Mid(Trim(CboSubProName.Text), InStr(Trim(CboSubProName.Text), "`", CompareMethod.Text) + 1)) & ")", MainCon)
        ' The reader is closed on both paths before any message is shown. An unknown code reports
        ' an invalid sub-product and leaves the product box as it was.
        If RsPro.Read Then
            CboProName.Text = Trim(RsPro("ProName") & "") & "`" & Val(RsPro("ProCode") & "")
            RsPro.Close()
        Else
            RsPro.Close()
            MsgBox("Invalid SubProName")
            Exit Sub
        End If
    End Sub
End Class
