' Builds rate reports from database queries, shows them in two grids, queues one SMS text per
' customer phone number, and prints or exports the report grid. CmdSpecialView pivots bullion
' rates by rate group and day into the DataGridView DataProduct. CmdViewS copies filtered
' market-rate rows into a table in the report database named with conset.Node_ID, then reads that
' table back into the C1FlexGrid MsfReport. cmdSMS stages the customer list in a similarly
' suffixed table, then inserts rows into SMSTABLE inside one transaction on conset.MainCon.
' MsfReport's key handler hides, prints or exports the grid, and LstStockType supplies the
' stock-type filter for CmdViewS.
Imports System.IO
Imports System.Data.Sql
Imports System.Text.RegularExpressions
Imports System.IO.Ports

Partial Public Class FrmMarketRate
    Inherits System.Windows.Forms.Form

#Region "SPECIAL SALES REPORT GRID VIEW"

    ''' <summary>
    ''' Each result row is one rate group on one day. Each MAX(CASE ...) column takes the Gr of the
    ''' row whose purity and metal match: a row with purity 91.6, metal 'G' and Gr 5000 lands in
    ''' [22K Gold], and the column is null when no row matches. Rows with De='Y' are skipped, and
    ''' the date range is passed as dd/MMM/yyyy text.
    ''' </summary>
    Private Sub CmdSpecialView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSpecialView.Click
        Dim rs As SqlClient.SqlDataReader = Nothing
        Dim MaisStr As String = ""
        MaisStr = "Select RATEGROUP,CONVERT(VARCHAR(10), B.IDATE, 103) DATE,IDate,max(case when purity=100 and metal='G' then Gr end) [24K Gold],max(case when purity=91.6 and metal='G' then Gr end) [22K Gold],max(case when purity=75 and metal='G' then Gr end) [18K Gold],max(case when purity=100 and metal='S' then Gr end) [Retail Silver],max(case when purity=100 and metal='S' then PurRate end) [WholeSale Silver] from bullion B where  isnull(B.De,'')<>'Y' and B.Idate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        If Trim(CboMetal.Text) <> "" Then
            ' The metal code is the text after the first backtick in the combo text. InStr returns
            ' 0 when there is no backtick, so Mid starts at 1 and the whole trimmed text is used.
            ' Quotes are doubled for the SQL literal.
            MaisStr = MaisStr & " and b.metal='" & Replace(Trim(Mid(CboMetal.Text, InStr(CboMetal.Text, "`") + 1)), "'", "''") & "'"
        End If

        ' Grouping by rategroup and idate is what makes each MAX return one value per cell.
        ' Ordering uses the raw IDate because the dd/MM/yyyy DATE text would sort by day first.
        MaisStr = MaisStr & " group by rategroup,idate"
        MaisStr = MaisStr & " order by IDate,RateGroup"

        With Me.DataProduct
            .Width = 943
            .Height = 565
        End With
        Dim mcn As SqlClient.SqlConnection
        mcn = New SqlClient.SqlConnection
        mcn.ConnectionString = conset.MainStr
        mcn.Open()
        Dim msda As New SqlClient.SqlDataAdapter(MaisStr, mcn)
        Dim mds As New DataSet
        ' The table name carries Node_ID, and the same name must be used when binding below.
        msda.Fill(mds, "SKBullion" & conset.Node_ID)
        mcn.Close()


        ' Rebuilds the header font at 10 pt bold while keeping the current family and style flags.
        ' The cell font below follows the same pattern.
        With Me.DataProduct.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With


        With Me.DataProduct.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With

        With Me.DataProduct
            .Visible = True
            .DataSource = Nothing
            .DataSource = mds.Tables("SKBullion" & conset.Node_ID)
            ' Column indexes follow the SELECT list: 0 RATEGROUP, 1 DATE, 2 IDate (hidden, used
            ' only for ordering), and 3 to 7 the rate columns. Reordering the query shifts these
            ' settings.
            .Columns(0).Width = 100
            .Columns(1).Width = 100
            .Columns(2).Visible = False
            .Columns(3).Width = 100
            .Columns(4).Visible = True
            .Columns(5).Width = 100
            .Columns(6).Visible = True
            .Columns(7).Visible = True

            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .Refresh()
        End With

    End Sub
#End Region


