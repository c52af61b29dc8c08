' Builds a sales grid that cross-tabulates sold quantity and weight by weight range for each
' subproduct and vendor. Checked items in the branch, party, product and subproduct lists become
' SQL IN filters. CmdView_Click then runs a SELECT INTO that fills a per-node work table,
' SKSalRep1 followed by Node_ID. Later queries read that table to lay out range columns,
' subproduct and vendor rows, and cell totals, then subtotals and a grand total are added. Key
' handlers on the filter controls move focus and reload dependent lists, and grid keys print the
' grid or export it to Excel.
Imports C1.Win.C1FlexGrid

Public Class FrmSalesReportWeightRange
    ''' <summary>
    ''' r is form-level but serves as a read counter inside CmdView_Click; the final TOTAL row there
    ''' is added only when r is above zero after the sales loop, so it must be reset before that
    ''' loop.
    ''' </summary>
    Dim r As Integer = 0, RowSet As Integer, DataFind As Boolean, StrPass As Boolean, b As String, EntMode As Integer, SkCon As String, StrColumn, StrInsert As String
    Dim BooBranch As Boolean, BooPCounter As Boolean, BooProName As Boolean, BooSubProName As Boolean, BooTagtype As Boolean
    ''' <summary>
    ''' Runs on every activation, so the form is resized to fill MainForm less a margin and other
    ''' windows are minimized each time it regains focus.
    ''' </summary>
    Private Sub FrmSalesReportWeightRange_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = MainForm.Width - 20
        Me.Height = MainForm.Height - 85
        Me.WindowState = FormWindowState.Normal
        Me.Left = 0
        Me.Top = 0
        Call VisibleSep()
    End Sub
    ''' <summary>
    ''' Minimizes every open form except those tagged "mainform" and those whose Name equals this
    ''' form's, so another instance of this same form is left alone too.
    ''' </summary>
    Private Sub VisibleSep()
        Dim FrmTas As Form
        For Each FrmTas In Application.OpenForms
            If (Trim(FrmTas.Tag) <> "mainform") And Trim(FrmTas.Name) <> Me.Name Then
                FrmTas.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    Private Sub FrmSalesReportWeightRange_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.ViewSet()
    End Sub
    ''' <summary>
    ''' Sizes the form, empties the grid to zero rows and columns, and seeds the filters; the two
    ''' dates start at the server date with no time part.
    ''' </summary>
    Private Sub FrmSalesReportWeightRange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = MainForm.Width - 20
        Me.Height = MainForm.Height - 85
        Me.Left = 0
        Me.Top = 0
        Call ButtonColors()
        MsfReport.Clear()
        MsfReport.Cols.Count = 0
        MsfReport.Rows.Count = 0
        Call emp()
        StrToolTip.SetToolTip(MsfReport, "F4 --> Excel Posting")
        DtpFrDate.Value = Format(SERVERDATE, "dd/MMM/yyyy")
        DtpToDate.Value = Format(SERVERDATE, "dd/MMM/yyyy")
        ' The "where 1=2" queries return no rows, so party, product and subproduct lists start
        ' with no database entries until their F1 or Enter handlers reload them.
        CmbParty = FillListView(CmbParty, 550, "select CusName Name,CusCode Code from Customer where 1=2", MainCon, "ALL")
        CboProName = FillListView(CboProName, 550, "select ProName Name,ProCode Code from Product where 1=2", MainCon, "ALL")
        CboSubProName = FillListView(CboSubProName, 550, "select SubProName Name,SubCode Code from SubProduct where 1=2", MainCon, "ALL")
        CboCategory = FillComboBoxNormal(CboCategory, "Select Distinct Category Name from Customer where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y') Order by Name", MainCon, "")
        SkTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' When the DEFAULTBRANCHCODE parameter evaluates to 0, every active branch is listed;
    ''' otherwise only that one branch is loaded.
    ''' </summary>
    Private Sub emp()
        CboBranch = FillListView(CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        ' A single listed branch is pre-checked so CmdView_Click passes its branch check without
        ' user action.
        If CboBranch.Items.Count = 1 Then
            CboBranch.Items(0).Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Paints a vertical gradient bitmap as the button background; pattern 1 fades white to deep
    ''' blue with white text, any other value fades white to light blue with blue text, and the
    ''' initial colours are always overwritten.
    ''' </summary>
    Private Sub DrawcolorButton(ByVal Str As Button, ByVal Pattern As Int32)
        With Str
            Dim MainImage As New Bitmap(.Width, .Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            Dim imgGraphics As Graphics = Graphics.FromImage(MainImage)
            Dim BeginColor As Color = System.Drawing.Color.FromArgb(0, 155, 255)
            Dim EndColor As Color = System.Drawing.Color.FromArgb(0, 155, 255)
            If Pattern = 1 Then
                BeginColor = System.Drawing.Color.FromArgb(255, 255, 255)
                EndColor = System.Drawing.Color.FromArgb(0, 0, 255)
                .ForeColor = System.Drawing.Color.White
            Else
                BeginColor = System.Drawing.Color.FromArgb(255, 255, 255)
                EndColor = System.Drawing.Color.FromArgb(0, 155, 255)
                .ForeColor = System.Drawing.Color.Blue
            End If

            Dim gradientBrush As System.Drawing.Drawing2D.LinearGradientBrush = New Drawing2D.LinearGradientBrush(.DisplayRectangle, BeginColor, EndColor, Drawing2D.LinearGradientMode.Vertical)
            imgGraphics.FillRectangle(gradientBrush, .DisplayRectangle)
            gradientBrush.Dispose()
            imgGraphics.Dispose()
            .BackgroundImage = MainImage
            .Image = Nothing
        End With
    End Sub
    Private Sub ButtonColors()
        DrawcolorButton(CmdView, 0)
        DrawcolorButton(CmdExit, 0)
    End Sub
    ''' <summary>
    ''' MdiParent is set before the form is shown, so it opens inside MainForm.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MdiParent = MainForm
        MainForm.Show()
    End Sub
    ''' <summary>
    ''' Builds the whole report: validates branch and login, turns checked list items into SQL
    ''' filters, creates the work table, then lays out and fills the grid in several passes that
    ''' depend on each other's row and column positions.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        If CboBranch.CheckedItems.Count = 0 Then
            MsgBox("Invalid Branch Selection", MsgBoxStyle.Critical, "T.Ravi")
            Exit Sub
        End If
        ' Composes a server-qualified prefix from ESTIMATESERVER, ESTIMATECODE and the last four
        ' characters of TRANDB; for a TRANDB of "TRN0001", Mid from position 4 of 7 gives "0001",
        ' ending in ".Dbo.".
        Dim ESTIMATESERVER As String = ""
        ESTIMATESERVER = ""
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            ESTIMATESERVER = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(ESTIMATESERVER) <> "" Then
                ESTIMATESERVER = SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & ESTIMATESERVER
                ESTIMATESERVER = ESTIMATESERVER & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If
        If Val(frmSKSUNMAIN.lblusercode.Text) = 0 Then
            MsgBox("Invalid Login Kindly Re_Login")
            Exit Sub
        End If
        Dim REPORTACCESS As Boolean = False
        If SKAccess("SALESREPTOTAL", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = True Then REPORTACCESS = True
        Dim BranchCode As String = "", BranchText As String = ""
        With CboBranch
            ' Each list item's text carries its code after a backtick; for "North`12" InStr
            ' returns 6, Mid from 7 gives "12", and "12," is appended.
            For r As Integer = 0 To .Items.Count - 1
                If .Items(r).Checked = True Then
                    BranchCode = BranchCode & Val(Trim(Mid(.Items(r).Text, InStr(Trim(.Items(r).Text), "`") + 1))) & ","
                End If
            Next
        End With
        ' An empty list means no branch filter; a trailing comma is stripped and the codes become
        ' an IN clause, with BranchCode reused to hold that SQL fragment.
        If Trim(BranchCode) = "" Then

        ElseIf Trim(BranchCode) = "0" Then

        ElseIf Mid(Trim(BranchCode), Len(Trim(BranchCode)), 1) = "," Then
            BranchCode = Mid(RTrim(BranchCode), 1, Len(RTrim(BranchCode)) - 1)
            BranchText = " and isnull(branch,0) in(" & BranchCode & ") "
            BranchCode = " and isnull(D.branch,0) in(" & BranchCode & ") "
        Else

        End If
        Dim StrCondition As String = "", StrTitle As String = "SALES REPORT"
        Dim sql As String
        Dim StrMakerCode As String = ""
        Dim iRow As Integer, iCol As Integer
        Dim Nr As Integer, Nc As Integer, Nrg As Integer, Ncg As Integer
        StrMakerCode = ""

        ' Item 0 is taken to be the ALL entry; when it is checked no vendor filter is built,
        ' otherwise codes of checked items from index 1 onward are collected.
        With CmbParty
            If .Items(0).Checked = False Then
                For iRow = 1 To .Items.Count - 1
                    If .Items(iRow).Checked = True Then
                        StrMakerCode = StrMakerCode & Val(Trim(Mid(.Items(iRow).Text, InStr(Trim(.Items(iRow).Text), "`") + 1))) & ","
                    End If
                Next
            End If
        End With
        If Trim(StrMakerCode) = "" Then
        ElseIf Trim(StrMakerCode) = "0" Then
        ElseIf Mid(Trim(StrMakerCode), Len(Trim(StrMakerCode)), 1) = "," Then
            StrMakerCode = Mid(RTrim(StrMakerCode), 1, Len(RTrim(StrMakerCode)) - 1)
            StrCondition = StrCondition & " and isnull(D.Maker,0) in(" & StrMakerCode & ") "
        Else
        End If
        StrMakerCode = ""
        With CboSubProName
            If .Items(0).Checked = False Then
                For iRow = 1 To .Items.Count - 1
                    If .Items(iRow).Checked = True Then
                        StrMakerCode = StrMakerCode & Val(Trim(Mid(.Items(iRow).Text, InStr(Trim(.Items(iRow).Text), "`") + 1))) & ","
                    End If
                Next
            End If
        End With
        If Trim(StrMakerCode) = "" Then
        ElseIf Trim(StrMakerCode) = "0" Then
        ElseIf Mid(Trim(StrMakerCode), Len(Trim(StrMakerCode)), 1) = "," Then
            StrMakerCode = Mid(RTrim(StrMakerCode), 1, Len(RTrim(StrMakerCode)) - 1)
            StrCondition = StrCondition & " and isnull(D.subcode,0) in (" & StrMakerCode & ") "
        Else
        End If
        StrMakerCode = ""
        With CboProName
            If .Items(0).Checked = False Then
                For iRow = 1 To .Items.Count - 1
                    If .Items(iRow).Checked = True Then
                        StrMakerCode = StrMakerCode & Val(Trim(Mid(.Items(iRow).Text, InStr(Trim(.Items(iRow).Text), "`") + 1))) & ","
                    End If
                Next
            End If
        End With
        If Trim(StrMakerCode) = "" Then
        ElseIf Trim(StrMakerCode) = "0" Then
        ElseIf Mid(Trim(StrMakerCode), Len(Trim(StrMakerCode)), 1) = "," Then
            StrMakerCode = Mid(RTrim(StrMakerCode), 1, Len(RTrim(StrMakerCode)) - 1)
            ' Product choice filters indirectly, keeping sales whose subcode belongs to a
            ' SubProduct row under one of the chosen product codes.
            StrCondition = StrCondition & " and D.subcode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Procode,0) in(" & StrMakerCode & ")) "
        Else
        End If
        ' One row per group of customer, salesman, branch, subproduct, vendor, size, colour, date
        ' and D.Rno, with names looked up by scalar subqueries.
        sql = "select S.ProCode,RDate,Convert(varchar,RDate,103) SalDate,"
        sql = sql & "(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) CusName,TCusCode,"
        sql = sql & "(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.Maker) VendorName,D.Maker,"
        ' RangeCode is chosen by the group's summed weight falling between FromWeight and
        ' ToWeight; a group weighing 12.5 lands in a range of 10 to 20, and Top 1 picks one if
        ' ranges overlap.
        sql = sql & "(select Top 1 RangeCode from " & MAINDB & ".Dbo.RangeMaster where isnull(sum(D.Weight),0) between isnull(FromWeight,0) and isnull(ToWeight,0)) RangeCode,"
        sql = sql & "(select Top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=D.SalesMan) SalesManName,"
        sql = sql & "(select Top 1 ProName from " & MAINDB & ".Dbo.product where ProCode=S.Procode) GroupName,"
        sql = sql & "(Select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where Subcode=D.SubCode) ProductName,"
        sql = sql & "(Select Top 1 SizeValue from " & MAINDB & ".Dbo.SizeMaster where SizeCode=D.SizeCode) SizeName,"
        sql = sql & "(Select Top 1 ColourName from " & MAINDB & ".Dbo.ColourMaster where ColourCode=D.ColourCode) ColourName,"
        sql = sql & "(Select Top 1 Branch from " & MAINDB & ".Dbo.Branch where Branchcode=D.Branch) BranchName,"
        sql = sql & "D.Branch,sum(D.Pieces) Qty,sum(D.Weight) Weight,sum(Amount) Amount,sum(Tax) Tax,sum(Total) Total,D.SubCode,SizeCode,ColourCode,D.SalesMan,CONVERT(VARCHAR(3), DATENAME(MM, D.RDate), 100) + '-' + cast(Year(D.RDate) as CHAR(4)) MonName,month(D.RDate) MonthCode,Year(D.RDate) YearCode "
        ' The Node_ID suffix gives each node its own work table, which every later query in this
        ' method reads.
        sql = sql & " into SKSalRep1" & Trim(Node_ID) & " from " & TRANDB & ".Dbo.sales D "
        sql = sql & " inner join " & MAINDB & ".Dbo.subproduct S on S.SubCode=D.SubCode"
        ' Only rows in the date range, with RecIss equal to 'I' and De not 'Y', are counted.
        sql = sql & " where rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and ISNULL(D.De,'')<>'Y' and RecIss='I' "
        sql = sql & StrCondition
        sql = sql & BranchCode
        sql = sql & " group by D.TCusCode,D.SalesMan,D.Branch,D.SubCode,D.Maker,SizeCode,ColourCode,S.ProCode,RDate,D.Rno"
        sql = sql & " Order by Branch,GroupName,ProductName,SizeName,ColourName,RDate"

        ' SELECT INTO creates the table itself, so the previous copy is cleared first; if creation
        ' fails the method stops before touching the grid.
        Call SKCLEAR("SKSalRep1" & Trim(Node_ID), BackCon)
        If Not SKCREATE(sql, BackCon) Then
            MsgBox("Report Generate Problem Kindly Retry")
            Exit Sub
        End If
        With MsfReport
            Dim CGSCS As CellStyle = .Styles.Add("Yellow")
            CGSCS.BackColor = Color.LightYellow
            Dim CSC As CellStyle = .Styles.Add("Cyan")
            CSC.BackColor = Color.LightCyan
            Dim CFS As CellStyle = .Styles.Add("White")
            CFS.BackColor = Color.White
            Dim CD As CellStyle = .Styles.Add("Blue")
            CD.BackColor = Color.MediumPurple
            Dim CTD As CellStyle = .Styles.Add("Green")
            CTD.BackColor = Color.LightGreen
            Dim CRT As CellStyle = .Styles.Add("Rose")
            CRT.BackColor = Color.MistyRose
            Dim BG As CellStyle = .Styles.Add("Gray")
            BG.BackColor = Color.FromArgb(243, 243, 243)
            Dim OG As CellStyle = .Styles.Add("Orange")
            OG.BackColor = Color.Orange
            ' Layout: rows 0 and 1 are headers; hidden columns 0 and 1 later hold vendor code and
            ' subproduct code for row matching; column 4 holds labels; range columns start at 8.
            .Clear()
            .Rows.Count = 0
            .Rows.Count = 1
            .Cols.Count = 8
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "ProCode"
            .Cols(0).Visible = False
            .Item(.Row, 1) = "SubCode"
            .Cols(1).Visible = False
            .Item(.Row, 2) = "SizeCode"
            .Cols(2).Visible = False
            .Item(.Row, 3) = "ColourCode"
            .Cols(3).Visible = False
            .Item(.Row, 4) = "Range Details"
            .Item(.Row, 5) = "Vendor Name"

            .Cols.Fixed = -1
            .Rows.Count = .Rows.Count + 1

            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "ProCode"
            .Item(.Row, 1) = "SubCode"
            .Item(.Row, 2) = "SizeCode"
            .Item(.Row, 3) = "ColourCode"
            .Item(.Row, 4) = "SubProduct Name"
            .Item(.Row, 5) = "Vendor Name"
            .Item(.Row, 7) = "Colour"
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Cols(7).Visible = False
            .AllowMerging = AllowMergingEnum.Free
            ' Nr is 0, the header row that carries range codes and names; Nr + 1 carries the Qty
            ' and Weight labels.
            Nr = .Rows.Count - 2
            iCol = 0
            sql = "select RangeCode,RangeName,RangeValue,FromWeight,ToWeight "
            sql = sql & " from " & MAINDB & ".Dbo.RangeMaster where isnull(RangeCode,0) in (Select Distinct isnull(RangeCode,0) from SKSalRep1" & Trim(Node_ID) & ")  "
            sql = sql & " Order by RangeValue,FromWeight,ToWeight "
            Dim RS_RangeName As SqlClient.SqlDataReader
            RS_RangeName = SKDATA(sql, BackCon)
            r = 0
            ' Each range adds three columns: a hidden one holding RangeCode in row Nr, then Qty
            ' and Weight columns both titled with RangeName so free merging joins them; two ranges
            ' give columns 8 to 10 and 11 to 13.
            Do While RS_RangeName.Read
                .Cols.Count = .Cols.Count + 1
                .Item(Nr, .Cols.Count - 1) = Trim(RS_RangeName.Item("RangeCode") & "")
                .Cols(.Cols.Count - 1).Visible = False
                .Cols.Count = .Cols.Count + 1
                .Item(Nr, .Cols.Count - 1) = Trim(RS_RangeName.Item("RangeName") & "")
                .Cols(.Cols.Count - 1).TextAlign = TextAlignEnum.CenterCenter
                .Cols.Count = .Cols.Count + 1
                .Item(Nr, .Cols.Count - 1) = Trim(RS_RangeName.Item("RangeName") & "")
                .Cols(.Cols.Count - 1).TextAlign = TextAlignEnum.CenterCenter
                .Rows(Nr).AllowMerging = True
                .Rows(Nr).TextAlign = TextAlignEnum.CenterCenter

                .Item(Nr + 1, .Cols.Count - 2) = "Qty"
                .Item(Nr + 1, .Cols.Count - 1) = "Weight"
                r = r + 1
            Loop
            Ncg = 1

            ' A hidden column plus Total Qty and Total Weight mirror the range triplets; Ncg of 4
            ' keeps the range scan in the fill pass from reaching them.
            .Cols.Count = .Cols.Count + 3
            .Cols(.Cols.Count - 3).Visible = False
            .Item(Nr, .Cols.Count - 2) = "Total"
            .Item(Nr, .Cols.Count - 1) = "Total"
            .Item(Nr + 1, .Cols.Count - 2) = "Qty"
            .Item(Nr + 1, .Cols.Count - 1) = "Weight"
            Ncg = 4

            ' Distinct subproduct and vendor pairs from the work table drive the body rows, sorted
            ' so that all vendors of one subproduct are adjacent.
            sql = "select distinct ProductName Name,SubCode Code,VendorName,Maker from " & BACKDB & ".Dbo.SKSalRep1" & Trim(Node_ID) & " D "
            sql = sql & " where isnull(Subcode,0)<>0 "
            ' These single-value filters apply only when the control's text is neither ALL nor
            ' blank.
            If Trim(CmbParty.Text) <> "ALL" And Trim(CmbParty.Text) <> "" Then
                sql = sql & " and D.Maker = " & Val(Trim(Mid(CmbParty.Text, InStr(CmbParty.Text, "`") + 1))) & " "
            End If
            If Trim(CboBranch.Text) <> "ALL" And Trim(CboBranch.Text) <> "" Then
                sql = sql & " and isnull(D.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "  "
            End If
            sql = sql & " order by Name,Code,VendorName,Maker "
            Dim RS_Sales As SqlClient.SqlDataReader
            RS_Sales = SKDATA(sql, MainCon)
            Dim iRowS As Integer = .Rows.Count
            ' The sentinel marks that no subproduct has been seen yet, so no TOTAL row is emitted
            ' before the first group.
            Dim StrProName As Double = 999999.11545
            r = 0
            ' A change of subproduct code closes the previous group with a yellow TOTAL row, then
            ' opens a green row with the product name; every record adds a vendor row whose column
            ' 0 is the vendor code.
            Do While RS_Sales.Read
                If Val(StrProName) <> Val(RS_Sales.Item("Code") & "") And StrProName <> 999999.11545 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    ' Column 0 is 0 on TOTAL and name rows, so the fill pass, which matches on
                    ' column 0 and column 1, skips them unless a vendor code is 0.
                    .Item(.Row, 0) = 0
                    .Item(.Row, 1) = Val(RS_Sales.Item("Code") & "")
                    .Item(.Row, 4) = "TOTAL"
                    .Item(.Row, 5) = ""
                    .Item(.Row, 6) = ""
                    .Item(.Row, 7) = ""
                    For iCol = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, iCol, CGSCS)
                    Next
                End If
                If Val(StrProName) <> Val(RS_Sales.Item("Code") & "") Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Item(.Row, 0) = 0
                    .Item(.Row, 1) = Val(RS_Sales.Item("Code") & "")
                    .Item(.Row, 4) = Trim(RS_Sales.Item("Name") & "")
                    .Item(.Row, 5) = ""
                    .Item(.Row, 6) = ""
                    .Item(.Row, 7) = ""
                    For iCol = 0 To .Cols.Count - 1
                        .SetCellStyle(.Row, iCol, CTD)
                    Next
                End If
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Val(RS_Sales.Item("Maker") & "")
                .Item(.Row, 1) = Val(RS_Sales.Item("Code") & "")
                .Item(.Row, 4) = Trim(RS_Sales.Item("VendorName") & "")
                .Item(.Row, 5) = Trim(RS_Sales.Item("VendorName") & "")
                .Item(.Row, 6) = ""
                .Item(.Row, 7) = ""

                StrProName = Val(RS_Sales.Item("Code") & "")
                r = r + 1
            Loop

            ' Closes the last group, which the loop never closes because no later code change
            ' follows it.
            If r > 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = 0
                .Item(.Row, 1) = Val(StrProName)
                .Item(.Row, 4) = "TOTAL"
                .Item(.Row, 5) = ""
                .Item(.Row, 6) = ""
                .Item(.Row, 7) = ""
            End If
            ' Sums quantity and weight per range, subproduct and vendor from the work table for
            ' placement into the grid.
            sql = "select ProductName,sum(D.Qty) Qty,sum(Weight) Weight,SubCode,RangeCode,VendorName,Maker "
            sql = sql & " from SKSalRep1" & Trim(Node_ID) & " D "
            sql = sql & " group by RangeCode,SubCode,ProductName,VendorName,Maker"
            sql = sql & " Order by ProductName,SubCode,VendorName,Maker,RangeCode"
            Dim RS_Resalerep As SqlClient.SqlDataReader
            RS_Resalerep = SKDATA(sql, BackCon)
            Do While RS_Resalerep.Read
                ' Scans body rows from iRowS for the row whose hidden codes match, then finds the
                ' range triplet whose hidden code matches RangeCode and adds into its Qty and
                ' Weight cells and into the row totals.
                For Nrg = iRowS To .Rows.Count - 1
                    If Val(.Item(Nrg, 1) & "") = Val(RS_Resalerep.Item("SubCode") & "") And Val(.Item(Nrg, 0) & "") = Val(RS_Resalerep.Item("Maker") & "") Then
                        ' With 17 columns and Ncg 4, Nc runs to 13 and visits 8 and 11; the manual
                        ' Nc + 2 plus Next's step of 1 makes a stride of 3.
                        For Nc = 8 To .Cols.Count - Ncg
                            If Val(Trim(.Item(Nr, Nc) & "")) = Val(Trim(RS_Resalerep.Item("RangeCode") & "")) Then
                                .Item(Nrg, Nc + 1) = Val(.Item(Nrg, Nc + 1) & "") + Val(RS_Resalerep.Item("Qty") & "")
                                .Item(Nrg, Nc + 2) = Format(Val(.Item(Nrg, Nc + 2) & "") + Val(RS_Resalerep.Item("Weight") & ""), "0.000")
                                ' The trailing blank column is not added until later, so
                                ' Cols.Count - 2 and Cols.Count - 1 are still the Total Qty and
                                ' Total Weight columns here.
                                .Item(Nrg, .Cols.Count - 2) = Val(.Item(Nrg, .Cols.Count - 2) & "") + Val(RS_Resalerep.Item("Qty") & "")
                                .Item(Nrg, .Cols.Count - 1) = Format(Val(.Item(Nrg, .Cols.Count - 1) & "") + Val(RS_Resalerep.Item("Weight") & ""), "0.000")
                            End If
                            Nc = Nc + 2
                        Next
                    End If
                Next
            Loop

            ' The grand total row is the last row, and .Row stays on it for the summing pass
            ' below.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Item(.Row, 4) = "GRAND TOTAL"
            For iCol = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, iCol, CSC)
            Next

            For iCol = 0 To .Cols.Count - 1
                .SetCellStyle(0, iCol, BG)
                .SetCellStyle(1, iCol, BG)
            Next
            ' Subtotal pass: each TOTAL row receives the sums of rows May through i - 2. Columns
            ' are chosen by their row 1 label, so hidden code columns, whose row 1 is empty, are
            ' skipped.
            Nc = 2

            Dim i As Integer = 2
            Dim May As Integer = 2
