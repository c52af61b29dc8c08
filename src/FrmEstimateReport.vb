' Builds an estimate report from the estimate table and shows it in the MsfReport grid.
' CmdView_Click copies the rows that match the chosen dates, metal, branch, cash counter and
' billed state into a per-node scratch table with SELECT ... INTO. It then reads that table back
' with header and per-metal total rows added and binds the result to the grid. Each row carries an
' Sno band number, which both orders the result and picks the row's colour. From the grid, Ctrl+P
' prints and F4 exports to Excel; RecPrint instead writes grid rows to a text file and sends it to
' the printer through a batch file.
Imports ADODB
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Object
Imports System.IO
Public Class FrmEstimateReport
    Dim StrColumn As String
    Dim StrInsert As String
    Dim HoCon As Boolean
    Dim Saved As Boolean
    Dim SavCode, FinanceCode As Double
    Dim r As Integer = 0
    Dim PrintName As String
    Dim LineCount As Integer
    Dim Currow As Integer
    Dim PagNo As Integer
    Dim tcuscode, cuspurity As Double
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
    Dim CAmt, CWt, CTotAmt, CTotWt As Double
    Dim DAmt, DWt, DTotAmt, DTotWt As Double
    Dim SavingsAllow, LoanAllow, DepositAllow, FinanceAllow As Boolean
    ''' <summary>
    ''' The global MainForm must exist before this form is built, because the constructor attaches
    ''' this form to it as an MDI child and shows it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    ''' <summary>
    ''' Minimises every open form except this one and any form whose Tag trims to "mainform", so
    ''' only the report and the main window stay in view.
    ''' </summary>
    Private Sub VisibleSep()
        Dim f As Form
        For Each f In Application.OpenForms
            If Trim(f.Tag) <> "mainform" And Trim(f.Name) <> Me.Name Then
                f.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    ''' <summary>
    ''' Works in two SQL steps. First the filtered estimate rows are copied into
    ''' PURESTDET&lt;Node_ID&gt;. Then that table is read back with header, detail and total bands,
    ''' bound to the grid and coloured by band.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' Val of an empty or non-numeric user code is 0, so the report will not run until a user
        ' code is present.
        If Val(frmSKSUNMAIN.lblusercode.Text) = 0 Then
            MsgBox("Invalid Login Kindly Re_Login")
            Exit Sub
        End If

        Dim AlBs As String
        Dim Al As String
        Dim Addsel As String
        Addsel = ""
        Dim Node As String
        Node = ""
        ' Adds the cash-counter filter, doubling any quote in the text so it stays a valid SQL
        ' literal; for example A'1 becomes 'A''1'. Node is appended to both halves of every pass.
        If Trim(CboCashCounter.Text) <> "" Then
            Node = " and D.Node_ID='" & Replace(Trim(CboCashCounter.Text), "'", "''") & "' "
        End If

        Dim Bs As String
        Bs = ""
        Dim Fino As String
        Dim ChkFino As String
        Dim RepAc As String
        Dim RepPur As String
        Dim RepSTK As String
        Dim RepChi As String
        Bs = ""
        Fino = ""
        Dim J As Integer
        Dim PurBs As String
        Dim Pur As String
        PurBs = ""
        Pur = ""
        J = 0
        Dim JJ As Integer
        Dim SumAl(100) As String

        JJ = 0
        ' The branch text holds a numeric code after a backtick, and Val(Mid(...)) reads it. For
        ' "Main`3", InStr gives 5, Mid starts at 6 and the code is 3. With no backtick InStr is 0,
        ' Mid returns the whole text, and Val of text that starts with letters is 0. A second pass
        ' (JJ=1) is set up only when no positive code is found, COMPCODE is one of the listed
        ' codes and Fino is not empty.
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
        Else
            If UCase(Trim(COMPCODE)) = "SRR83" Or UCase(Trim(COMPCODE)) = "SRRL0" Or UCase(Trim(COMPCODE)) = "SRRG0" _
            Or UCase(Trim(COMPCODE)) = "MMMMM" Or UCase(Trim(COMPCODE)) = "IIIII" Or UCase(Trim(COMPCODE)) = "RRRRR" _
            Or UCase(Trim(COMPCODE)) = "JJJJJ" Or UCase(Trim(COMPCODE)) = "NNNNN" Or UCase(Trim(COMPCODE)) = "SRRQ0" _
            Or UCase(Trim(COMPCODE)) = "SRRE0" Or UCase(Trim(COMPCODE)) = "DDDDD" Or UCase(Trim(COMPCODE)) = "KKKKK" Then
                If Trim(Fino) <> "" Then
                    JJ = 1
                End If
            End If
        End If

        ChkFino = ""
        Bs = ""
        ' The billed choice is folded into Node, which both halves below append. With Billed
        ' checked, the unbilled half (RefNo=0) contradicts it and returns no rows; with Without
        ' Billed, the billed half returns none; with neither option, both halves contribute.
        If RadioBilled.Checked = True Then
            Node = Node & " and isnull(D.RefNo,0)<>0 "
        ElseIf RadioWOBilled.Checked = True Then
            Node = Node & " and isnull(D.RefNo,0)=0 "
        End If

        ' Each pass adds a billed half and an unbilled half, joined by UNION ALL. SumAl(J) is
        ' prefixed to the estimate table name: empty on pass 0 and Fino on pass 1. Only pass 0
        ' carries the INTO clause, because SQL Server takes INTO from the first SELECT of a UNION
        ' and creates the table from the combined rows.
        For J = 0 To JJ
            SumAl(J) = ""
            If J = 1 Then
                SumAl(J) = Fino
            End If
            ' Joins pass 1 onto pass 0; on pass 0 Bs is still empty, so nothing is added.
            If Trim(Bs) <> "" Then Bs = Bs & " union all "

            ' Sales reads issue rows (RecIss='I') and takes Details from SubProduct by SubCode;
            ' otherwise it reads receipt rows (RecIss='R') and takes Details from StockType by
            ' ProCode. Rows with de='Y' are left out in both cases.
            If RadioSales.Checked = True Then
                ' This column list fixes the scratch table's layout. The later report query
                ' selects * from that table and lines its columns up by position with the named
                ' columns of the header and total rows, so any change here must be matched in
                ' those selects.
                Bs = Bs & " select RefNo,RecIssNo,Branch,(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MEtalCode=D.Metal) Metals,Metal,EstDate,EstNo,BillType,(Select top 1 SubProName from " & _
                MAINDB & ".Dbo.SubProduct where SubCode=d.SubCode) Details,Remarks,Pieces,GrsWeight,LessWeight,NetWeight,Purity,PureWeight,Wastage," & _
                "Rate,Amount,Tax,Total,ProCode,SubCode,UpDated,UpTime,UpStaff,SalesMan,Node_ID,StoneLine,GRate,SRate " & _
                IIf(J = 0, " into " & RepTranDB & ".Dbo.PURESTDET" & Trim(Node_ID) & " ", "") & _
                " from " & SumAl(J) & "estimate d" & _
                " where ISNULL(RefNo,0)<>0 and RecIss='I' and isnull(de,'')<>'Y' "
            Else
                Bs = Bs & " select RefNo,RecIssNo,Branch,(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MEtalCode=D.Metal) Metals,Metal,EstDate,EstNo,BillType,(Select top 1 StockType from " & _
                MAINDB & ".Dbo.StockType where StockTypeCode=d.ProCode) Details,Remarks,Pieces,GrsWeight,LessWeight,NetWeight,Purity,PureWeight,Wastage," & _
                "Rate,Amount,Tax,Total,ProCode,SubCode,UpDated,UpTime,UpStaff,SalesMan,Node_ID,StoneLine,GRate,SRate " & _
                IIf(J = 0, " into " & RepTranDB & ".Dbo.PURESTDET" & Trim(Node_ID) & " ", "") & _
                " from " & SumAl(J) & "estimate d" & _
                " where ISNULL(RefNo,0)<>0 and RecIss='R' and isnull(de,'')<>'Y' "
            End If
            ' Both bounds are inclusive. The dates go to the server as text in
            ' day/abbreviated-month/year form, which the server parses as dates.
            Bs = Bs & " and D.EstDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

            ' The metal name is turned into its code by a subquery. If no metal has that name, the
            ' subquery yields NULL and the comparison matches no rows.
            If Trim(CboMetal.Text) <> "" Then
                Bs = Bs & " and D.Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
            End If


            If Trim(CboBranch.Text) <> "" Then
                ' The branch filter is added only when a positive code follows the backtick. Rows
                ' with a NULL branch compare as 0 through isnull, so they never match a chosen
                ' branch.
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    Bs = Bs & " and isnull(D.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
                End If
            End If

            Bs = Bs & Node


            'Estimates not yet billed
            Bs = Bs & " union all"

            ' The unbilled half uses the same columns and filters as the billed half but requires
            ' RefNo to be null or zero. It never has an INTO clause, because the first SELECT
            ' already names the target table.
            If RadioSales.Checked = True Then
                Bs = Bs & " select RefNo,RecIssNo,Branch,(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MEtalCode=D.Metal) Metals,Metal,EstDate,EstNo,BillType,(Select top 1 SubProName from " & _
                MAINDB & ".Dbo.SubProduct where SubCode=d.SubCode) Details,Remarks,Pieces,GrsWeight,LessWeight,NetWeight,Purity,PureWeight,Wastage," & _
                "Rate,Amount,Tax,Total,ProCode,SubCode,UpDated,UpTime,UpStaff,SalesMan,Node_ID,StoneLine,GRate,SRate" & _
                " from " & SumAl(J) & "estimate d" & _
                " where ISNULL(RefNo,0)=0 and RecIss='I' and isnull(de,'')<>'Y' "
            Else
                Bs = Bs & " select RefNo,RecIssNo,Branch,(select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MEtalCode=D.Metal) Metals,Metal,EstDate,EstNo,BillType,(Select top 1 StockType from " & _
                MAINDB & ".Dbo.StockType where StockTypeCode=d.ProCode) Details,Remarks,Pieces,GrsWeight,LessWeight,NetWeight,Purity,PureWeight,Wastage," & _
                "Rate,Amount,Tax,Total,ProCode,SubCode,UpDated,UpTime,UpStaff,SalesMan,Node_ID,StoneLine,GRate,SRate" & _
                " from " & SumAl(J) & "estimate d" & _
                " where ISNULL(RefNo,0)=0 and RecIss='R' and isnull(de,'')<>'Y' "
            End If
            Bs = Bs & " and D.EstDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

            If Trim(CboBranch.Text) <> "" Then
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    Bs = Bs & " and isnull(D.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboMetal.Text) <> "" Then
                Bs = Bs & " and D.Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
            End If

            ' Node goes last so that its cash-counter and billed conditions also restrict this
            ' half.
            Bs = Bs & Node

        Next
        ' SELECT ... INTO fails when the target table already exists, so the per-node table name
        ' is passed to SKCLEAR on the report connection before SKCREATE runs the built statement
        ' on TranCon. Different Node_ID values use different scratch tables.
        SKCLEAR("PURESTDET" & Trim(Node_ID), RepTranCon)
        SKCREATE(Bs, TranCon)

        Dim SqlCon As SqlConnection
        SqlCon = New SqlConnection()
        ' The report query names PURESTDET<Node_ID> without a database prefix, so RepTranStr must
        ' open the database that RepTranDB names in the INTO clause.
        SqlCon.ConnectionString = RepTranStr


        SqlCon.Open()

        Dim Sqlda As SqlDataAdapter
        Dim Ds As DataSet
        ' The three branches differ only in which Sno bands the query builds. The grid setup and
        ' colouring after each Fill are the same in all three.
        If RadioBilled.Checked = True Then
            ' Band 10 is a single header row labelled Billed. An aggregate without GROUP BY
            ' returns a row even when nothing matched, so the header still appears, with a NULL
            ' date, on an empty report.
            Bs = " Select 10 Sno,Null Dates,Null RefNo,Null RecIssNo,Null Branch,Null Metals,Null Metal,MIN(EstDate) EstDate,Null EstNo,Null BillType,'Billed' Details,Null Remarks,Null Pieces,Null GrsWeight,Null LessWeight,Null NetWeight,Null Purity,Null PureWeight,Null Wastage,Null Rate,Null Amount,Null Tax,Null Total,Null Procode,Null SubCode,Null UpDated,Null UpTime,Null UpStaff,Null SalesMan,Null Node_ID,Null StoneLine,Null GRate,Null SRate from PURESTDET" & Trim(Node_ID) & " where ISNULL(refNo,0)<>0"
            Bs = Bs & " union all"
            ' Band 11 gives the detail rows. Dates is EstDate as text in style 103 (dd/mm/yyyy),
            ' followed by every scratch column in table order.
            Bs = Bs & " select 11 Sno,CONVERT(varchar,EstDate,103),* from PURESTDET" & Trim(Node_ID) & " where ISNULL(refNo,0)<>0"
            Bs = Bs & " union all"
            ' Band 99 gives one total row per metal, summing pieces, weights, wastage, amount, tax
            ' and total. Purity and the rates are left NULL.
            Bs = Bs & " select 99 Sno,Null Dates,Null RefNo,Null RecIssNo,Null Branch,Metals,Metal,Max(EstDate) EstDate,Null EstNo,Null BillType,"
            Bs = Bs & " 'Total' Details,Null Remarks,sum(Pieces),sum(GrsWeight),sum(LessWeight),sum(NetWeight),Null Purity,sum(PureWeight),"
            Bs = Bs & " sum(Wastage),Null Rate,sum(Amount),sum(Tax),sum(Total),Null Procode,Null SubCode,Null UpDated,Null UpTime,Null UpStaff,"
            Bs = Bs & " Null SalesMan,Null Node_ID,Null StoneLine,Null GRate,Null SRate from PURESTDET" & Trim(Node_ID) & " where ISNULL(refNo,0)<>0"
            Bs = Bs & " group by Metals,Metal"
            ' Sorting by Sno first puts the header, then the details, then the totals. Within a
            ' band, rows go by date and estimate number. The result's column names come from the
            ' first SELECT, which is why Sno, EstDate and EstNo can be used here.
            Bs = Bs & " Order by Sno,EstDate,EstNo"
            Sqlda = New SqlDataAdapter(Bs, SqlCon)
            Ds = New DataSet
            ' The DataSet table name includes Node_ID, and the binding below looks the table up by
            ' the same name.
            Sqlda.Fill(Ds, "SKPurEstDetails" & Node_ID)


            MsfReport.DataSource = Nothing
            ' Clearing DataSource first unbinds the previous result before the new table is
            ' attached.
            MsfReport.DataSource = Ds.Tables("SKPurEstDetails" & Node_ID)
            ' Columns are hidden by position, so these indexes depend on the query's column order.
            ' Every column from index 23 to the end is hidden as well.
            MsfReport.Cols(0).Visible = False
            MsfReport.Cols(2).Visible = False
            MsfReport.Cols(4).Visible = False
            MsfReport.Cols(6).Visible = False
            MsfReport.Cols(7).Visible = False
            For j = 23 To MsfReport.Cols.Count - 1
                MsfReport.Cols(j).Visible = False
            Next

            Dim Style As C1.Win.C1FlexGrid.CellStyle = Nothing

            ' The named styles are added to the grid on each run of the report. Only the colour
            ' styles used in the loop below are applied to cells.
            Style = MsfReport.Styles.Add("SmallFont")
            Style.Font = Label4.Font
            Style.ForeColor = Label4.ForeColor

            Dim Style1 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style1 = MsfReport.Styles.Add("bigFont")
            Style1.Font = Label1.Font
            Style1.ForeColor = Label1.ForeColor

            Dim Style5 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style5 = MsfReport.Styles.Add("CLeft")
            Style5.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

            Dim Style4 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style4 = MsfReport.Styles.Add("CCenter")
            Style4.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

            Dim Style8 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style8 = MsfReport.Styles.Add("CRight")
            Style8.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

            Dim Style06 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style06 = MsfReport.Styles.Add("Yellow")
            Style06.BackColor = Color.Yellow

            Dim Style07 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style07 = MsfReport.Styles.Add("Cyan")
            Style07.BackColor = Color.Cyan

            Dim Style08 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style08 = MsfReport.Styles.Add("White")
            Style08.BackColor = Color.White


            Dim Style6 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style6 = MsfReport.Styles.Add("Blue")
            Style6.BackColor = Color.MediumPurple

            Dim Style10 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style10 = MsfReport.Styles.Add("Green")
            Style10.BackColor = Color.LimeGreen

            Dim Style9 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style9 = MsfReport.Styles.Add("Rose")
            Style9.BackColor = Color.LightPink

            Dim Style07Gray As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style07Gray = MsfReport.Styles.Add("Gray")
            Style07Gray.BackColor = Color.LightGray

            Dim Style12 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style12 = MsfReport.Styles.Add("Orange")
            Style12.BackColor = Color.Red

            Dim PageRow As Integer
            ' Colours whole rows by Sno: header bands 10 and 100 are green, section totals 99 and
            ' 999 are pink, and grand totals 9999 are cyan. Detail bands 11 and 101 match no case
            ' and keep the grid default. Row 0 is the fixed header row, so the loop starts at 1.
            For I = 1 To MsfReport.Rows.Count - 1
                If Val(MsfReport.Item(I, "Sno") & "") = 5 Then
                    For J = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(I, J, Style9)
                    Next
                ElseIf Val(MsfReport.Item(I, "Sno") & "") = 4 Then
                    For J = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(I, J, Style07)
                    Next
                ElseIf Val(MsfReport.Item(I, "Sno") & "") = 2 Then
                    For J = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(I, J, Style07Gray)
                    Next
                ElseIf Val(MsfReport.Item(I, "Sno") & "") = 1 Then
                    For J = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(I, J, Style06)
                    Next
                ElseIf Val(MsfReport.Item(I, "Sno") & "") = 0 Or Val(MsfReport.Item(I, "Sno") & "") = 10 Or Val(MsfReport.Item(I, "Sno") & "") = 100 Then
                    For J = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(I, J, Style10)
                    Next
                ElseIf Val(MsfReport.Item(I, "Sno") & "") = 99 Or Val(MsfReport.Item(I, "Sno") & "") = 999 Then
                    For J = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(I, J, Style9)
                    Next
                ElseIf Val(MsfReport.Item(I, "Sno") & "") = 9999 Then
                    For J = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(I, J, Style07)
                    Next
                End If
            Next
        ElseIf RadioWOBilled.Checked = True Then
            ' Without Billed mirrors the billed query with band 100 (a "With Out Billed" header),
            ' band 101 (details) and band 999 (per-metal totals), all over rows whose RefNo is
            ' null or zero.
            Bs = " select 100 Sno,Null Dates,Null RefNo,Null RecIssNo,Null Branch,Null Metals,Null Metal,MIN(EstDate) EstDate,Null EstNo,Null BillType,'With Out Billed' Details,Null Remarks,Null Pieces,Null GrsWeight,Null LessWeight,Null NetWeight,Null Purity,Null PureWeight,Null Wastage,Null Rate,Null Amount,Null Tax,Null Total,Null Procode,Null SubCode,Null UpDated,Null UpTime,Null UpStaff,Null SalesMan,Null Node_ID,Null StoneLine,Null GRate,Null SRate from PURESTDET" & Trim(Node_ID) & " where ISNULL(refNo,0)=0"
            Bs = Bs & " union all"
            Bs = Bs & " select 101 Sno,CONVERT(varchar,EstDate,103),* from PURESTDET" & Trim(Node_ID) & " where ISNULL(refNo,0)=0"
            Bs = Bs & " union all"
            Bs = Bs & " select 999 Sno,Null Dates,Null RefNo,Null RecIssNo,Null Branch,Metals,Metal,Max(EstDate) EstDate,Null EstNo,Null BillType,"
            Bs = Bs & " 'Total' Details,Null Remarks,sum(Pieces),sum(GrsWeight),sum(LessWeight),sum(NetWeight),Null Purity,sum(PureWeight),"
            Bs = Bs & " sum(Wastage),Null Rate,sum(Amount),sum(Tax),sum(Total),Null Procode,Null SubCode,Null UpDated,Null UpTime,Null UpStaff,"
            Bs = Bs & " Null SalesMan,Null Node_ID,Null StoneLine,Null GRate,Null SRate from PURESTDET" & Trim(Node_ID) & " where ISNULL(refNo,0)=0"
            Bs = Bs & " group by Metals,Metal"
            Bs = Bs & " Order by Sno,EstDate,EstNo"
            Sqlda = New SqlDataAdapter(Bs, SqlCon)
            Ds = New DataSet
            Sqlda.Fill(Ds, "SKPurEstDetails" & Node_ID)


            MsfReport.DataSource = Nothing
            MsfReport.DataSource = Ds.Tables("SKPurEstDetails" & Node_ID)
            MsfReport.Cols(0).Visible = False
            MsfReport.Cols(2).Visible = False
            MsfReport.Cols(4).Visible = False
            MsfReport.Cols(6).Visible = False
            MsfReport.Cols(7).Visible = False
            For j = 23 To MsfReport.Cols.Count - 1
                MsfReport.Cols(j).Visible = False
            Next

            Dim Style As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style = MsfReport.Styles.Add("SmallFont")
            Style.Font = Label4.Font
            Style.ForeColor = Label4.ForeColor

            Dim Style1 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style1 = MsfReport.Styles.Add("bigFont")
            Style1.Font = Label1.Font
            Style1.ForeColor = Label1.ForeColor

            Dim Style5 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style5 = MsfReport.Styles.Add("CLeft")
            Style5.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

            Dim Style4 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style4 = MsfReport.Styles.Add("CCenter")
            Style4.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

            Dim Style8 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style8 = MsfReport.Styles.Add("CRight")
            Style8.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

            Dim Style06 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style06 = MsfReport.Styles.Add("Yellow")
            Style06.BackColor = Color.Yellow

            Dim Style07 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style07 = MsfReport.Styles.Add("Cyan")
            Style07.BackColor = Color.Cyan

            Dim Style08 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style08 = MsfReport.Styles.Add("White")
            Style08.BackColor = Color.White


            Dim Style6 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style6 = MsfReport.Styles.Add("Blue")
            Style6.BackColor = Color.MediumPurple

            Dim Style10 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style10 = MsfReport.Styles.Add("Green")
            Style10.BackColor = Color.LimeGreen

            Dim Style9 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style9 = MsfReport.Styles.Add("Rose")
            Style9.BackColor = Color.LightPink

            Dim Style07Gray As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style07Gray = MsfReport.Styles.Add("Gray")
            Style07Gray.BackColor = Color.LightGray

            Dim Style12 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style12 = MsfReport.Styles.Add("Orange")
            Style12.BackColor = Color.Red

            Dim PageRow As Integer
            ' Same colour rules as in the billed branch.
            For I = 1 To MsfReport.Rows.Count - 1
                If Val(MsfReport.Item(I, "Sno") & "") = 5 Then
                    For J = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(I, J, Style9)
                    Next
                ElseIf Val(MsfReport.Item(I, "Sno") & "") = 4 Then
                    For J = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(I, J, Style07)
                    Next
                ElseIf Val(MsfReport.Item(I, "Sno") & "") = 2 Then
                    For J = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(I, J, Style07Gray)
                    Next
                ElseIf Val(MsfReport.Item(I, "Sno") & "") = 1 Then
                    For J = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(I, J, Style06)
                    Next
                ElseIf Val(MsfReport.Item(I, "Sno") & "") = 0 Or Val(MsfReport.Item(I, "Sno") & "") = 10 Or Val(MsfReport.Item(I, "Sno") & "") = 100 Then
                    For J = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(I, J, Style10)
                    Next
                ElseIf Val(MsfReport.Item(I, "Sno") & "") = 99 Or Val(MsfReport.Item(I, "Sno") & "") = 999 Then
                    For J = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(I, J, Style9)
                    Next
                ElseIf Val(MsfReport.Item(I, "Sno") & "") = 9999 Then
                    For J = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(I, J, Style07)
                    Next
                End If
            Next

        Else
            ' When neither billed option is chosen, the billed bands 10, 11 and 99 and the
            ' unbilled bands 100, 101 and 999 are stacked, and the Sno ordering keeps the billed
            ' section above the unbilled one.
            Bs = " Select 10 Sno,Null Dates,Null RefNo,Null RecIssNo,Null Branch,Null Metals,Null Metal,MIN(EstDate) EstDate,Null EstNo,Null BillType,'Billed' Details,Null Remarks,Null Pieces,Null GrsWeight,Null LessWeight,Null NetWeight,Null Purity,Null PureWeight,Null Wastage,Null Rate,Null Amount,Null Tax,Null Total,Null Procode,Null SubCode,Null UpDated,Null UpTime,Null UpStaff,Null SalesMan,Null Node_ID,Null StoneLine,Null GRate,Null SRate from PURESTDET" & Trim(Node_ID) & " where ISNULL(refNo,0)<>0"
            Bs = Bs & " union all"
            Bs = Bs & " select 11 Sno,CONVERT(varchar,EstDate,103),* from PURESTDET" & Trim(Node_ID) & " where ISNULL(refNo,0)<>0"
            Bs = Bs & " union all"
            Bs = Bs & " select 99 Sno,Null Dates,Null RefNo,Null RecIssNo,Null Branch,Metals,Metal,Max(EstDate) EstDate,Null EstNo,Null BillType,"
            Bs = Bs & " 'Total' Details,Null Remarks,sum(Pieces),sum(GrsWeight),sum(LessWeight),sum(NetWeight),Null Purity,sum(PureWeight),"
            Bs = Bs & " sum(Wastage),Null Rate,sum(Amount),sum(Tax),sum(Total),Null Procode,Null SubCode,Null UpDated,Null UpTime,Null UpStaff,"
            Bs = Bs & " Null SalesMan,Null Node_ID,Null StoneLine,Null GRate,Null SRate from PURESTDET" & Trim(Node_ID) & " where ISNULL(refNo,0)<>0"
            Bs = Bs & " group by Metals,Metal"
            Bs = Bs & " union all"
            Bs = Bs & " select 100 Sno,Null Dates,Null RefNo,Null RecIssNo,Null Branch,Null Metals,Null Metal,MIN(EstDate) EstDate,Null EstNo,Null BillType,'With Out Billed' Details,Null Remarks,Null Pieces,Null GrsWeight,Null LessWeight,Null NetWeight,Null Purity,Null PureWeight,Null Wastage,Null Rate,Null Amount,Null Tax,Null Total,Null Procode,Null SubCode,Null UpDated,Null UpTime,Null UpStaff,Null SalesMan,Null Node_ID,Null StoneLine,Null GRate,Null SRate from PURESTDET" & Trim(Node_ID) & " where ISNULL(refNo,0)=0"
            Bs = Bs & " union all"
            Bs = Bs & " select 101 Sno,CONVERT(varchar,EstDate,103),* from PURESTDET" & Trim(Node_ID) & " where ISNULL(refNo,0)=0"
            Bs = Bs & " union all"
            Bs = Bs & " select 999 Sno,Null Dates,Null RefNo,Null RecIssNo,Null Branch,Metals,Metal,Max(EstDate) EstDate,Null EstNo,Null BillType,"
            Bs = Bs & " 'Total' Details,Null Remarks,sum(Pieces),sum(GrsWeight),sum(LessWeight),sum(NetWeight),Null Purity,sum(PureWeight),"
            Bs = Bs & " sum(Wastage),Null Rate,sum(Amount),sum(Tax),sum(Total),Null Procode,Null SubCode,Null UpDated,Null UpTime,Null UpStaff,"
            Bs = Bs & " Null SalesMan,Null Node_ID,Null StoneLine,Null GRate,Null SRate from PURESTDET" & Trim(Node_ID) & " where ISNULL(refNo,0)=0"
            Bs = Bs & " group by Metals,Metal"
            Bs = Bs & " union all"
            ' Band 9999 totals each metal across the whole scratch table, billed and unbilled
            ' together. It sorts last.
            Bs = Bs & " select 9999 Sno,Null Dates,Null RefNo,Null RecIssNo,Null Branch,Metals,Metal,Max(EstDate) EstDate,Null EstNo,Null BillType,"
            Bs = Bs & " 'Total' Details,Null Remarks,sum(Pieces),sum(GrsWeight),sum(LessWeight),sum(NetWeight),Null Purity,sum(PureWeight),"
            Bs = Bs & " sum(Wastage),Null Rate,sum(Amount),sum(Tax),sum(Total),Null Procode,Null SubCode,Null UpDated,Null UpTime,Null UpStaff,"
            Bs = Bs & " Null SalesMan,Null Node_ID,Null StoneLine,Null GRate,Null SRate from PURESTDET" & Trim(Node_ID) & " "
            Bs = Bs & " group by Metals,Metal"
            Bs = Bs & " Order by Sno,EstDate,EstNo"
            Sqlda = New SqlDataAdapter(Bs, SqlCon)
            Ds = New DataSet
            Sqlda.Fill(Ds, "SKPurEstDetails" & Node_ID)


            MsfReport.DataSource = Nothing
            MsfReport.DataSource = Ds.Tables("SKPurEstDetails" & Node_ID)
            MsfReport.Cols(0).Visible = False
            MsfReport.Cols(2).Visible = False
            MsfReport.Cols(4).Visible = False
            MsfReport.Cols(6).Visible = False
            MsfReport.Cols(7).Visible = False
            For j = 23 To MsfReport.Cols.Count - 1
                MsfReport.Cols(j).Visible = False
            Next

            Dim Style As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style = MsfReport.Styles.Add("SmallFont")
            Style.Font = Label4.Font
            Style.ForeColor = Label4.ForeColor

            Dim Style1 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style1 = MsfReport.Styles.Add("bigFont")
            Style1.Font = Label1.Font
            Style1.ForeColor = Label1.ForeColor

            Dim Style5 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style5 = MsfReport.Styles.Add("CLeft")
            Style5.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

            Dim Style4 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style4 = MsfReport.Styles.Add("CCenter")
            Style4.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

            Dim Style8 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style8 = MsfReport.Styles.Add("CRight")
            Style8.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

            Dim Style06 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style06 = MsfReport.Styles.Add("Yellow")
            Style06.BackColor = Color.Yellow

            Dim Style07 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style07 = MsfReport.Styles.Add("Cyan")
            Style07.BackColor = Color.Cyan

            Dim Style08 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style08 = MsfReport.Styles.Add("White")
            Style08.BackColor = Color.White


            Dim Style6 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style6 = MsfReport.Styles.Add("Blue")
            Style6.BackColor = Color.MediumPurple

            Dim Style10 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style10 = MsfReport.Styles.Add("Green")
            Style10.BackColor = Color.LimeGreen

            Dim Style9 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style9 = MsfReport.Styles.Add("Rose")
            Style9.BackColor = Color.LightPink

            Dim Style07Gray As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style07Gray = MsfReport.Styles.Add("Gray")
            Style07Gray.BackColor = Color.LightGray

            Dim Style12 As C1.Win.C1FlexGrid.CellStyle = Nothing

            Style12 = MsfReport.Styles.Add("Orange")
            Style12.BackColor = Color.Red

            Dim PageRow As Integer
            ' Same colour rules as in the billed branch.
            For I = 1 To MsfReport.Rows.Count - 1
                If Val(MsfReport.Item(I, "Sno") & "") = 5 Then
                    For J = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(I, J, Style9)
                    Next
                ElseIf Val(MsfReport.Item(I, "Sno") & "") = 4 Then
                    For J = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(I, J, Style07)
                    Next
                ElseIf Val(MsfReport.Item(I, "Sno") & "") = 2 Then
                    For J = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(I, J, Style07Gray)
                    Next
                ElseIf Val(MsfReport.Item(I, "Sno") & "") = 1 Then
                    For J = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(I, J, Style06)
                    Next
                ElseIf Val(MsfReport.Item(I, "Sno") & "") = 0 Or Val(MsfReport.Item(I, "Sno") & "") = 10 Or Val(MsfReport.Item(I, "Sno") & "") = 100 Then
                    For J = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(I, J, Style10)
                    Next
                ElseIf Val(MsfReport.Item(I, "Sno") & "") = 99 Or Val(MsfReport.Item(I, "Sno") & "") = 999 Then
                    For J = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(I, J, Style9)
                    Next
                ElseIf Val(MsfReport.Item(I, "Sno") & "") = 9999 Then
                    For J = 0 To MsfReport.Cols.Count - 1
                        MsfReport.SetCellStyle(I, J, Style07)
                    Next
                End If
            Next
        End If
        ' The connection was opened before Fill, so Fill leaves it open and it is closed here.
        SqlCon.Close()
        MsfReport.Focus()
    End Sub
    ''' <summary>
    ''' Ctrl+P prints the grid and F4 exports it to Excel; any other key does nothing.
    ''' </summary>
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        Select Case e.KeyCode
            Case Keys.P
                If e.Modifiers = Keys.Control Then
                    Dim AllSt As String
                    AllSt = ""
                    Dim I As Integer
                    Dim J As Integer
                    Dim ChkData As Double
                    Dim ChkData1 As Double
                    Dim PrnStr As String
                    Dim CntPrn As Integer
                    Dim chkmain As String

                    Dim AllSt1 As String
                    AllSt1 = ""

                    AllSt1 = AllSt1 & " " & Trim(CboCashCounter.Text)
                    ' This title becomes the printed page header, showing the cash counter in
                    ' brackets and the date range.
                    AllSt = "PURCHASE ESTIMATE DETAIL [" & AllSt1 & "] FROM  " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy") & ""

                    Dim myDoc As Printing.PrintDocument
                    myDoc = MsfReport.PrintParameters.PrintDocument
                    Dim pS As System.Drawing.Printing.PageSettings

                    ' PageSettings margins are in hundredths of an inch, so 50 is half an inch on
                    ' the left and 100 is one inch at the top and bottom. Setting pS to Nothing
                    ' afterwards only drops the local reference; the settings stay on the print
                    ' document.
                    pS = myDoc.DefaultPageSettings
                    pS.Landscape = False
                    pS.Margins.Left = 50
                    pS.Margins.Top = 100
                    pS.Margins.Bottom = 100
                    pS.Margins.Right = 10
                    pS = Nothing
                    ' The flags fit the visible columns to the page width and show the page setup,
                    ' print and preview dialogs. In the footer, {0} and {1} are filled by the grid
                    ' with the page number and page count.
                    MsfReport.PrintGrid("PURCHASEESTIMATEDETAIL", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, AllSt, vbTab & vbTab & "Page {0} of {1}")

                End If
            ' Asks for an .xls path, writes the grid there including the fixed header cells, then
            ' opens the file in Excel.
            Case Keys.F4
                Dim SavOp As SaveFileDialog
                SavOp = New SaveFileDialog
                Dim ChkFilePath As String
                ChkFilePath = ""
                SavOp.Filter = "(*.xls)|*.xls"
                If SavOp.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ChkFilePath = SavOp.FileName
                End If
                SavOp.Dispose()
                ' A cancelled dialog leaves the path empty, which ends the export here.
                If Trim(ChkFilePath) = "" Then
                    MsgBox("InValid File")
                    Exit Sub
                End If
                MsfReport.SaveExcel(ChkFilePath, "PURCHASEESTIMATE", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)


                Dim APP As Object
                ' StartExcel must return Nothing when Excel is unavailable. Whatever it returns is
                ' used late-bound, so Workbooks.Open and Visible are resolved at run time.
                APP = StartExcel()

                If APP Is Nothing Then
                    MsgBox("It appears that Excel is not installed on this machine." & " This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical, Nothing)
                    Exit Sub
                End If
                APP.Workbooks.Open(ChkFilePath)
                APP.Visible = True
        End Select
    End Sub
    ''' <summary>
    ''' Writes a fixed-width text report to EstPrint.txt under SKCurDir and sends it to the printer.
    ''' It reads the grid columns Sno, Details, BillNos, Qty, Weight, Amounts and Rno by name.
    ''' ChkAmount chooses whether the line layout includes an amount column.
    ''' </summary>
    Private Sub RecPrint()

        Dim I As Integer
        I = 0
        Dim str(10) As String
        Dim Filenum As Integer

        With MsfReport

            ' File number 1 is hard-coded, so no other file may be open on number 1 while this
            ' runs. OpenMode.Output replaces the previous contents of the file. The title line is
            ' wrapped in printer control sequences.
            FileOpen(1, SKCurDir & "\EstPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, Chr(27) & "!" & Chr(32) & Space(2) & "PURCHASE REPORT" & Chr(27) & "!" & Chr(2))
            PrintLine(1, "Date " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "  -  " & Format(DtpToDate.Value, "dd/MMM/yyyy"))
            PrintLine(1, "----------------------------------------------")
            ' Unlike the colouring loops, this loop starts at row 0, which is the fixed header
            ' row.
            For I = 0 To .Rows.Count - 1
                If Val(.Item(I, "Sno") & "") = 4 Then
                    PrintLine(1, "----------------------------------------------")
                End If
                ' LSet pads or cuts text to a width and RSet right-aligns it. Without amounts the
                ' widths are 20+10+14, or 44 characters. For example, Details "Gold" with BillNos
                ' "12" gives "Gold/12" padded to 20 characters; when BillNos is blank or equals
                ' Details, only Details is printed.
                If ChkAmount.Checked = False Then
                    If Trim(.Item(I, "Details") & "") <> Trim(.Item(I, "BillNos") & "") Then
                        str(0) = LSet(Trim(.Item(I, "Details") & "") & IIf(Trim(.Item(I, "BillNos") & "") = "", "", "/" & Trim(.Item(I, "BillNos") & "")), 20)
                    Else
                        str(0) = LSet(Trim(.Item(I, "Details") & ""), 20)
                    End If
                    str(1) = RSet(Trim(.Item(I, "Qty") & ""), 10)
                    str(2) = RSet(Trim(.Item(I, "Weight") & ""), 14)
                    PrintLine(1, str(0) & str(1) & str(2))
                Else
                    ' With amounts the widths shrink to 13+9+11+11, which is again 44 characters
                    ' per line.
                    If Trim(.Item(I, "Details") & "") <> Trim(.Item(I, "BillNos") & "") Then
                        str(0) = LSet(Trim(.Item(I, "Details") & "") & IIf(Trim(.Item(I, "BillNos") & "") = "", "", "/" & Trim(.Item(I, "BillNos") & "")), 13)
                    Else
                        str(0) = LSet(Trim(.Item(I, "Details") & ""), 13)
                    End If
                    str(1) = RSet(Trim(.Item(I, "Qty") & ""), 9)
                    str(2) = RSet(Trim(.Item(I, "Weight") & ""), 11)
                    str(3) = RSet(Trim(.Item(I, "Amounts") & ""), 11)
                    PrintLine(1, str(0) & str(1) & str(2) & str(3))
                End If

                ' Rows with Sno 0, 1, 4 or 5 get a dashed line after them, as does any row whose
                ' Rno is 999. Sno 4 rows also get a dashed line before them, from the check at the
                ' top of the loop.
                If Val(.Item(I, "Sno") & "") = 0 Or Val(.Item(I, "Sno") & "") = 1 Or Val(.Item(I, "Sno") & "") = 4 Or Val(.Item(I, "Sno") & "") = 5 Then
                    PrintLine(1, "----------------------------------------------")
                ElseIf Val(.Item(I, "Rno") & "") = 999 Then
                    PrintLine(1, "----------------------------------------------")
                End If

            Next
            PrintLine(1, "")
            PrintLine(1, "")
            ' For the listed company codes, extra control-sequence lines and a closing control
            ' sequence are written before the file is closed.
            If UCase(Trim(COMPCODE)) = "SRR69" Or UCase(Trim(COMPCODE)) = "SRR70" _
            Or UCase(Trim(COMPCODE)) = "SRR87" Or UCase(Trim(COMPCODE)) = "SRR88" Then
                PrintLine(1, Chr(27) & "!" & Chr(32) & " " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & Chr(32) & " " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & Chr(32) & " " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & Chr(32) & " " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "i")
            End If
            FileClose(1)

        End With
        ' The batch file is written only when it does not yet exist, so later calls reuse whatever
        ' it already contains. It copies EstPrint.txt to the Prn device with type.
        If Dir(SKCurDir & "\EstimatePrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\EstimatePrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type " & Chr(34) & SKCurDir & "\EstPrint.txt" & Chr(34) & ">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Shell with Wait set to False returns at once, so this method ends before printing
        ' finishes. The batch window starts minimised.
        Call Shell(Chr(34) & SKCurDir & "\EstimatePrint.Bat" & Chr(34), AppWinStyle.MinimizedFocus, False)

    End Sub
    ''' <summary>
    ''' Enter moves focus from the From date to the To date, and from there to View.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Str is late-bound, so any control with a BackColor property can be passed. Pattern 1 tints
    ''' it aqua and every other value restores white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' The Enter and Leave handlers tint the combo box while it has focus.
    ''' </summary>
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves focus to the From date; F1 reloads the branch list.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' When DEFAULTBRANCHCODE is 0 or not numeric, all active branches load sorted by name.
            ' Otherwise that branch gets Rno 1 and sorts above the rest, which get Rno 2; for
            ' example, a setting of 3 puts branch 3 first.
            CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        Call BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Enter moves focus to the metal box; F1 loads the cash counters.
    ''' </summary>
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboMetal.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Loads the distinct active cash-counter node IDs. The first one is then selected, so
            ' F1 leaves a counter chosen whenever any exist; clearing the text afterwards removes
            ' the counter filter.
            CboCashCounter = FillComboBoxNormal(CboCashCounter, "Select Distinct Node_ID Name from CashCounter where isnull(Active,'')<>'N' Order by Name", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then
                CboCashCounter.Text = CboCashCounter.Items(0)
            End If
        End If
    End Sub

    Private Sub CboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves focus to View; F1 loads the metal list.
    ''' </summary>
    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Loads active metal names only. CmdView turns the chosen name back into its code
            ' through a subquery.
            CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        End If
    End Sub

    Private Sub CboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub MsfReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfReport.Click

    End Sub

    ''' <summary>
    ''' Runs on every activation, including right after Load on first show, so its 1250 width
    ''' overrides the 729 set in Load. It also restores the window and minimises the other forms.
    ''' </summary>
    Private Sub FrmEstimateReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    ''' <summary>
    ''' Fills the branch list at startup with the same query that F1 uses in the branch box.
    ''' </summary>
    Private Sub FrmEstimateReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 729
        Me.Height = 650
        CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
    End Sub
End Class