#Region "SKIP"

    ''' <summary>
    ''' The grid's DataSource is cleared before the query, so a failed run leaves the grid empty
    ''' rather than showing stale rows.
    ''' </summary>
    Private Sub CmdViewS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdViewS.Click
        With MsfReport
            Dim ObjFont As Font
            ObjFont = New Font("BebasNeue-Bold", 11, FontStyle.Regular)
            .Font = ObjFont
        End With

        With Me.MsfReport
            .Width = 1228
            .Height = 381
            .Top = 0
            .Left = 4
            .Visible = True
            .Refresh()
            .DataSource = Nothing
        End With
        Dim mLastEntrystr As String = ""
        Dim mLastEntry As Double = 0
        Dim ccom1 As New SqlClient.SqlCommandBuilder
        Dim dcom1 As New SqlClient.SqlDataAdapter
        Dim objDataTable1 As New DataTable
        Dim objDataTable As New DataTable
        Dim conREP As SqlClient.SqlConnection

        conREP = New SqlClient.SqlConnection
        conREP.ConnectionString = conset.RepTranStr
        conREP.Open()
        Dim mfilterStr As String = ""
        ''''Stock Filtering
        If LstStockType.Items.Count > 0 Then
            ' When item 0 is checked, no stock filter is applied. Otherwise each checked item from
            ' index 1 onward adds the number after its backtick: items "Ring`12" and "Chain`15"
            ' give " and isnull(StockTypeCode,0) in (12,15) ". Val turns non-numeric text into 0,
            ' and no filter applies when nothing is checked.
            If LstStockType.Items(0).Checked = True Then
            ElseIf LstStockType.CheckedItems.Count > 0 Then
                For i As Integer = 1 To LstStockType.Items.Count - 1
                    If LstStockType.Items(i).Checked = True Then
                        If Trim(mfilterStr) <> "" Then mfilterStr = mfilterStr & ","
                        mfilterStr = mfilterStr & Val(Trim(Mid(LstStockType.Items(i).Text, InStr(Trim(LstStockType.Items(i).Text), "`") + 1)))
                    End If
                Next
                If Trim(mfilterStr) = "" Then
                    MsgBox("Please Select Any Stock Type")
                    ' conREP is already open at this point, so it is closed before the early exit.
                    conREP.Close()
                    Exit Sub
                End If
            End If
        End If
        If Trim(mfilterStr) <> "" Then mfilterStr = " and isnull(StockTypeCode,0) in (" & mfilterStr & ") "
        '''' Compose SQL 
        mLastEntrystr = "Select Rno,IDate,convert(varchar,IDate,103) Dates,isnull(LTrim(Right(CONVERT(VARCHAR(20), UpTime, 100),7)),'') Times,UpTime,(Select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=D.Branch) BranchName,(Select top 1 MetalName from Metal where metal_Code=D.Metal_Code) Metal,(Select top 1 StockType from StockType where StockTypeCode=D.StockTypeCode) StockType,SRate SalesRate,(case when isnull(ERatePer,0)=0 then Null else ERatePer end) ERatePer,(case when isnull(ERate,0)=0 then Null else ERate end) ERate,(case when isnull(CRatePer,0)=0 then Null else CRatePer end) CRatePer,(case when isnull(CRate,0)=0 then Null else CRate end) CRate,RateGroup into " & conset.RepTranDB & ".Dbo.SKMarketRateS" & Trim(conset.Node_ID) & " From MarketRate D where isnull(de,'')<>'Y' "
        ' Blank or "ALL" skips the filter. Otherwise the displayed name is mapped to its code
        ' through a TOP 1 lookup. The branch filter below works the same way.
        If Trim(CboMetalV.Text) <> "" And Trim(CboMetalV.Text) <> "ALL" Then
            mLastEntrystr = mLastEntrystr & " and isnull(Metal_Code,0)=(select top 1 Metal_Code from Metal where MetalName='" & Replace(Trim(CboMetalV.Text), "'", "''") & "') "
        End If
        If Trim(CboBranch.Text) <> "" And Trim(CboBranch.Text) <> "ALL" Then
            mLastEntrystr = mLastEntrystr & " and isnull(Branch,0)=(select top 1 BranchCode from .dbo.Branch with (nolock) where Branch='" & Replace(Trim(CboBranch.Text), "'", "''") & "') "
        End If
        mLastEntrystr = mLastEntrystr & " and IDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
        ' Rows with a null or zero sales rate are left out. The SELECT also turns zero ERate,
        ' ERatePer, CRate and CRatePer values into NULL so they show as blank cells.
        mLastEntrystr = mLastEntrystr & " and isnull(SRate,0)<>0 "
        mLastEntrystr = mLastEntrystr & mfilterStr
        mLastEntrystr = mLastEntrystr & " order by IDate,UpTime,Rno,RateGroup "
        ' SELECT ... INTO creates its target table and fails if the table already exists. So this
        ' node's previous report table is cleared on the report connection first. The INTO is then
        ' run on the main connection and writes into the RepTranDB database by its full name.
        conset.SKCLEAR("SKMarketRateS" & Trim(conset.Node_ID), conset.RepTranCon)
        conset.SKCREATE(mLastEntrystr, conset.MainCon)
        '''' Compose Report
        mLastEntrystr = "Select * from SKMarketRateS" & Trim(conset.Node_ID) & " order by IDate,UpTime,Rno,RateGroup "

        ' The copied rows are read back through conREP, using the same order as the INTO query.
        Dim dcom As New SqlClient.SqlDataAdapter(mLastEntrystr, conREP)
        Dim objDataSet As New DataSet
        dcom.Fill(objDataSet, "SKBullion" & conset.Node_ID)
        conREP.Close()
        With MsfReport
            .DataSource = Nothing
            .DataSource = objDataSet.Tables("SKBullion" & conset.Node_ID)

            ' Free merging is allowed only on Dates, so consecutive rows with the same date text
            ' merge into one cell.
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Cols("Dates").AllowMerging = True
            .Cols("Dates").TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftTop

            ' Cols(0) is the grid's fixed header column. IDate and UpTime are fetched only to keep
            ' the sort order and are hidden.
            .Cols(0).Visible = False
            .Cols("IDate").Visible = False
            .Cols("UpTime").Visible = False
            .Cols("Dates").Width = 100 'Date
            .Cols("Times").Width = 075 'time
            .Cols("BranchName").Width = 150 'Bran
            .Cols("Metal").Width = 125 'Metal
            .Cols("StockType").Width = 200 'StockType
            .Cols("SalesRate").Width = 100 'SaleRate
            .Cols("ERatePer").Width = 075 'ERatePer
            .Cols("ERate").Width = 100 'Erate
            .Cols("CRatePer").Width = 075  'CRatePer
            .Cols("CRate").Width = 100 'CRate
            .Cols("RateGroup").Width = 100 'GroupName
            .Refresh()
        End With

    End Sub
#End Region

    Private Sub DtpFrDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged

    End Sub

    Private Sub TxtSMS_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSMS.KeyDown

        ' Only Left, Right, End and Home pass through. Every other key is marked handled, and
        ' KeyPress below swallows all typed characters, so TxtSMS text changes only from code.
        If e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.End Or e.KeyCode = Keys.Home Then
        Else : e.Handled = True
        End If
    End Sub

    Private Sub TxtSMS_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSMS.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtSMS_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSMS.TextChanged

    End Sub

    Private Sub cmdSMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSMS.Click
        SkCon = MsgBox("Do You Want Confirm Send SMS", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "M.Ravi")
        If SkCon = vbYes Then
            ' Any error from here on jumps to AFk2, which rolls back if a transaction was started
            ' and shows the message.
            On Error GoTo AFk2
            Dim MyFile As Integer = 0
            Dim mRs As System.Data.SqlClient.SqlDataReader
            Dim mQry As String = ""
            Dim MAIN_DB, HEADTABLE, NoteMob, NoteTime, NoteSend, PortNo, TemplateId As String
            Dim COLUMNNAME, COLUMNVALUE, NoteDate, NoteMessage, Cuscod As String
            Dim MnrValue = TxtSMS.Text

            MAIN_DB = conset.MAINDB
            HEADTABLE = "SMSTABLE"
            NoteMob = "MOBILE"
            ' These "Y"/"N" flags decide which optional columns go into the insert. All are "Y",
            ' so every optional column is included.
            NoteDate = "Y"
            NoteTime = "Y"
            NoteSend = "Y"
            PortNo = "Y"
            NoteMessage = "MESSAGE"
            Cuscod = "Y"
            COLUMNNAME = NoteMessage
            ' COLUMNVALUE holds the values shared by every inserted row, in the same order as
            ' COLUMNNAME: message, date, time, SEND 'N', port, TemplateId, Node_Id.
            COLUMNVALUE = "'" & Replace(Trim(MnrValue), "'", "''") & "'"
            If UCase(Trim(NoteDate)) <> "N" Then
                COLUMNNAME = COLUMNNAME & ",INSERTDATE"
                COLUMNVALUE = COLUMNVALUE & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
            End If
            If UCase(Trim(NoteTime)) <> "N" Then
                COLUMNNAME = COLUMNNAME & ",INSERTTIME"
                ' Time parts are not zero-padded, so 9:05:03 is stored as '9:5:3'.
                COLUMNVALUE = COLUMNVALUE & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
            End If

            If UCase(Trim(NoteSend)) <> "N" Then
                COLUMNNAME = COLUMNNAME & ",SEND"
                COLUMNVALUE = COLUMNVALUE & ",'N'"
            End If
            If UCase(Trim(PortNo)) <> "N" Then
                COLUMNNAME = COLUMNNAME & ",PORTNO"
                COLUMNVALUE = COLUMNVALUE & ",'" & Replace(Trim(TxtPortNo.Text), "'", "''") & "'"
            End If
            TemplateId = ""
            ' TemplateId stays empty except for this one company code. It is still always
            ' inserted.
            If UCase(Trim(conset.compcode)) = "SRRP0" Then
                TemplateId = "YOUR_DLT_TEMPLATE_ID"
            End If
            COLUMNNAME = COLUMNNAME & ",TemplateId"
            COLUMNVALUE = COLUMNVALUE & ",'" & Trim(TemplateId) & "'"

            COLUMNNAME = COLUMNNAME & ",Node_Id"
            COLUMNVALUE = COLUMNVALUE & ",'" & Replace(Trim(TxtNodeNo.Text), "'", "''") & "'"

            ' Only the names CUSCODE and the mobile column are appended here. Their values differ
            ' per customer and are added inside the loop, so they come last in both lists.
            If UCase(Trim(Cuscod)) <> "N" Then COLUMNNAME = COLUMNNAME & ",CUSCODE"
            COLUMNNAME = COLUMNNAME & "," & NoteMob
            Dim acccols As String = COLUMNVALUE

            MainForm.StrSql = New SqlClient.SqlCommand("Select * from code", conset.MainCon)
            MainForm.RSS = conset.SKDATA("Select max(RateGroup) Code  from Bullion where 1=2", conset.MainCon)


            ' The reader opened just above is closed before the transaction starts on the same
            ' connection.
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()


            ' StrSql is enlisted in MAINS, so every insert commits or rolls back together. MyFile
            ' = 1 tells the error handler that a transaction exists to roll back.
            MAINS = conset.MainCon.BeginTransaction
            MainForm.StrSql.Transaction = MAINS
            MyFile = 1
            mRs = Nothing
            ' The staging table lives on TranCon, outside MAINS, and is cleared first because
            ' SELECT ... INTO needs it absent.
            conset.SKCLEAR("GENERALRATE" & Trim(conset.Node_ID), conset.TranCon)

            ' For these company codes, only customers with Savings='Y' are included. In both
            ' queries, grouping by Cell gives one row per phone number, and the name and code come
            ' from the first customer with that cell.
            If UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRR93" Or UCase(Trim(conset.compcode)) = "SRR51" Or UCase(Trim(conset.compcode)) = "SRR52" Then
                mQry = "select (select top 1 cusname from " & conset.MAINDB & ".dbo.customer where cell=d.cell) CusName,(select top 1 Cuscode from " & conset.MAINDB & ".dbo.customer where cell=d.cell) Cuscode,Cell into GENERALRATE" & Trim(conset.Node_ID) & " from " & conset.MAINDB & ".dbo.customer d where isnull(de,'')<>'Y' and isnull(CusName,'')<>'' and isnull(Cell,'')<>'' and isnull(Savings,'')='Y' and isnull(SMS,'')<>'N' group by Cell "
            Else
                mQry = "select (select top 1 cusname from " & conset.MAINDB & ".dbo.customer where cell=d.cell) CusName,(select top 1 Cuscode from " & conset.MAINDB & ".dbo.customer where cell=d.cell) Cuscode,Cell into GENERALRATE" & Trim(conset.Node_ID) & " from " & conset.MAINDB & ".dbo.customer d where isnull(de,'')<>'Y' and isnull(CusName,'')<>'' and isnull(Cell,'')<>'' and isnull(SMS,'')<>'N' group by Cell "
            End If
            ' If the staging table cannot be created, the still-empty transaction is rolled back
            ' and nothing is queued.
            If conset.SKCREATE(mQry, conset.TranCon) = False Then
                MAINS.Rollback()
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Ravi")
                Exit Sub
            End If

            mQry = "select distinct CusName,Cuscode,Cell from GENERALRATE" & Trim(conset.Node_ID) & " order by CusName"
            mRs = conset.SKDATA(mQry, conset.TranCon)
            ' r is declared outside this method. It counts the rows inserted and is shown in the
            ' final message.
            r = 0
            Do While mRs.Read
                ' Only numbers whose trimmed length is 10 or 11 are used: "9876543210" (10)
                ' passes, "+919876543210" (13) is skipped and not counted.
                If Len(Trim(mRs("Cell") & "")) >= 10 And Len(Trim(mRs("Cell") & "")) < 12 Then
                    Dim acccols1 As String = acccols
                    ' Cuscode is inserted unquoted as a number through Val.
                    If UCase(Trim(Cuscod)) <> "N" Then acccols1 = acccols1 & "," & Val(mRs("Cuscode"))
                    acccols1 = acccols1 & ",@Cell"
                    mQry = "insert into " & MAIN_DB & ".Dbo." & HEADTABLE & "(" & COLUMNNAME & ") values(" & acccols1 & ")"
                    MainForm.StrSql.CommandText = mQry
                    ' The same command object is reused for every row, so its parameters are
                    ' cleared before @Cell is added again.
                    MainForm.StrSql.Parameters.Clear()
                    MainForm.StrSql.Parameters.AddWithValue("@Cell", Trim(mRs("Cell") & ""))
                    MainForm.StrSql.ExecuteNonQuery()

                    r = r + 1
                End If

            Loop
AFk2:
            ' Reached both after the loop ends and after an error. An empty Err.Description means
            ' no error occurred, so the transaction is committed.
            If mRs IsNot Nothing AndAlso mRs.IsClosed = False Then mRs.Close()
            If Trim(Err.Description) <> "" Then
                If MyFile > 0 Then
                    MAINS.Rollback()
                End If
                MsgBox(Err.Description)
                Exit Sub
            End If
            MAINS.Commit()

            ' The count is of rows queued in SMSTABLE with SEND 'N', not of messages delivered.
            MsgBox(r & " SMS Send Kindly Check SMS Start in File Menu")
            DtpFrDate.Focus()
        End If


    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub

    Private Sub C1FlexGrid1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfReport.Click

    End Sub

    Private Sub Prints()

        Dim MainHead As String = ""
        Dim MainSub As String = ""
        MainHead = "RATE HISTORY " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
        ' The header shows the report date range. In the footer, PrintGrid fills {0} and {1} with
        ' the page number and page count. The flags fit the grid to page width and show the setup,
        ' preview and print dialogs.
        MsfReport.PrintGrid("RATEHISTORY", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, MainHead, vbTab & vbTab & "Page {0} of {1}")

    End Sub


    Private Sub MsfReport_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        ' Esc hides the grid, Ctrl+P prints it, and F4 saves it as .xls and opens the file in
        ' Excel. The Ctrl check compares Modifiers for equality, so Ctrl+Shift+P does not print.
        If e.KeyCode = Keys.Escape Then
            MsfReport.Visible = False
        ElseIf e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Prints()
        ElseIf e.KeyCode = Keys.F4 Then
            Dim xPro As Object

            Dim dlgSave As New SaveFileDialog
            Dim FileNew As String = ""
            dlgSave.Filter = "(*.xls)|*.xls"

            If dlgSave.ShowDialog() = Windows.Forms.DialogResult.OK Then
                FileNew = dlgSave.FileName

            End If
            dlgSave.Dispose()

            ' A cancelled dialog leaves FileNew empty, so nothing is saved.
            If Trim(FileNew) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If


            MsfReport.SaveExcel(FileNew, "RATEHISTORY", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

            ' xPro is late-bound as Object, and StartExcel returning Nothing is treated as Excel
            ' being unavailable. The file has already been saved at this point.
            xPro = StartExcel()    ' create a new instance of the application object

            If xPro Is Nothing Then
                MsgBox("It appears that Excel is not installed on " & _
                       "this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            xPro.Workbooks.Open(FileNew)

            xPro.Visible = True

        End If

    End Sub
    Private Sub LstStockType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockType.Enter

    End Sub

    Private Sub LstStockType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstStockType.KeyDown
        Dim Str As String
        ' Enter moves on to the from-date. F1 reloads the list from StockType, limited to the
        ' chosen metal unless it is blank or "ALL". The list is replaced by the view FillListView
        ' returns, and CmdViewS treats item 0 as the all-stock-types choice.
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Str = "select StockType Name,StockTypeCode Code from StockType where isnull(active,'')<>'N' "
            If Trim(CboMetalV.Text) <> "" And Trim(CboMetalV.Text) <> "ALL" Then
                Str = Str & " and isnull(Metal_Code,0)=(select top 1 Metal_Code from Metal where MetalName='" & Replace(Trim(CboMetalV.Text), "'", "''") & "') "
            End If
            Str = Str & " order by Name"

            LstStockType = conset.FillListView(LstStockType, 550, Str, conset.MainCon, "ALL")
        End If

    End Sub


    Private Sub LstStockType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstStockType.SelectedIndexChanged

    End Sub
End Class