MayLoop:
            ' On the first entry i is 2, so the range is empty; a header at row 2, vendors at rows
            ' 3 and 4 and TOTAL at row 5 give May = 2 and i = 6, summing rows 2 to 4 into row 5.
            For L As Integer = May To i - 2
                For Nc = 8 To .Cols.Count - 1
                    If UCase(Trim(.Item(1, Nc) & "")) = "QTY" Then
                        .Item(i - 1, Nc) = Val(.Item(i - 1, Nc) & "") + Val(.Item(L, Nc) & "")
                    ElseIf UCase(Trim(.Item(1, Nc) & "")) = "WEIGHT" Then
                        .Item(i - 1, Nc) = Format(Val(.Item(i - 1, Nc) & "") + Val(.Item(L, Nc) & ""), "0.000")
                    End If
                Next
            Next
            ' Finds the next TOTAL row from i, sets up the range before it and jumps back; the
            ' jumps stop when no TOTAL row remains.
            For Nrg = i To .Rows.Count - 1
                If (UCase(Trim(.Item(Nrg, 4) & "")) = "TOTAL") Then
                    May = i
                    i = Nrg + 1
                    GoTo MayLoop
                End If
            Next

            ' The grand total adds only the TOTAL rows, stopping one row short so it never adds
            ' itself; it writes to .Row, still the grand total row.
            For Nrg = 2 To .Rows.Count - 2
                For Nc = 8 To .Cols.Count - 1
                    If (UCase(Trim(.Item(Nrg, 4) & "")) = "TOTAL") Then
                        If UCase(Trim(.Item(1, Nc) & "")) = "QTY" Then
                            .Item(.Row, Nc) = Val(.Item(.Row, Nc) & "") + Val(.Item(Nrg, Nc) & "")
                        ElseIf UCase(Trim(.Item(1, Nc) & "")) = "WEIGHT" Then
                            .Item(.Row, Nc) = Format(Val(.Item(.Row, Nc) & "") + Val(.Item(Nrg, Nc) & ""), "0.000")
                        End If
                    End If
                Next
            Next
            ' A blank trailing column is added, so PrintGrid's ExtendLastCol stretches that column
            ' rather than Total Weight.
            .Cols.Count = .Cols.Count + 1
            .AutoSizeCols()
        End With
    End Sub

    ''' <summary>
    ''' Late-bound so any control can be passed; aqua marks the focused filter and white restores
    ''' it.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Int32)
        If Pattern = 1 Then
            Str.backcolor = System.Drawing.Color.Aqua
        Else
            Str.backcolor = System.Drawing.Color.White
        End If
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = 13 Then CmdView.Focus()
    End Sub
    ''' <summary>
    ''' Ends the whole application at once when MainForm's from-date is later than its to-date.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If (MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value) Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
    ''' <summary>
    ''' Ctrl+P previews and prints with a title built from checked branch names; F4 exports to
    ''' Excel; Escape returns focus to the from date.
    ''' </summary>
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim tempRange As String = ""
            Dim StrPrintForBra As String = ""
            With CboBranch
                For r As Integer = 0 To .Items.Count - 1
                    If .Items(r).Checked = True Then
                        ' Takes the name before the backtick, so "North`12" contributes "North".
                        StrPrintForBra = StrPrintForBra & Trim(Mid(.Items(r).Text, 1, InStr(Trim(.Items(r).Text), "`") - 1)) & ","
                    End If
                Next
            End With
            If Trim(StrPrintForBra) = "" Then

            ElseIf Trim(StrPrintForBra) = "0" Then

            ElseIf Mid(Trim(StrPrintForBra), Len(Trim(StrPrintForBra)), 1) = "," Then
                StrPrintForBra = Mid(RTrim(StrPrintForBra), 1, Len(RTrim(StrPrintForBra)) - 1)
                StrPrintForBra = " Branch : " & StrPrintForBra
            Else

            End If
            ' With no branch checked the title reads ALL BRANCH.
            If Trim(StrPrintForBra) = "" Then StrPrintForBra = "ALL BRANCH"
            tempRange = "SALES SUMMARY [" & StrPrintForBra & "] Date " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            MsfReport.PrintGrid("SALESSUMMARY", PrintGridFlags.ExtendLastCol Or PrintGridFlags.FitToPage Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog, tempRange, "" & vbTab & vbTab & "Page {0} of {1}")

        ElseIf e.KeyCode = Keys.F4 Then
            ' No is the default button and saves a plain .xls, then opens it through late-bound
            ' Excel; Yes calls FlexGridToExcelColor instead.
            If MsgBox("POSTING WITH SAME FORMAT (IT IS TOO LONG TIME) ", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "T.Ravi") = MsgBoxResult.No Then
                Dim SnewFile As New SaveFileDialog
                Dim TempDocNoPass As String = "", ObjExcel As Object
                SnewFile.Filter = "(*.xls)|*.xls"
                If SnewFile.ShowDialog() = DialogResult.OK Then
                    TempDocNoPass = SnewFile.FileName
                End If
                SnewFile.Dispose()
                ' A cancelled save dialog leaves the file name blank, and the export stops here.
                If Trim(TempDocNoPass) = "" Then MsgBox("InValid File") : Exit Sub
                MsfReport.SaveExcel(TempDocNoPass, "CUSTOMERCOMPAREREPORT", FileFlags.IncludeFixedCells)
                ObjExcel = StartExcel()
                If ObjExcel Is Nothing Then MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical) : Exit Sub
                ObjExcel.Workbooks.Open(TempDocNoPass)
                ObjExcel.Visible = True
            Else
                Call FlexGridToExcelColor(MsfReport)
            End If

        ElseIf e.KeyCode = Keys.Escape Then
            DataFind = False
            EntMode = 1
            DtpFrDate.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Swallowing every key press keeps typed characters out of the grid cells.
    ''' </summary>
    Private Sub MsfReport_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfReport.KeyPress
        e.Handled = True
    End Sub
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = 13 Then DtpToDate.Focus()
    End Sub
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = 13 Then
            CboProName.Focus()
            Exit Sub
        ElseIf e.KeyCode = Keys.F1 Then      'F1 for Generate
            ' F1 reloads all active branches, placing the default branch first with Rno 1 and the
            ' rest with Rno 2, unlike the load-time list, which holds only the default branch.
            CboBranch = FillListView(CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Leaving with nothing checked asks for confirmation; No returns focus here, while Yes lets
    ''' focus move on, though CmdView_Click still refuses to run.
    ''' </summary>
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        If CboBranch.CheckedItems.Count = 0 Then
            If MsgBox("Invalid Branch Selection. Are You Allow", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "T.Ravi") = MsgBoxResult.No Then
                CboBranch.Focus()
            End If
        Else
            BackColorSk(sender, 0)
        End If
    End Sub
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
    Private Sub CboCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = 13 Then
            ' Enter reloads parties that have an account head, limited to the chosen category when
            ' one is typed, with single quotes doubled for SQL, then moves focus to the party
            ' list.
            CmbParty = FillListView(CmbParty, 550, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "'") & " Order By B.CusName", TranCon, "ALL")
            CmbParty.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the category list with the same query used at load time.
            CboCategory = FillComboBoxNormal(CboCategory, "Select Distinct Category Name from Customer where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y') Order by Name", MainCon, "")
        End If
    End Sub
    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = 13 Then
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the party list with the same category-filtered query that Enter on the
            ' category box uses.
            CmbParty = FillListView(CmbParty, 550, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "'") & " Order By B.CusName", TranCon, "ALL")
        End If
    End Sub
    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboSubProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' F1 reloads active subproducts, limited to the checked products when there are any; Enter
    ''' moves focus to the from date.
    ''' </summary>
    Private Sub CboSubProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProName.KeyDown
        If e.KeyCode = Keys.F1 Then
            Dim sql As String = "", Str_Procode As String = ""
            sql = "Select Distinct SubProName Name,SubCode Code from SubProduct where isnull(active,'')<>'N' "
            With CboProName
                ' Every checked item is included, starting at index 0.
                For r As Integer = 0 To .Items.Count - 1
                    If .Items(r).Checked = True Then
                        Str_Procode = Str_Procode & Val(Trim(Mid(.Items(r).Text, InStr(Trim(.Items(r).Text), "`") + 1))) & ","
                    End If
                Next
            End With
            If Trim(Str_Procode) = "" Then
            ElseIf Trim(Str_Procode) = "0" Then
            ElseIf Mid(Trim(Str_Procode), Len(Trim(Str_Procode)), 1) = "," Then
                Str_Procode = Mid(RTrim(Str_Procode), 1, Len(RTrim(Str_Procode)) - 1)
                sql = sql & " and isnull(Procode,0) in(" & Str_Procode & ") "
            Else

            End If
            sql = sql & " Order by Name"
            CboSubProName = FillListView(CboSubProName, 550, sql, MainCon, "ALL")
            Exit Sub
        ElseIf e.KeyCode = 13 Then
            DtpFrDate.Focus()
        End If
    End Sub
    Private Sub CboSubProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProName.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProName.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 loads all products, then sends F4 to the focused control.
            CboProName = FillListView(CboProName, 550, "select ProName Name, ProCode Code from Product Order By Name", MainCon, "ALL")
            SendKeys.Send("{F4}")
            Exit Sub
        ElseIf e.KeyCode = 13 Then
            ' Enter reloads the subproduct list for the checked products, then moves focus to it,
            ' so the subproduct choices follow the product choice.
            Dim sql As String = "", Str_Procode As String = ""
            sql = "Select Distinct SubProName Name,SubCode Code from SubProduct where isnull(active,'')<>'N' "
            With CboProName
                For r As Integer = 0 To .Items.Count - 1
                    If .Items(r).Checked = True Then
                        Str_Procode = Str_Procode & Val(Trim(Mid(.Items(r).Text, InStr(Trim(.Items(r).Text), "`") + 1))) & ","
                    End If
                Next
            End With
            If Trim(Str_Procode) = "" Then
            ElseIf Trim(Str_Procode) = "0" Then
            ElseIf Mid(Trim(Str_Procode), Len(Trim(Str_Procode)), 1) = "," Then
                Str_Procode = Mid(RTrim(Str_Procode), 1, Len(RTrim(Str_Procode)) - 1)
                sql = sql & " and isnull(Procode,0) in(" & Str_Procode & ") "
            Else

            End If
            sql = sql & " Order by Name"
            CboSubProName = FillListView(CboSubProName, 550, sql, MainCon, "ALL")
            CboSubProName.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub CboProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProName.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
