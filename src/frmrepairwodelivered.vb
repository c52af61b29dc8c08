' Lists repair orders whose order number starts with JR in a C1FlexGrid, filtered by a date range,
' a status option and optional customer, branch and metal choices. CmdOK_Click builds one UNION
' ALL query over JewelOrder rows and stone-only JewelOrderStone rows. The query can run a second
' time against a database prefix taken from parameters. Its result is stored in a per-node table,
' SKREPPD plus Node_ID, which is then read back with a total row added, and the grid is styled.
' Picking a grid row or confirming a party shows that customer's address in LstName, Ctrl+P prints
' the grid and F4 exports it. Each combo is filled on F1 with Name`Code text that the query later
' parses.
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing

Public Class FrmRepairWODelivered
    Dim savCode As Double
    ''' <summary>
    ''' Counts the customer records read by the address lookups; each lookup resets it to zero
    ''' first.
    ''' </summary>
    Dim r As Integer = 0
    Dim K As Integer
    Dim cuspurity As Double
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Public g As Short
    Dim CUSNO As Short
    Dim LineCount As Integer
    Dim Currow As Integer
    Dim PagNo As Integer
    Dim CAmt As Double
    Dim CWt As Double
    Dim CTotAmt As Double
    Dim CTotWt As Double

    Dim DAmt As Double
    Dim DWt As Double
    Dim DTotAmt As Double
    Dim DTotWt As Double
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String

    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim TCusCode As String

    Dim StrPass As Boolean
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim cond As Integer
    Dim b As String

    Dim SmithIssue As Boolean
    ''' <summary>
    ''' Guards Msf_RowColChange. CmdOK_Click sets it False while it rebinds and restyles the grid
    ''' and True once the grid is complete, so row changes during the fill do not run customer
    ''' lookups.
    ''' </summary>
    Dim ViewState As Boolean
    ''' <summary>
    ''' Runs on every activation, not only the first, so the form size is applied again whenever the
    ''' user returns to it and the other windows are minimized again.
    ''' </summary>
    Private Sub FrmRepairWODelivered_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 600
        Me.WindowState = FormWindowState.Normal

        VisibleSep()
    End Sub
    ''' <summary>
    ''' Minimizes every open form except the one tagged "mainform" and any form with the same Name
    ''' as this one. This form and the main window stay visible.
    ''' </summary>
    Private Sub VisibleSep()
        Dim frm As Form
        For Each frm In Application.OpenForms
            If Not Trim(frm.Tag) = "mainform" And Not Trim(frm.Name) = Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    ''' <summary>
    ''' Ctrl+M acts like the exit button.
    ''' </summary>
    Private Sub FrmRepairWODelivered_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.M And e.Modifiers = Keys.Control Then
            Call CmdExit_Click(CmdExit, SKClick)
        End If
    End Sub
    Private Sub FrmRepairWODelivered_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1250
        Me.Height = 600

        ' Starts the timer whose Tick handler checks the main form's date pair.
        Me.SkTimer.Enabled = True
    End Sub
    ''' <summary>
    ''' When the main form's from-date is later than its to-date, stops the timer, shows the message
    ''' and ends the whole application with End. Otherwise each tick does nothing.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Does not close the form. It minimizes it and restores the main form's picture and view, so
    ''' the filters and grid contents remain for the next activation.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Builds and runs the report. In order: clear the per-node table, create it from a UNION ALL
    ''' query with SELECT INTO, read it back with a total row, bind it to Msf, then blank repeated
    ''' advances, colour the status cells, number the rows and fill the total row's advance columns.
    ''' Any failure from SKCREATE stops the process before the grid is touched.
    ''' </summary>
    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        Dim StrSql As String = ""
        ' A local connection on RepTranStr, used only to read the per-node report table back after
        ' it is created.
        Dim MainCon As New SqlClient.SqlConnection

        MainCon.ConnectionString = RepTranStr


        ' Turned off so that rebinding the grid below does not trigger customer lookups in
        ' Msf_RowColChange.
        ViewState = False
        Dim Strsql1 As String = ""
        Strsql1 = ""

        ' A second data source is used only when both ESTIMATESERVER and ESTIMATECODE parameters
        ' are non-blank. The prefix becomes "[server]." plus the code, plus the last four
        ' characters of the trimmed TRANDB, plus ".Dbo.". For a 10-character TRANDB, Mid starts at
        ' position 7 and takes characters 7 to 10.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            Strsql1 = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(Strsql1) <> "" Then
                Strsql1 = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & Strsql1
                Strsql1 = Strsql1 & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If

        Dim ii As Integer = 0
        ' db(i) holds the table prefix for pass i. It is empty for pass 0, so the tables resolve
        ' in the command's own database, and Strsql1 for pass 1. Only indexes 0 and 1 are filled.
        Dim db(100) As String

        ii = 0

        ' ii is the last pass index. It is 0 for a single pass, or 1 when the second prefix
        ' exists, which adds four more UNION ALL branches.
        If Trim(Strsql1) <> "" Then
            ii = 1
        End If

        ' Set before the query is built, so each filter chain below takes the RadioWODelivered
        ' branch unless RadioAll or RadioDelivered, tested earlier in the chain, is also checked.
        RadioWODelivered.Checked = True

        ' Runs before the query that creates SKREPPD plus Node_ID with SELECT INTO, which in SQL
        ' Server fails if that table already exists. Using Node_ID in the name keeps each node's
        ' report table separate.
        SKCLEAR("SKREPPD" + Trim(Node_ID), RepTranCon)

        For i = 0 To ii
            db(i) = ""
            If i = 1 Then
                db(i) = Strsql1
            End If
            ' From the second pass on, the new branches are joined to the earlier ones with UNION
            ' ALL, so duplicates across the two sources are kept.
            If Trim(StrSql) <> "" Then
                StrSql += " union all "
            End If
            ' Status is chosen in priority order: a delivery date gives DELIVERED, otherwise a
            ' smith receipt date gives READY, otherwise a smith issue date gives SMITH, and
            ' anything else is BOOKING. A row with both SIDate and SRDate set, but no delivery
            ' date, shows READY. The diamond and stone amounts here include their tax.
            StrSql += " select S.Metal,(select Top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=S.SalesMan) StaffName,DueDate,CONVERT(VARCHAR(10), DueDate, 103) DueDates," + _
                      "(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=S.TCusCode) CusName," + _
                      "(select Top 1 Cell from " & MAINDB & ".Dbo.Customer where cuscode=S.TCusCode) Cell," + _
                      "SubProName,CONVERT(VARCHAR(10), RDATE, 103) RepairDate,RecIssNo RepairNo," + _
                      "(case when ISNULL(DeliveryDate,'')<>'' then 'DELIVERED' when ISNULL(SRDate,'')<>'' then 'READY' when ISNULL(SIDate,'')<>'' then 'SMITH' else 'BOOKING' end) Status," + _
                      "TagId,isnull(S.Pieces,0) Pieces,isnull(Weight,0) GrsWt,isnull(NetWeight,0) NetWt,s.Remarks,S.Rate,isnull(DiaWtCt,0) DiaWt,isnull(StnWt,0) StnWt," + _
                      "isnull(Amount,0) Amount,isnull(DiamondAmt,0)+isnull(DiamondTax,0) DiaAmt,isnull(StoneAmt,0)+isnull(StoneTax,0) StnAmt,isnull(Tax,0) Tax,isnull(Total,0) Total," + _
                      "OrderNo OrderNos,Delivered,DeliveryDate,"


            ' Adv_Amt nets the customer's live Outstanding rows for the bill that have zero
            ' weight, with receipts positive and issues negative: a receipt of 500 and an issue of
            ' 200 give 300. Adv_Wt does the same for rows with non-zero weight. The INTO clause is
            ' added only on pass 0. SQL Server requires INTO in the first SELECT of a union, and
            ' the whole union then becomes the table's contents.
            StrSql += "BillType,RefNo,RecIssNo BillNo,YearControl,S.TCusCode,S.branch,CashCounterCode,Rdate,S.Rno,StoneLine,(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=S.SmithCode) SmithName,SmithCode,CONVERT(VARCHAR(10), SIDate, 103) SIDate,SRDate," + _
                      "(select sum(Case when RecIss='R' then Amount else -Amount end) from " & db(i) & "Outstanding where isnull(de,'')<>'Y' and BillNo=S.BillNo and isnull(Weight,0)=0 and CusCode=S.TCusCode) Adv_Amt," + _
                      "(select sum(Case when RecIss='R' then Weight else -Weight end) from " & db(i) & "Outstanding where isnull(de,'')<>'Y' and BillNo=S.BillNo and isnull(Weight,0)<>0 and CusCode=S.TCusCode) Adv_Wt " & _
                      IIf(i = 0, " into " & RepTranDB & ".Dbo.SKREPPD" & Trim(Node_ID) & " ", "") & _
                               " from " & db(i) & "JewelOrder S inner join " & MAINDB & ".Dbo.SubProduct SP on SP.SubCode=S.Subcode" & _
                               " where isnull(de,'')<>'Y' and isnull(S.OrderNo,'') Like 'JR%' "
            ' Only one date condition is added, chosen by the first checked radio in this order.
            ' The without-delivery option ignores the from-date: it keeps rows received on or
            ' before the to-date that had no delivery date, or were delivered after the to-date.
            If RadioAll.Checked = True Then
                StrSql += " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ElseIf RadioDelivered.Checked = True Then
                StrSql += " AND S.deliverydate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ElseIf RadioWODelivered.Checked Then
                StrSql += " AND S.Rdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and (ISNULL(DeliveryDate,'')='' or DeliveryDate>'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') "
            ElseIf RadioWOSmithIssue.Checked Then
                StrSql += " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')=''  and isnull(Delivered,'')<>'Y' "
            ElseIf RadioSmithIssue.Checked Then
                StrSql += " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')<>''  and isnull(Delivered,'')<>'Y' "
            ElseIf RadioSmithReceipt.Checked Then
                StrSql += " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')<>''  and isnull(Delivered,'')<>'Y' "
            ElseIf RadioWOSmithReceipt.Checked Then
                StrSql += " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')<>'' and isnull(SRDate,'')=''  and isnull(Delivered,'')<>'Y' "
            ElseIf RadioReady.Checked Then
                StrSql += " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')<>'' and isnull(Delivered,'')<>'Y' "
            ElseIf RadioWOReady.Checked Then
                StrSql += " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')='' and isnull(Delivered,'')<>'Y' "
            End If

            ' The party filter takes the text after the backtick of "Name`Code". For "RAVI`123",
            ' InStr returns 5 and Mid from 6 gives 123. Without a backtick InStr is 0, Mid returns
            ' the whole text, Val of a name is 0, and no customer filter is added.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                StrSql += " and isnull(S.TCusCode,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            End If


            ' The branch filter is skipped for blank text, for "ALL", and when the part after the
            ' backtick has no positive number.
            If Trim(CboBranch.Text) <> "" And Trim(CboBranch.Text) <> "ALL" Then
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    StrSql += " and isnull(S.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                End If
            End If
            ' The metal filter applies only when the text contains a backtick. The part after it
            ' is compared as a string, with any apostrophes doubled so the SQL literal stays
            ' closed.
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    StrSql += " and S.Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
                End If
            End If

            ' Adds stone-order rows. Gross and net weight both come from DiaStnWt, and the diamond
            ' and stone amounts exclude tax, unlike the JewelOrder branch above.
            StrSql += " union all select S.Metal,(select Top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=S.SalesMan) StaffName,DueDate,CONVERT(VARCHAR(10), DueDate, 103) DueDates," + _
                      "(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=S.TCusCode) CusName," + _
                      "(select Top 1 Cell from " & MAINDB & ".Dbo.Customer where cuscode=S.TCusCode) Cell," + _
                      "SubProName,CONVERT(VARCHAR(10), RDATE, 103) RepairDate,RecIssNo RepairNo," + _
                      "(case when ISNULL(DeliveryDate,'')<>'' then 'DELIVERED' when ISNULL(SRDate,'')<>'' then 'READY' when ISNULL(SIDate,'')<>'' then 'SMITH' else 'BOOKING' end) Status," + _
                      "TagId,isnull(S.Pieces,0) Pieces,isnull(DiaStnWt,0) GrsWt,isnull(DiaStnWt,0) NetWt,s.Remarks,S.Rate,isnull(DiaStnWtCt,0) DiaWt,isnull(DiaStnWtGm,0) StnWt," + _
                      "isnull(Amount,0) Amount,isnull(DiamondAmt,0) DiaAmt,isnull(StoneAmt,0) StnAmt,isnull(Tax,0) Tax,isnull(Total,0) Total,OrderNo,Delivered,DeliveryDate,"


            StrSql += "BillType,RefNo,RecIssNo BillNo,YearControl,S.TCusCode,S.branch,CashCounterCode,Rdate,S.Rno,StoneLine,(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=S.SmithCode) SmithName,SmithCode,CONVERT(VARCHAR(10), SIDate, 103) SIDate,SRDate," + _
                      "(select sum(Case when RecIss='R' then Amount else -Amount end) from " & db(i) & "Outstanding where isnull(de,'')<>'Y' and BillNo=S.BillNo and isnull(Weight,0)=0 and CusCode=S.TCusCode) Adv_Amt," + _
                      "(select sum(Case when RecIss='R' then Weight else -Weight end) from " & db(i) & "Outstanding where isnull(de,'')<>'Y' and BillNo=S.BillNo and isnull(Weight,0)<>0 and CusCode=S.TCusCode) Adv_Wt" + _
                               " from " & db(i) & "JewelOrderStone S inner join " & MAINDB & ".Dbo.SubProduct SP on SP.SubCode=S.StoneSubcode" & _
                               " where isnull(de,'')<>'Y'  and isnull(Orderno,'') not in(select Distinct isnull(OrderNo ,'') from " & db(i) & "JewelOrder where isnull(De,'')<>'Y')  " & _
                               " and isnull(S.OrderNo,'') Like 'JR%'  "

            ' Applies the same filter chain as the JewelOrder branch, so both halves of each pass
            ' select the same date, status, party, branch and metal range.
            If RadioAll.Checked = True Then
                StrSql += " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ElseIf RadioDelivered.Checked = True Then
                StrSql += " AND S.deliverydate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ElseIf RadioWODelivered.Checked Then
                StrSql += " AND S.Rdate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and (ISNULL(DeliveryDate,'')='' or DeliveryDate>'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') "
            ElseIf RadioWOSmithIssue.Checked Then
                StrSql += " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')=''  and isnull(Delivered,'')<>'Y' "
            ElseIf RadioSmithIssue.Checked Then
                StrSql += " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')<>''  and isnull(Delivered,'')<>'Y' "
            ElseIf RadioSmithReceipt.Checked Then
                StrSql += " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')<>''  and isnull(Delivered,'')<>'Y' "
            ElseIf RadioWOSmithReceipt.Checked Then
                StrSql += " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SIDate,'')<>'' and isnull(SRDate,'')=''  and isnull(Delivered,'')<>'Y' "
            ElseIf RadioReady.Checked Then
                StrSql += " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')<>'' and isnull(Delivered,'')<>'Y' "
            ElseIf RadioWOReady.Checked Then
                StrSql += " AND S.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(SRDate,'')='' and isnull(Delivered,'')<>'Y' "
            End If

            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                StrSql += " and isnull(S.TCusCode,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
            End If
            If Trim(CboBranch.Text) <> "" And Trim(CboBranch.Text) <> "ALL" Then
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    StrSql += " and isnull(S.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                End If
            End If
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    StrSql += " and S.Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
                End If
            End If
        Next

        ' A single ORDER BY at the end sorts the combined rows from every branch and pass before
        ' they are stored.
        StrSql += " order by RDate,RecIssNo "


        If Not SKCREATE(StrSql, TranCon) Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "M.Rajan")
            Exit Sub
        End If

        ' Detail rows get sno 0 and the summary row sno 1. Ordering by Sno first puts TOTAL last
        ' whatever its dates, and the grid code below relies on that. The S.No column is returned
        ' empty and numbered in the grid.
        StrSql = "Select Null [S.No],RepairDate,RepairNo,CusName,Cell,SubProName,cast(Pieces as int) Pieces,GrsWt,NetWt,Remarks,StaffName,DueDates,Metal,Status,TagID,Rate,DiaWt,StnWt,Amount,DiaAmt,StnAmt,Tax,Total,OrderNos,Delivered,DeliveryDate,BillType,RefNo,BillNo,YearControl,TCusCode,Branch,CashCounterCode,RDAte,Rno,StoneLine,SmithName,SmithCode,SIDate,SRDate,Adv_Amt,Adv_Wt,0 sno from SKREPPD" + Trim(Node_ID)
        ' The total row sums the quantity and money columns of the stored table. Its advance
        ' columns come back Null and are filled in the grid later, because the advance sums there
        ' count each order number only once.
        StrSql += " union all Select Null Nos,Null RepairDate,Null RepairNo,'TOTAL' CusName,Null Cell,Null SubProName,cast(sum(Pieces) as int) Pieces,sum(GrsWt) GrsWt,sum(NEtWt) NetWt,Null Remarks,Null StaffName,Null DueDates,Null Metal,Null Status,Null TagID,Null Rate,sum(DiaWt) DiaWt,sum(StnWt) StnWt,sum(Amount) Amount,sum(DiaAmt) DiaAmt,sum(StnAmt) StnAmt,sum(Tax) Tax,sum(Total) Total,Null OrderNos,Null Delivered,Null DeliveryDate,Null BillType,Null RefNo,Null BillNo,Null YearControl,Null TCusCode,Null Branch,Null CashCounterCode,Null RDAte,Null Rno,Null StoneLine,Null SmithName,Null SmithCode,Null SIDate,Null SRDate,Null Adv_Amt,Null Adv_Wt,1 sno from SKREPPD" + Trim(Node_ID)
        StrSql += " order by Sno,RDate,RepairNo "
        Dim dscus As New SqlClient.SqlDataAdapter(StrSql, MainCon)
        Dim dtcus As New DataSet
        ' The DataSet table name includes Node_ID. Msf is bound below by that same name.
        dscus.Fill(dtcus, "SKOrdRepWODeliveredView" + Node_ID)

        With Msf
            .DataSource = Nothing
            ' Clearing the data source first makes the grid rebuild its columns from the new
            ' table.
            .DataSource = dtcus.Tables("SKOrdRepWODeliveredView" + Node_ID)
            Dim K As Integer = 0
            ii = 0
            ' For this group of company codes, grid column 0 and column 8 are hidden, along with
            ' every column from 13 onward. Other companies see columns up to 13. In both cases the
            ' hidden columns stay bound, so handlers can still read values such as TCusCode and
            ' OrderNos by name.
            If Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Or Trim(UCase(compcode)) = "SRRE0" Then
                .Cols(0).Visible = False
                .Cols.Item(8).Visible = False
                For K = 13 To .Cols.Count - 1
                    .Cols.Item(K).Visible = False
                Next
            Else
                For K = 14 To .Cols.Count - 1
                    .Cols.Item(K).Visible = False
                Next
            End If
            .AutoSizeCols()
            Dim normfont As New Font("Times New Roman", 12, FontStyle.Regular)
            Dim BoldFont As New Font("Times New Roman", 12, FontStyle.Bold)
            Dim Bold1Font As New Font("Times New Roman", 14, FontStyle.Bold)
            Dim SfontStyle1 As CellStyle
            SfontStyle1 = Nothing
            ' Creates the named cell styles used below. Only the yellow, green, red (Rose) and
            ' cyan styles are applied in this method.
            SfontStyle1 = .Styles.Add("Font1")
            SfontStyle1.Font = BoldFont
            SfontStyle1.ForeColor = Color.Black
            Dim CRight1Style As CellStyle
            CRight1Style = Nothing
            CRight1Style = .Styles.Add("CRight1")
            CRight1Style.Font = BoldFont
            CRight1Style.TextAlign = TextAlignEnum.RightCenter
            Dim CLeft1Style As CellStyle
            CLeft1Style = Nothing
            CLeft1Style = .Styles.Add("CLeft1")
            CLeft1Style.TextAlign = TextAlignEnum.LeftCenter
            CLeft1Style.Font = BoldFont

            SfontStyle1.ForeColor = Color.Black
            Dim SfontStyle2 As CellStyle
            SfontStyle2 = Nothing
            SfontStyle2 = .Styles.Add("Font2")
            SfontStyle2.Font = BoldFont
            SfontStyle2.ForeColor = Label4.ForeColor
            Dim SfontStyle3 As CellStyle
            SfontStyle3 = Nothing
            SfontStyle3 = .Styles.Add("Font3")
            SfontStyle3.Font = Bold1Font
            SfontStyle3.ForeColor = Label4.ForeColor

            Dim SfontStyle4 As CellStyle
            SfontStyle4 = Nothing
            SfontStyle4 = .Styles.Add("SmallFont")
            SfontStyle4.Font = Label4.Font
            SfontStyle4.ForeColor = Label4.ForeColor

            Dim CLeftStyle As CellStyle
            CLeftStyle = Nothing
            CLeftStyle = .Styles.Add("CLeft")
            CLeftStyle.TextAlign = TextAlignEnum.LeftCenter

            Dim CCenterStyle As CellStyle
            CCenterStyle = Nothing
            CCenterStyle = .Styles.Add("CCenter")
            CCenterStyle.TextAlign = TextAlignEnum.CenterCenter
            Dim CRightStyle As CellStyle
            CRightStyle = Nothing
            CRightStyle = .Styles.Add("CRight")
            CRightStyle.TextAlign = TextAlignEnum.RightCenter

            Dim CyellowStyle As CellStyle
            CyellowStyle = Nothing
            CyellowStyle = .Styles.Add("Yellow")
            CyellowStyle.BackColor = Color.Yellow

            Dim CcyanStyle As CellStyle
            CcyanStyle = Nothing
            CcyanStyle = .Styles.Add("Cyan")
            CcyanStyle.BackColor = Color.Cyan

            Dim CWhiteStyle As CellStyle
            CWhiteStyle = Nothing
            CWhiteStyle = .Styles.Add("White")
            CWhiteStyle.BackColor = Color.White

            Dim CBlueStyle As CellStyle
            CBlueStyle = Nothing
            CBlueStyle = .Styles.Add("Blue")
            CBlueStyle.BackColor = Color.MediumPurple

            Dim CGreenStyle As CellStyle
            CGreenStyle = Nothing
            CGreenStyle = .Styles.Add("Green")
            CGreenStyle.BackColor = Color.LimeGreen

            Dim CRoseStyle As CellStyle
            CRoseStyle = Nothing
            CRoseStyle = .Styles.Add("Rose")
            CRoseStyle.BackColor = Color.Red
            CRoseStyle.ForeColor = Color.White

            Dim CGrayStyle As CellStyle
            CGrayStyle = Nothing
            CGrayStyle = .Styles.Add("Gray")
            CGrayStyle.BackColor = Color.LightGray

            Dim COrangeStyle As CellStyle
            COrangeStyle = Nothing
            COrangeStyle = .Styles.Add("Orange")
            COrangeStyle.BackColor = Color.Red
            Dim AdvA As Double = 0
            Dim AdvWT As Double = 0
            ' OAMT holds the previous row's order number. Its starting value only needs to differ
            ' from any real order number, so that the first row counts as a new order.
            Dim OAMT As String = "xxxxxxxxxxxxxxxxxxxx"
            ' Rows 1 to Count-2 skip the header row and the TOTAL row, which is last. When
            ' consecutive rows share an order number, only the first keeps its advance and adds it
            ' to the totals; the later ones are blanked. For rows JR1, JR1 and JR2, each with an
            ' advance of 100, the total is 200. Only adjacent repeats are caught, so the result
            ' follows the RDate, RepairNo sort order.
            For ii = 1 To .Rows.Count - 2
                If UCase(Trim(OAMT)) <> UCase(Trim((.Item(ii, "OrderNos") & ""))) Then
                    AdvA = Val(AdvA) + Val(.Item(ii, "Adv_Amt") & "")
                    AdvWT = Val(AdvWT) + Val(.Item(ii, "Adv_Wt") & "")
                    .Item(ii, "Adv_Amt") = .Item(ii, "Adv_Amt")
                    .Item(ii, "Adv_Wt") = .Item(ii, "Adv_Wt")
                Else
                    .Item(ii, "Adv_Amt") = ""
                    .Item(ii, "Adv_Wt") = ""
                End If
                ' Colours only the Status cell: red with white text for DELIVERED, yellow for
                ' SMITH and green for READY. BOOKING keeps the default look.
                If UCase(Trim(.Item(ii, "Status") & "")) = "DELIVERED" Then
                    .SetCellStyle(ii, .Cols("Status").Index, CRoseStyle)
                ElseIf UCase(Trim(.Item(ii, "Status") & "")) = "SMITH" Then
                    .SetCellStyle(ii, .Cols("Status").Index, CyellowStyle)
                ElseIf UCase(Trim(.Item(ii, "Status") & "")) = "READY" Then
                    .SetCellStyle(ii, .Cols("Status").Index, CGreenStyle)
                End If
                ' Writes the running row number into column 0, so numbering follows the displayed
                ' order.
                .Item(ii, 0) = ii
                OAMT = UCase(Trim(.Item(ii, "OrderNos") & ""))
            Next
            ' The last grid row is the TOTAL row from the sno 1 branch. It receives the
            ' de-duplicated advance totals, amount to two decimals and weight to three, and the
            ' whole row is shaded cyan.
            .Row = .Rows.Count - 1
            ii = .Row
            .Item(ii, "Adv_Amt") = Format(Val(AdvA), "0.00")
            .Item(ii, "Adv_Wt") = Format(Val(AdvWT), "0.000")
            For K = 0 To .Cols.Count - 1
                .SetCellStyle(.Row, K, CcyanStyle)
            Next
            ' Row-change lookups are enabled only after the grid is fully built.
            ViewState = True

            .Focus()
        End With
        MsgBox("Process Finished")

    End Sub
    ''' <summary>
    ''' Sets BackColor on any control by late binding. Pattern 1 gives yellow, used while a control
    ''' has focus. Pattern 2 gives RGB 255,224,192. Every other value, including the 0 passed on
    ''' Leave, gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Yellow
        ElseIf Pattern = 2 Then
            Str.backcolor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Else
            Str.backcolor = Color.White
        End If
        Exit Sub
    End Sub
    ''' <summary>
    ''' Enter moves focus through the filters in a fixed order: from-date, to-date, branch, metal,
    ''' OK button.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Pressing Enter on any status radio sends focus back to the from-date.
    ''' </summary>
    Private Sub RadioAll_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioAll.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If
    End Sub

    Private Sub RadioDelivered_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioDelivered.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If
    End Sub

    Private Sub RadioWODelivered_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioWODelivered.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Shows the address of the current row's customer in LstName. The TOTAL row has no TCusCode,
    ''' so Val gives 0 and the list is left unchanged. LstName is cleared inside the read loop, so
    ''' if several records match, only the last one stays. Each address part is added only when
    ''' non-blank, in a fixed order, with city and pincode joined on one line.
    ''' </summary>
    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
        Dim str As String = ""
        If ViewState = False Then Exit Sub

        With Msf
            ' A grid with only the header row has no data row to look up.
            If .Rows.Count <= 1 Then Exit Sub
            If Val(Trim(.Item(.Row, "TCusCode") & "")) > 0 Then
                LstName.Items.Clear()
                LstName.Clear()
                Dim rs As SqlClient.SqlDataReader = SKDATA("select * from Customer where cuscode=" & Val(Trim(.Item(.Row, "TCusCode") & "")), MainCon)
                r = 0
                While rs.Read
                    LstName.Clear()
                    ' The customer name becomes the single 500-pixel column header, and each
                    ' address part below is added as a row under it.
                    LstName.Columns.Add(IIf(rs.Item("cusname") & "" = "", "", rs.Item("cusname")), 500, HorizontalAlignment.Left)
                    str = ""
                    str = IIf(rs.Item("sof") & "" = "", "", rs.Item("sof"))
                    If Trim(str) <> "" Then LstName.Items.Add(Trim(str))
                    str = ""
                    str = IIf(rs.Item("cof") & "" = "", "", rs.Item("cof"))
                    If Trim(str) <> "" Then LstName.Items.Add(Trim(str))
                    str = ""
                    str = IIf(rs.Item("doorno") & "" = "", "", rs.Item("doorno"))
                    If Trim(str) <> "" Then LstName.Items.Add(Trim(str))
                    str = ""
                    str = IIf(rs.Item("add1") & "" = "", "", rs.Item("add1"))
                    If Trim(str) <> "" Then LstName.Items.Add(Trim(str))
                    str = ""
                    str = IIf(rs.Item("add2") & "" = "", "", rs.Item("add2"))
                    If Trim(str) <> "" Then LstName.Items.Add(Trim(str))
                    str = ""
                    str = IIf(rs.Item("add3") & "" = "", "", rs.Item("add3"))
                    If Trim(str) <> "" Then LstName.Items.Add(Trim(str))
                    str = ""
                    str = IIf(rs.Item("area") & "" = "", "", rs.Item("area"))
                    If Trim(str) <> "" Then LstName.Items.Add(Trim(str))
                    str = ""
                    str = IIf(rs.Item("city") & "" = "", "", rs.Item("city")) & "   " & IIf(rs.Item("pincode") & "" = "", "", rs.Item("pincode"))
                    If Trim(str) <> "" Then LstName.Items.Add(Trim(str))
                    str = ""
                    str = IIf(rs.Item("phone") & "" = "", "", rs.Item("phone"))
                    If Trim(str) <> "" Then LstName.Items.Add(Trim(str))
                    str = ""
                    str = IIf(rs.Item("cell") & "" = "", "", rs.Item("cell"))
                    If Trim(str) <> "" Then LstName.Items.Add(Trim(str))
                    r = r + 1
                End While
                rs.Close()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Performs the same customer lookup as Msf_RowColChange, but on a mouse click and without the
    ''' ViewState check. A click therefore works even before a report has finished loading.
    ''' </summary>
    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
        Dim str As String = ""
        With Msf
            If .Rows.Count <= 1 Then Exit Sub
            If Val(Trim(.Item(.Row, "TCusCode") & "")) > 0 Then
                LstName.Items.Clear()
                LstName.Clear()
                Dim rs As SqlClient.SqlDataReader = SKDATA("select * from Customer where cuscode=" & Val(Trim(.Item(.Row, "TCusCode") & "")), MainCon)
                r = 0
                While rs.Read
                    LstName.Clear()
                    LstName.Columns.Add(IIf(rs.Item("cusname") & "" = "", "", rs.Item("cusname")), 500, HorizontalAlignment.Left)
                    str = ""
                    str = IIf(rs.Item("sof") & "" = "", "", rs.Item("sof"))
                    If Trim(str) <> "" Then LstName.Items.Add(Trim(str))
                    str = ""
                    str = IIf(rs.Item("cof") & "" = "", "", rs.Item("cof"))
                    If Trim(str) <> "" Then LstName.Items.Add(Trim(str))
                    str = ""
                    str = IIf(rs.Item("doorno") & "" = "", "", rs.Item("doorno"))
                    If Trim(str) <> "" Then LstName.Items.Add(Trim(str))
                    str = ""
                    str = IIf(rs.Item("add1") & "" = "", "", rs.Item("add1"))
                    If Trim(str) <> "" Then LstName.Items.Add(Trim(str))
                    str = ""
                    str = IIf(rs.Item("add2") & "" = "", "", rs.Item("add2"))
                    If Trim(str) <> "" Then LstName.Items.Add(Trim(str))
                    str = ""
                    str = IIf(rs.Item("add3") & "" = "", "", rs.Item("add3"))
                    If Trim(str) <> "" Then LstName.Items.Add(Trim(str))
                    str = ""
                    str = IIf(rs.Item("area") & "" = "", "", rs.Item("area"))
                    If Trim(str) <> "" Then LstName.Items.Add(Trim(str))
                    str = ""
                    str = IIf(rs.Item("city") & "" = "", "", rs.Item("city")) & "   " & IIf(rs.Item("pincode") & "" = "", "", rs.Item("pincode"))
                    If Trim(str) <> "" Then LstName.Items.Add(Trim(str))
                    str = ""
                    str = IIf(rs.Item("phone") & "" = "", "", rs.Item("phone"))
                    If Trim(str) <> "" Then LstName.Items.Add(Trim(str))
                    str = ""
                    str = IIf(rs.Item("cell") & "" = "", "", rs.Item("cell"))
                    If Trim(str) <> "" Then LstName.Items.Add(Trim(str))
                    r = r + 1
                End While
                rs.Close()
            End If
        End With
    End Sub
    Private Sub Msf_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.EnterCell

    End Sub

    ''' <summary>
    ''' Ctrl+P prints the grid landscape with a page-setup dialog and a preview. F4 saves the grid
    ''' to an .xls file and opens it in Excel.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim j As String = ""
            With Msf
                Dim pf As PrintDocument = .PrintParameters.PrintDocument
                Dim ps As PageSettings = pf.DefaultPageSettings
                ' PageSettings margins are in hundredths of an inch, so 100 is one inch. The
                ' margin set is chosen from the company code.
                ps.Landscape = True
                If Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Or Trim(UCase(compcode)) = "SRRE0" Then
                    ps.Margins.Left = 100
                    ps.Margins.Top = 150
                    ps.Margins.Bottom = 200
                    ps.Margins.Right = 100
                ElseIf Trim(UCase(compcode)) = "SRRA4" Or Trim(UCase(compcode)) = "SRRE8" Or Trim(UCase(compcode)) = "SRRH0" Or Trim(UCase(compcode)) = "SRRI0" Or Trim(UCase(compcode)) = "SRRC8" Or Trim(UCase(compcode)) = "SRR83" Then
                    ' For this group of company codes, j holds a signature line. It is placed
                    ' before the page counter in the footer.
                    j = "       Prepared                                                            Checked                                                            Recommand                                                            Authorised"
                    ps.Landscape = True
                    ps.Margins.Left = 100
                    ps.Margins.Top = 100
                    ps.Margins.Bottom = 300
                    ps.Margins.Right = 100
                Else
                    ps.Margins.Left = 75
                    ps.Margins.Top = 400
                    ps.Margins.Bottom = 300
                    ps.Margins.Right = 100
                End If
                ' Setting ps to Nothing drops only the local reference. The margins stay on the
                ' grid's print document that PrintGrid uses.
                ps = Nothing
                ' The print title depends on which status radio is checked: all, delivered, or any
                ' other option, which is printed as "without delivered".
                If RadioAll.Checked = True Then
                    .PrintGrid("Repair", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog, "Repair REPORT - " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy"), j & vbTab & vbTab & "Page {0} of {1}")
                ElseIf RadioDelivered.Checked = True Then
                    .PrintGrid("Repair-DELIVERED", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog, "Repair DELIVERED REPORT - " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy"), j & vbTab & vbTab & "Page {0} of {1}")
                Else
                    .PrintGrid("Repair-WODELIVERED", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog, "Repair WITH OUT DELIVERED REPORT - " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy"), j & vbTab & vbTab & "Page {0} of {1}")
                End If
            End With
        ElseIf e.KeyCode = Keys.F4 Then
            Dim FS As New SaveFileDialog
            Dim strFile = ""
            FS.Filter = "(*.xls)|*.xls"
            If FS.ShowDialog = Windows.Forms.DialogResult.OK Then
                strFile = FS.FileName
            End If
            FS.Dispose()
            ' A cancelled dialog leaves strFile empty, so the export stops before anything is
            ' written.
            If Trim(strFile) = "" Then MsgBox("InValid File") : Exit Sub
            If RadioAll.Checked = True Then
                ' IncludeFixedCells also exports the header row and the fixed column, along with
                ' the data cells.
                Msf.SaveExcel(strFile, "Repair", FileFlags.IncludeFixedCells)
            ElseIf RadioDelivered.Checked = True Then
                Msf.SaveExcel(strFile, "Repair-DELIVERED", FileFlags.IncludeFixedCells)
            Else
                Msf.SaveExcel(strFile, "Repair-WODELIVERED", FileFlags.IncludeFixedCells)
            End If
            Dim Appexcel As Object
            ' StartExcel returns a late-bound application object, or Nothing, in which case only
            ' the saved file remains.
            Appexcel = StartExcel()
            If Appexcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            Appexcel.Workbooks.Open(strFile)
            Appexcel.Visible = True
        End If

    End Sub

    Private Sub RadioSmith_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioWOSmithIssue.CheckedChanged


    End Sub

    Private Sub RadioSmith_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioWOSmithIssue.Click

    End Sub
    ''' <summary>
    ''' Highlights the party combo and sends F4, which opens a combo box's drop-down list.
    ''' </summary>
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        Call BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub
    ''' <summary>
    ''' Enter with no code after the backtick skips to the from-date. With a code, the customer is
    ''' looked up (excluding records with de = 'Y') and their full details are shown in LstName,
    ''' including PAN, TIN, bank and contact lines. Escape returns focus to the grid, and F1 reloads
    ''' the party list.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        Dim ij As Double = 0
        Dim Str As String = ""
        If e.KeyCode = Keys.Enter Then
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                DtpFrDate.Focus()
            Else
                MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and isnull(de,'')<>'Y' ", MainCon)
                ' Closes the shared command's connection if its state is non-zero, meaning not
                ' closed, so that Open below starts from a closed connection.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                If MainForm.RSS.HasRows = True Then
                    With LstName
                        .Items.Clear()
                        .Clear()
                        r = 0
                        While MainForm.RSS.Read
                            .Clear()
                            .Columns.Add(IIf(MainForm.RSS.Item("cusname") & "" = "", "", MainForm.RSS.Item("cusname")), 500, HorizontalAlignment.Left)
                            Str = ""
                            Str = IIf(MainForm.RSS.Item("sof") & "" = "", "", MainForm.RSS.Item("sof"))
                            If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                            Str = ""
                            Str = IIf(MainForm.RSS.Item("cof") & "" = "", "", MainForm.RSS.Item("cof"))
                            If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                            Str = ""
                            Str = IIf(MainForm.RSS.Item("doorno") & "" = "", "", MainForm.RSS.Item("doorno"))
                            If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                            Str = ""
                            Str = IIf(MainForm.RSS.Item("add1") & "" = "", "", MainForm.RSS.Item("add1"))
                            If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                            Str = ""
                            Str = IIf(MainForm.RSS.Item("add2") & "" = "", "", MainForm.RSS.Item("add2"))
                            If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                            Str = ""
                            Str = IIf(MainForm.RSS.Item("add3") & "" = "", "", MainForm.RSS.Item("add3"))
                            If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                            Str = ""
                            Str = IIf(MainForm.RSS.Item("area") & "" = "", "", MainForm.RSS.Item("area"))
                            If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                            Str = ""
                            Str = IIf(MainForm.RSS.Item("city") & "" = "", "", MainForm.RSS.Item("city")) & "   " & IIf(MainForm.RSS.Item("pincode") & "" = "", "", MainForm.RSS.Item("pincode"))
                            If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                            Str = ""
                            Str = IIf(MainForm.RSS.Item("phone") & "" = "", "", MainForm.RSS.Item("phone"))
                            If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                            Str = ""
                            Str = IIf(MainForm.RSS.Item("cell") & "" = "", "", MainForm.RSS.Item("cell"))
                            If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                            Str = ""
                            Str = IIf(MainForm.RSS.Item("PanNo") & "" = "", "", MainForm.RSS.Item("PanNo"))
                            If Trim(Str) <> "" Then .Items.Add("Pan No : " & Trim(Str))
                            Str = ""
                            Str = IIf(MainForm.RSS.Item("TinNo") & "" = "", "", MainForm.RSS.Item("TinNo"))
                            If Trim(Str) <> "" Then .Items.Add("Tin No : " & Trim(Str))
                            Str = ""
                            Str = IIf(MainForm.RSS.Item("BankName") & "" = "", "", MainForm.RSS.Item("BankName")) & IIf(MainForm.RSS.Item("BankAcNo") & "" = "", "", "  A/c No " & MainForm.RSS.Item("BankAcNo"))
                            If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                            Str = ""
                            Str = IIf(MainForm.RSS.Item("IFSCCODE") & "" = "", "", "IFSC : " & MainForm.RSS.Item("IFSCCODE"))
                            If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                            Str = ""
                            Str = IIf(MainForm.RSS.Item("contactperson") & "" = "", "", "Contact   : " & MainForm.RSS.Item("contactperson"))
                            If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                            Str = ""
                            Str = IIf(MainForm.RSS.Item("contactpersoncell") & "" = "", "", "ContactNo : " & MainForm.RSS.Item("contactpersoncell"))
                            If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                            r = r + 1
                        End While
                        ' r counts the records read. When no record was read, the message is shown
                        ' and focus stays on the combo.
                        If r = 0 Then
                            MsgBox("Customer Name Invalid")
                            Exit Sub
                        End If
                    End With
                    DtpFrDate.Focus()
                Else
                    MsgBox("InValid Customer")
                End If
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            Msf.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim Ccmb As ComboBox
            Ccmb = CmbParty
            Ccmb.Items.Clear()
            ' F1 lists only customers that have at least one live, undelivered order in JewelOrder
            ' or JewelOrderStone, sorted by name. The JewelOrder tables are read on TranCon, while
            ' customer names come from MAINDB.
            MainForm.StrSql = New SqlClient.SqlCommand("select CUSNAME,CusCode from " & MAINDB & ".Dbo.Customer A  where isnull(A.de,'')<>'Y' and isnull(A.CusCode,0) in(select distinct Tcuscode from JewelOrder where isnull(de,'')<>'Y' and isnull(Delivered,'')<>'Y' union select distinct Tcuscode from JewelOrderStone where isnull(de,'')<>'Y' and isnull(Delivered,'')<>'Y' ) Order By CusName", TranCon)
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            r = 0
            While MainForm.RSS.Read
                ' Each item is "Name`Code", the format the query and the Enter lookup parse by the
                ' text after the backtick. A customer with a blank name is added as an empty item.
                Ccmb.Items.Add(IIf(Trim(MainForm.RSS.Item("CusName") & "") = "", "", Trim(MainForm.RSS.Item("CusName") & "") & "`" & IIf(MainForm.RSS.Item("CusCode") & "" = "", "", MainForm.RSS.Item("CusCode") & "")))
                r = r + 1
            End While
            ' Preselects the first customer in the list. An empty list only shows a message.
            If r > 0 Then
                Ccmb.Text = Ccmb.Items(0)
                Ccmb.Focus()
            Else
                MsgBox("Party Name Empty")
            End If
            Ccmb = Nothing
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Upper-cases every typed character before the combo receives it.
    ''' </summary>
    Private Sub CmbParty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbParty.KeyPress
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub
    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub RadioSmith_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioWOSmithIssue.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If
    End Sub
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            cboMetal.Focus()
            Exit Sub
        ElseIf e.KeyCode = System.Windows.Forms.Keys.F1 Then
            ' F1 reloads the branch list, with "ALL" passed to FillComboBox. When the
            ' DEFAULTBRANCHCODE parameter is 0, branches are sorted by name. Otherwise the default
            ' branch gets Rno 1 and is listed before the others, which get Rno 2. With a parameter
            ' of 3, branch 3 appears first.
            CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "ALL")
        End If
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub cboMetal_Enter(sender As Object, e As System.EventArgs) Handles cboMetal.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves to the OK button. F1 fills the metal list from Metal with "ALL" passed to
    ''' FillComboBox, and the query later reads the text after the backtick as the metal value.
    ''' </summary>
    Private Sub cboMetal_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles cboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdOK.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")

        End If
    End Sub

    Private Sub cboMetal_Leave(sender As Object, e As System.EventArgs) Handles cboMetal.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
