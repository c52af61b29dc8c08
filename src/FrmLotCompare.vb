' Builds a vendor-wise lot report comparing goods received against goods issued over a date range,
' with optional filters for metal, vendor, city, sub-product and lot number, and shows it as a
' colour-banded grid or as a top-25 bar chart. CmdView_Click is the core step. It writes the
' filtered movement rows into a per-node work table named SKVLOTREP plus Node_ID, then reads that
' table back with vendor headers, lot headers, detail rows, vendor subtotals and a grand total.
' The chart, the vendor comparison report and the Excel export all read that work table or the
' grid it fills, so View has to run before any of them.
Imports System.Data.SqlClient
Public Class FrmLotCompare
    Dim r As Integer = 0
    ''' <summary>
    ''' Runs every time the form becomes active, not just once, so the size, key preview and the
    ''' minimising of sibling forms are applied again whenever the user switches back to it.
    ''' </summary>
    Private Sub FrmLotCompare_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250 : Me.Height = 650
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    ''' <summary>
    ''' Minimises every open form except this one and any form whose Tag trims to "mainform", so
    ''' only the main frame and this report stay on screen.
    ''' </summary>
    Private Sub VisibleSep()
        Dim Str As Form
        For Each Str In Application.OpenForms
            If Trim(Str.Tag) <> "mainform" And Trim(Str.Name) <> Me.Name Then
                Str.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Dim RowSet As Integer
    Dim DataFind As Boolean
    Dim StrPass As Boolean
    Dim b As String
    Dim EntMode As Integer
    Dim SkCon As String
    Dim StrColumn As String, StrInsert As String
    Dim BooBranch As Boolean, BooPCounter As Boolean, BooProName As Boolean, BooSubProName As Boolean, BooTagtype As Boolean
    Dim StrStr As String = ""
    ''' <summary>
    ''' Makes the form an MDI child of MainForm and shows MainForm, so the parent exists before this
    ''' child is displayed.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Shows MainForm's picture again and calls its ViewSet once this report closes.
    ''' </summary>
    Private Sub FrmLotCompare_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub
    ''' <summary>
    ''' Both date pickers start on the server date, giving a one-day range until the user changes
    ''' it. The metal list gets an extra "ALL" entry, which CmdView_Click treats as no metal filter.
    ''' </summary>
    Private Sub FrmLotCompare_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250 : Me.Height = 650
        Me.KeyPreview = True
        emp()
        DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        CmbParty.Focus()
    End Sub
    ''' <summary>
    ''' Fills the vendor list with customers that are not flagged deleted and whose Category starts
    ''' with VENDOR or contains SMITH, limited to the typed city when CboCity has text. It also
    ''' fills the active sub-product list. Both lists get an "ALL" entry. The filters in
    ''' CmdView_Click read the code after a backtick in the chosen text, so these lists are expected
    ''' to produce "Name`Code" items.
    ''' </summary>
    Private Sub emp()
        If Trim(CboCity.Text) <> "" Then
            CmbParty = FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and (Category like 'VENDOR%' OR Category like '%SMITH%') and City='" & Replace(Trim(CboCity.Text), "'", "''") & "' order by Name", MainCon, "ALL", 1)
        Else
            CmbParty = FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and (Category like 'VENDOR%' OR Category like '%SMITH%') order by Name", MainCon, "ALL", 1)
        End If
        CboSubProName = FillComboBox1(CboSubProName, "Select SubProName Name,SubCode Code from SubProduct where isnull(active,'')<>'N'  order by Name", MainCon, "ALL", 1)
    End Sub
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' Opens its own connection on RepTranStr for the final read. The work table itself is
        ' created through SKCREATE on TranCon.
        Dim Con As New SqlConnection, ADAP As SqlDataAdapter, DSET As DataSet
        Dim SqlStr As String = ""
        Con.ConnectionString = RepTranStr
        Con.Open()
        Chart1.Visible = False
        Msf.Visible = True
        Dim StrEstimate As String = ""
        ' The estimate prefix is built only when both the ESTIMATESERVER and ESTIMATECODE
        ' parameters are set. It becomes "[server]." plus the code, plus the last four characters
        ' of TRANDB, plus ".Dbo.". For example, with a trimmed TRANDB of 10 characters, Mid from
        ' position 7 returns characters 7 to 10.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            StrEstimate = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(StrEstimate) <> "" Then
                StrEstimate = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & StrEstimate
                StrEstimate = StrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If
        Dim Last_Flag As Integer
        Dim r As Integer
        Last_Flag = 0
        Dim BookDbName(100) As String
        Last_Flag = 0
        ' Last_Flag decides how many passes the loop makes. At 0 it reads only the current
        ' database. At 1 it adds a second pass whose table names carry the estimate prefix, and
        ' that pass is joined with UNION ALL.
        If Trim(StrEstimate) <> "" Then Last_Flag = 1
        SqlStr = ""
        For r = 0 To Last_Flag
            BookDbName(r) = ""
            ' Pass 0 leaves BookDbName empty, so Lot and Taged resolve in the connection's own
            ' database. Pass 1 qualifies them with the estimate server and database.
            If r = 1 Then BookDbName(r) = StrEstimate
            If Trim(SqlStr) <> "" Then SqlStr = SqlStr & " union all "
            ' Issue side of the pass: Taged rows whose IDate is in range, grouped by IType. SalQty
            ' is the summed Pieces and SalAmount is the summed NetWEIGHT, with the purchase
            ' columns set to zero. LDate comes from the matching Lot row with the same lot number,
            ' line set and maker.
            SqlStr = SqlStr & " Select IType,LotNo,lotintlineset,(select top 1 IDate from " & BookDbName(r) & "Lot where LotNo=D.LotNo and IntLineSet=D.LotIntLineSet and Maker=D.Maker) LDate,IDate RDate,maker,(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cusCode=d.maker) VendorName,(select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where SubCode=d.subcode) ItemName,subCode,0 PQty,SUM(Pieces) SalQty,0 PAmount,SUM(NetWEIGHT) SalAmount "
            ' Only the very first SELECT (pass 0) carries the INTO clause. In SQL Server, an INTO
            ' on the first branch of a UNION ALL stores the whole union, so every later branch,
            ' estimate pass included, lands in the same SKVLOTREP table.
            SqlStr = CStr(SqlStr) & IIf(r = 0, " into " & RepTranDB & ".Dbo.SKVLOTREP" & Trim(Node_ID) & " ", "") & " from " & BookDbName(r) & "Taged D where ISNULL(de,'')<>'Y' and IDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and ISNULL(subcode,0)<>0  "
            SqlStr = CStr(SqlStr) & " and IType not in('SPLT') "
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                ' The metal filter applies only when the text holds a backtick. The part after it
                ' is matched against Product.Metal through the active sub-products of those
                ' products.
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    SqlStr = CStr(SqlStr) & " and D.Subcode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Active,'')<>'N' and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "'))"
                End If
            End If
            If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
                ' When the text has no backtick, InStr returns 0 and Mid starts at 1, so Val reads
                ' the whole text. A plain name then gives 0 and the sub-product filter is skipped.
                If Val(Trim(Microsoft.VisualBasic.Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    SqlStr = CStr(SqlStr) & " and D.SubCode=" & Val(Trim(Microsoft.VisualBasic.Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
                End If
            End If
            If Val(CboLotNo.Text) > 0 Then
                SqlStr = CStr(SqlStr) & " and isnull(D.LotNo,0)=" & Val(CboLotNo.Text)
            End If
            ' A specific vendor takes precedence over the city. The city restricts makers to that
            ' city's non-deleted customers only when the vendor box is empty or "ALL".
            If Trim(CmbParty.Text) <> "" And Trim(CmbParty.Text) <> "ALL" Then
                If Val(Trim(Microsoft.VisualBasic.Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    SqlStr = CStr(SqlStr) & " and isnull(D.Maker,0)=" & Val(Trim(Microsoft.VisualBasic.Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                End If
            Else
                If Trim(CboCity.Text) <> "" And Trim(CboCity.Text) <> "ALL" Then
                    SqlStr = CStr(SqlStr) & " and isnull(D.Maker,0) in(Select distinct CusCode from " & MAINDB & ".Dbo.Customer where isnull(de,'')<>'Y' and City='" & Replace(Trim(CboCity.Text), "'", "''") & "') "
                End If
            End If
            SqlStr = CStr(SqlStr) & " group by LotNo,lotintlineset,subcode,maker,IDate,IType "
            ' Receipt side of the pass: rows whose RDate is in range. IType is NULL here and only
            ' PQty (Pieces) and PAmount (NetWEIGHT) are filled, so the later report counts these
            ' rows purely as purchase. The exclusion uses the Flag column, where the issue side
            ' used IType.
            SqlStr = CStr(SqlStr) & " union all Select Null IType,LotNo,lotintlineset,(select top 1 IDate from " & BookDbName(r) & "Lot where LotNo=D.LotNo and IntLineSet=D.LotIntLineSet and Maker=D.Maker) LDate,RDate,maker,(select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cusCode=d.maker) VendorName,(select Top 1 SubProname from " & MAINDB & ".Dbo.SubProduct where SubCode=d.subcode) ItemName,subCode,SUM(Pieces) PQty,0 SalQty,SUM(NetWEIGHT) PAmount,0 SalAmount from " & BookDbName(r) & "Taged D where ISNULL(de,'')<>'Y' and RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and ISNULL(subcode,0)<>0  "
            SqlStr = CStr(SqlStr) & " and Flag not in('SPLT') "
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    SqlStr = CStr(SqlStr) & " and D.Subcode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where isnull(Active,'')<>'N' and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "'))"
                End If
            End If
            If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
                If Val(Trim(Microsoft.VisualBasic.Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    SqlStr = CStr(SqlStr) & " and D.SubCode=" & Val(Trim(Microsoft.VisualBasic.Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
                End If
            End If
            If Val(CboLotNo.Text) > 0 Then
                SqlStr = CStr(SqlStr) & " and isnull(D.LotNo,0)=" & Val(CboLotNo.Text)
            End If
            If Trim(CmbParty.Text) <> "" And Trim(CmbParty.Text) <> "ALL" Then
                If Val(Trim(Microsoft.VisualBasic.Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    SqlStr = CStr(SqlStr) & " and isnull(D.Maker,0)=" & Val(Trim(Microsoft.VisualBasic.Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                End If
            Else
                If Trim(CboCity.Text) <> "" And Trim(CboCity.Text) <> "ALL" Then
                    SqlStr = CStr(SqlStr) & " and isnull(D.Maker,0) in(Select distinct CusCode from " & MAINDB & ".Dbo.Customer where isnull(de,'')<>'Y' and City='" & Replace(Trim(CboCity.Text), "'", "''") & "') "
                End If
            End If
            SqlStr = CStr(SqlStr) & " group by LotNo,lotintlineset,subcode,maker,RDate "
        Next
        ' The per-node table is cleared on RepTranCon before SKCREATE runs the SELECT INTO,
        ' because SELECT INTO fails when its target table already exists. Each workstation keeps
        ' its own copy through Node_ID.
        SKCLEAR("SKVLOTREP" & Trim(Node_ID), RepTranCon)
        If SKCREATE(SqlStr, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "A.Developer")
            Con.Close()
            Exit Sub
        End If

        ' Column names and order come from this first branch: Sno, maker, VendorName, ItemName,
        ' subCode, six quantity and weight columns, then LotNo. The grid column indexes below rely
        ' on that order. Sno 0 here is the vendor header row: the vendor name goes into ItemName
        ' and LotNo is 0, so it sorts ahead of that vendor's lots.
        SqlStr = "select 0 Sno,maker,VendorName,VendorName ItemName,Null subCode,Null Pur_Qty,Null Sal_Qty,Null Oth_Qty,Null Pur_Wt,Null Sal_Wt,Null Oth_Wt,0 LotNo from SKVLOTREP" & Trim(Node_ID) & " D "
        SqlStr = CStr(SqlStr) & " where  ISNULL(subcode,0)<>0  group by maker,VendorName  "
        SqlStr = CStr(SqlStr) & " union all "
        ' Lot header rows carry the lot date in dd/mm/yyyy style (style 103), then "Lot No :" and
        ' the lot number. They share Sno 0 with the vendor header but carry the real LotNo, so
        ' each one sorts ahead of its own detail rows.
        SqlStr = CStr(SqlStr) & " select 0 Sno,maker,VendorName,isnull(convert(varchar,LDate,103),'') + ' Lot No : ' + cast(LotNo as varchar(40))  ItemName,Null subCode,Null Pur_Qty,Null Sal_Qty,Null Oth_Qty,Null Pur_Wt,Null Sal_Wt,Null Oth_Wt,LotNo from SKVLOTREP" & Trim(Node_ID) & " D "
        SqlStr = CStr(SqlStr) & " where  ISNULL(subcode,0)<>0  group by maker,VendorName,LotNo,LDate  "
        SqlStr = CStr(SqlStr) & " union all "
        ' Detail rows (Sno 1), one per sub-product within a lot. Issue rows whose IType is SA, SR
        ' or OD count as sales and every other IType counts as Oth. Receipt rows have a NULL
        ' IType, so they fall into Oth, but their SalQty and SalAmount are 0 and add nothing
        ' there.
        SqlStr = CStr(SqlStr) & " select 1 Sno,maker,VendorName,ItemName,subCode,SUM(PQty) Pur_Qty,SUM(case when isnull(IType,'') in('SA','SR','OD') then SalQty else 0 end) Sal_Qty,SUM(case when isnull(IType,'') not in('SA','SR','OD') then SalQty else 0 end) Oth_Qty,sum(PAmount) Pur_Amt,SUM(case when isnull(IType,'') in('SA','SR','OD') then SalAmount else 0 end) Sal_Amt,SUM(case when isnull(IType,'') not in('SA','SR','OD') then SalAmount else 0 end) Oth_Amt,LotNo from SKVLOTREP" & Trim(Node_ID) & " D "
        SqlStr = CStr(SqlStr) & " where ISNULL(subcode,0)<>0  group by subcode,maker,VendorName,ItemName,LotNo  "
        ' Vendor subtotal (Sno 2). LotNo is set to a value larger than any real lot number, so
        ' ORDER BY LotNo puts it after all of that vendor's lots.
        SqlStr = CStr(SqlStr) & " union all  select 2 Sno,maker,VendorName,Null ItemName,Null subCode,SUM(PQty) Pur_Qty,SUM(case when isnull(IType,'') in('SA','SR','OD') then SalQty else 0 end) Sal_Qty,SUM(case when isnull(IType,'') not in('SA','SR','OD') then SalQty else 0 end) Oth_Qty,sum(PAmount) Pur_Amount,SUM(case when isnull(IType,'') in('SA','SR','OD') then SalAmount else 0 end) Sal_Amt,SUM(case when isnull(IType,'') not in('SA','SR','OD') then SalAmount else 0 end) Oth_Amt,999999999999.99999 LotNo "
        SqlStr = CStr(SqlStr) & " from SKVLOTREP" & Trim(Node_ID) & " D where ISNULL(subcode,0)<>0  group by maker,VendorName "
        ' Grand total (Sno 3), with no grouping. VendorName is a run of 'z' characters, so under
        ' ordering by VendorName it falls after the vendor names that sort lower.
        SqlStr = CStr(SqlStr) & " union all  select 3 Sno,Null maker,'zzzzzzzzzzzzzzzzzzzzz' VendorName,'TOTAL' ItemName,Null subCode,SUM(PQty) Pur_Qty,SUM(case when isnull(IType,'') in('SA','SR','OD') then SalQty else 0 end) Sal_Qty,SUM(case when isnull(IType,'') not in('SA','SR','OD') then SalQty else 0 end) Oth_Qty,sum(PAmount) Pur_Amount,SUM(case when isnull(IType,'') in('SA','SR','OD') then SalAmount else 0 end) Sal_Amt,SUM(case when isnull(IType,'') not in('SA','SR','OD') then SalAmount else 0 end) Oth_Amt,999999999999.99999 LotNo from SKVLOTREP" & Trim(Node_ID) & " D where ISNULL(subcode,0)<>0  "
        ' Within one vendor the order is LotNo and then Sno. With lot 5, for example, the order
        ' is: vendor header (LotNo 0), lot 5 header (Sno 0), lot 5 details (Sno 1), and then the
        ' subtotal.
        SqlStr = CStr(SqlStr) & " order by VendorName,maker,LotNo,Sno,ItemName "
        ADAP = New SqlDataAdapter(SqlStr, Con)
        DSET = New DataSet
        ADAP.Fill(DSET, "SKVLOTREPORT" & Node_ID)
        With Msf
            .DataSource = Nothing
            .DataSource = DSET.Tables("SKVLOTREPORT" & Node_ID)
            .Height = 475 : .Refresh()
            ' The grid shows the query's columns from index 0 with no extra header column. It
            ' hides Sno, maker, VendorName, subCode and LotNo, and widens ItemName (index 3)
            ' because it holds the header text.
            .Cols(0).Visible = False
            .Cols(1).Visible = False
            .Cols(2).Visible = False
            .Cols(3).Width = 400
            .Cols(4).Visible = False
            .Cols(5).Width = 125
            .Cols(6).Width = 125
            .Cols(7).Width = 100
            .Cols(8).Width = 150
            .Cols(9).Width = 150
            .Cols(10).Width = 140
            .Cols(11).Visible = False
            .Focus()
            Dim Style As C1.Win.C1FlexGrid.CellStyle = Nothing
            Style = .Styles.Add("Yellow")
            Style.BackColor = Color.Yellow
            Dim Style1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Style1 = .Styles.Add("Cyan")
            Style1.BackColor = Color.Cyan
            Dim Style2 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Style2 = .Styles.Add("White")
            Style2.BackColor = Color.White
            Dim Style3 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Style3 = .Styles.Add("Blue")
            Style3.BackColor = Color.MediumPurple
            Dim Style4 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Style4 = .Styles.Add("Green")
            Style4.BackColor = Color.LightGreen
            Dim Style5 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Style5 = .Styles.Add("Rose")
            Style5.BackColor = Color.DeepPink
            Dim Style6 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Style6 = .Styles.Add("Gray")
            Style6.BackColor = Color.LightGray
            Dim Style7 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Style7 = .Styles.Add("Orange")
            Style7.BackColor = Color.Orange
            Last_Flag = 0
            ' Row 0 is the column header, so the loop starts at 1 and colours each row by its Sno
            ' in column 0. The query yields Sno 0 to 3, which map to yellow headers, white
            ' details, cyan vendor subtotals and the orange grand total.
            For j As Integer = 1 To .Rows.Count - 1
                If Val(.Item(j, 0)) = 0 Then
                    For i As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(j, i, Style)
                    Next
                ElseIf Val(.Item(j, 0)) = 1 Then
                    For i As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(j, i, Style2)
                    Next
                ElseIf Val(.Item(j, 0)) = 2 Then
                    For i As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(j, i, Style1)
                    Next
                ElseIf Val(.Item(j, 0)) = 3 Then
                    For i As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(j, i, Style7)
                    Next
                ElseIf Val(.Item(j, 0)) = 4 Then
                    For i As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(j, i, Style7)
                    Next
                ElseIf Val(.Item(j, 0)) = 5 Then
                    For i As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(j, i, Style5)
                    Next
                ElseIf Val(.Item(j, 0)) = 6 Then
                    For i As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(j, i, Style1)
                    Next
                ElseIf Val(.Item(j, 0)) = 7 Then
                    For i As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(j, i, Style3)
                    Next
                ElseIf Val(.Item(j, 0)) = 9999 Then
                    For i As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(j, i, Style6)
                    Next
                Else
                    For i As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(j, i, Style2)
                    Next
                End If
            Next
        End With
        Con.Close()

    End Sub
    ''' <summary>
    ''' Sets backcolor through late binding, so any control with that property works. Pattern 1
    ''' gives Aqua, used on Enter to mark the focused input, and any other value gives White, used
    ''' on Leave.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub CboSubProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves on to the From date. F1 reloads the active sub-product list and sends F4 to drop
    ''' it open.
    ''' </summary>
    Private Sub CboSubProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProName.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboSubProName = FillComboBox1(CboSubProName, "Select SubProName Name,SubCode Code from SubProduct where isnull(active,'')<>'N'  order by Name", MainCon, "ALL", 1)
            SendKeys.Send("{F4}")
        End If
    End Sub
    Private Sub CboSubProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        ' Enter on the To date enables CmdView and focuses it, finishing the keyboard path: metal,
        ' party, sub-product, From date, To date, View.
        If e.KeyCode = Keys.Enter Then CmdView.Enabled = True : CmdView.Focus()
    End Sub
    ''' <summary>
    ''' Stops the application with the End statement when MainForm's From date is later than its To
    ''' date. The timer is disabled first so the message box is not raised again while it waits.
    ''' </summary>
    Private Sub SKTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SKTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SKTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
    Private Sub Msf_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Enter
        LblHelp.Text = "[P] PRINT  [F4] EXCEL POSTING"
    End Sub
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Ctrl+P prints the grid fitted to page width, showing the page setup, preview and print
        ' dialogs. The title holds the branch name and the date range, and the page footer reads
        ' "Page n of m" after two tabs.
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim Str As String = ""
            Str = "VENDOR PURCHASE SALES REPORT [" & Trim(DefaultBranchName) & "] FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            Msf.PrintGrid("VENDORPURCHASESALESREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, Str, ControlChars.Tab & ControlChars.Tab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.C Then
            Dim Str As String = ""
            SKCLEAR("SKSalPurComp", TranCon)
            Str = "select 0 TCusCode,Null CustomerName,0 ProCode,0 SubCode,Null ProName,Null SubProName,Null RDate,maker,VendorName,sum(PQty) PurQty,sum(SalQty) SalQty,sum(PAmount) PurAmount,sum(SalAmount) SalAmount into SKSalPurComp from SKVLOTREP" & Trim(Node_ID) & " "
            Str = CStr(Str) & " where isnull(maker,0)<>0 group by maker,VendorName "
            If SKCREATE(Str, TranCon) = True Then
                ' StockFilter and ReportOrder are shared settings that RepStockReport reads. They
                ' are set before the report is reopened, and then its CmdReport_Click is invoked
                ' directly to render the data.
                StockFilter = "VENDORWISEPURSALCOMPARE"
                RepStockReport.Close()
                RepStockReport.Show()
                RepStockReport.LblHead.Text = UCase(Trim(COM))
                RepStockReport.LblReportName.Text = "PURCHASE SALES COMPARE VENDOR WISE"
                ReportOrder = " order by VendorName,Maker "
                RepStockReport.CmdReport_Click(RepStockReport.CmdReport, E1)
            Else
                MsgBox("Geberate Problem Kindly Retry")
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            Dim opensave As New SaveFileDialog()
            Dim strFileName As String = ""
            opensave.Filter = "(*.xls)|*.xls"
            If opensave.ShowDialog() = Windows.Forms.DialogResult.OK Then
                strFileName = opensave.FileName
            End If
            opensave.Dispose()
            If Trim(strFileName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            Msf.SaveExcel(strFileName, "VENDORPURSALESREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim xlApp As Object = StartExcel()
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine." & " This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            xlApp.Workbooks.Open(strFileName)
            xlApp.Visible = True
        End If
    End Sub
    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
    End Sub
    Private Sub Msf_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Leave
        LblHelp.Text = ""
    End Sub
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        ' Enter moves focus to the sub-product list and sends F4 so its dropdown opens right away.
        ' F1 reloads the vendor list using the current city filter.
        If e.KeyCode = Keys.Enter Then
            CboSubProName.Focus() : SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            If Trim(CboCity.Text) <> "" Then
                CmbParty = FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and (Category like 'VENDOR%' OR Category like '%SMITH%') and City='" & Replace(Trim(CboCity.Text), "'", "''") & "' order by Name", MainCon, "ALL", 1)
            Else
                CmbParty = FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and (Category like 'VENDOR%' OR Category like '%SMITH%') order by Name", MainCon, "ALL", 1)
            End If
            SendKeys.Send("{F4}")
        End If
    End Sub
    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboCity_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCity.Enter
        BackColorSk(sender, 1)
        ' Sends F4 on entry so the city dropdown opens as soon as the box gets focus.
        SendKeys.Send("{F4}")
    End Sub
    Private Sub CboCity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCity.KeyDown
        ' Enter rebuilds the vendor list for the chosen city, or for all cities when the box is
        ' blank. It then moves to the vendor list and opens it, so the vendor choices always match
        ' the city.
        If e.KeyCode = Keys.Enter Then
            If Trim(CboCity.Text) <> "" Then
                CmbParty = FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and (Category like 'VENDOR%' OR Category like '%SMITH%') and City='" & Replace(Trim(CboCity.Text), "'", "''") & "' order by Name", MainCon, "ALL", 1)
            Else
                CmbParty = FillComboBox1(CmbParty, "Select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and (Category like 'VENDOR%' OR Category like '%SMITH%') order by Name", MainCon, "ALL", 1)
            End If
            CmbParty.Focus()
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            CboCity = CityBox(CboCity)
        End If
    End Sub
    Private Sub CboCity_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCity.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CmdChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdChart.Click
        ' Calls the View handler first, so SKVLOTREP is rebuilt from the current filters before
        ' the chart reads it. The grid is then hidden and the chart shown in its place.
        Dim SharePORes As Double
        CmdView_Click(CmdView, SKClick)
        Chart1.Visible = True
        Msf.Visible = False
        Dim Sharecount As Double = 0
        Dim Sharepuntil As Double = 0
        ' Yes charts by weight. The weight values are aliased into the PurQty and SalQty columns,
        ' so the plotting loop below reads the same column names in both modes. Purchase values
        ' below zero are counted as 0. The top 25 vendors are taken by sales.
        If MsgBox("Weight Wise ", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "A.Developer") = vbYes Then
            StrStr = "select top 25 0 TCusCode,Null CustomerName,0 ProCode,0 SubCode,Null ProName,Null SubProName,Null RDate,maker,VendorName,sum((case when isnull(PAmount,0)<0 then 0 else PAmount end)) PurQty,sum(SalAmount) SalQty,sum(PAmount) PurAmount,sum(SalAmount) SalAmount from SKVLOTREP" & Trim(Node_ID) & " "
            StrStr = CStr(StrStr) & " where isnull(maker,0)<>0  group by maker,VendorName Order by SalAmount Desc "
            ' The first row of the descending per-vendor sums gives the largest single vendor's
            ' sales in SAmt. STot is the overall sales total, rounded to three decimals, and it is
            ' shown in the legend.
            Dim dset As SqlDataReader = SKDATA("Select sum(isnull(SalAmount,0)) SAmt,(select sum(isnull(SalAmount,0)) SAmt from SKVLOTREP" & Trim(Node_ID) & ") STot from SKVLOTREP" & Trim(Node_ID) & " group by VendorName order by SAmt desc", RepTranCon)
            If dset.Read = True Then
                Sharecount = Val(dset("SAmt") & "")
                SharePORes = Format(Val(dset("STot") & ""), "0.000")
            End If
            dset.Close()
            dset = SKDATA("Select sum(isnull(PAmount,0)) SAmt,(select sum(isnull(PAmount,0)) PAmt from SKVLOTREP" & Trim(Node_ID) & ") STot from SKVLOTREP" & Trim(Node_ID) & " group by VendorName order by SAmt desc", RepTranCon)
            If dset.Read = True Then
                Sharepuntil = Format(Val(dset("STot") & ""), "0.000")
                ' Sharecount keeps the larger of the top vendor's sales and the top vendor's
                ' purchases, so both series fit under the axis maximum set below.
                If Val(Sharecount) < Val(dset("SAmt") & "") Then
                    Sharecount = Val(dset("SAmt") & "")
                End If
            End If
            dset.Close()
        Else
            ' No charts by pieces, with the same layout as the weight branch: top 25 vendors by
            ' sales quantity, purchase quantities below zero counted as 0, and totals for the
            ' legends.
            StrStr = "select top 25 0 TCusCode,Null CustomerName,0 ProCode,0 SubCode,Null ProName,Null SubProName,Null RDate,maker,VendorName,sum((case when isnull(PQty,0)<0 then 0 else PQty end)) PurQty,sum(SalQty) SalQty,sum(PAmount) PurAmount,sum(SalAmount) SalAmount from SKVLOTREP" & Trim(Node_ID) & " "
            StrStr = CStr(StrStr) & " where isnull(maker,0)<>0  group by maker,VendorName Order by SalQty Desc "
            Dim dset As SqlDataReader = SKDATA("Select sum(isnull(SalQty,0)) SAmt,(select sum(isnull(SalQty,0)) SAmt from SKVLOTREP" & Trim(Node_ID) & ") STot from SKVLOTREP" & Trim(Node_ID) & " group by VendorName order by SAmt desc", RepTranCon)
            If dset.Read = True Then
                Sharecount = Val(dset("SAmt") & "")
                SharePORes = Val(dset("STot") & "")
            End If
            dset.Close()
            dset = SKDATA("Select sum(isnull(PQty,0)) SAmt,(select sum(isnull(PQty,0)) SAmt from SKVLOTREP" & Trim(Node_ID) & ") STot from SKVLOTREP" & Trim(Node_ID) & " group by VendorName order by SAmt desc", RepTranCon)
            If dset.Read = True Then
                Sharepuntil = Val(dset("STot") & "")
                If Val(Sharecount) < Val(dset("SAmt") & "") Then
                    Sharecount = Val(dset("SAmt") & "")
                End If
            End If
            dset.Close()
        End If
        Dim DSET1 As SqlDataReader = SKDATA(StrStr, RepTranCon)
        Dim str As String
        With Me.Chart1
            .Series.Clear()
            .Series.Add("Sales ( " & SharePORes & " )")
            .Series.Add("Purchase ( " & Sharepuntil & " )")
            ' With no positive figures, 200 is used as the scale. Both Y axes are set to twice the
            ' peak: a top vendor with 120 sold and another with 150 bought gives Sharecount 150
            ' and an axis maximum of 300.
            If Val(Sharecount) <= 0 Then
                Sharecount = 200
            End If
            .ChartAreas(0).AxisY.Maximum = Sharecount + Sharecount
            .ChartAreas(0).AxisY2.Maximum = Sharecount + Sharecount
            .ChartAreas("ChartArea1").AxisX.IsLabelAutoFit = False
            .ChartAreas("ChartArea1").AxisX.MajorGrid.Enabled = False
            .ChartAreas("ChartArea1").AxisY.MajorGrid.Enabled = False
            .ChartAreas("ChartArea1").AxisX.LabelStyle.Angle = -90
            .ChartAreas("ChartArea1").Position.Width = 100
            .ChartAreas("ChartArea1").Position.Height = 100
            .ChartAreas("ChartArea1").InnerPlotPosition.Auto = True
            .ChartAreas("ChartArea1").AxisX2.IsLabelAutoFit = False
            .ChartAreas("ChartArea1").AxisX2.LabelStyle.Angle = -90
            .Series(0).IsValueShownAsLabel = True : .Series(1).IsValueShownAsLabel = True
            .Series(0).SmartLabelStyle.Enabled = False : .Series(0).LabelAngle = -90
            .Series(1).SmartLabelStyle.Enabled = False : .Series(1).LabelAngle = -90
            .Series(1).LabelForeColor = Color.Black
            .Series(0).Item("BarLabelStyle") = "Center"
            str = ""
            While DSET1.Read = True
                str = ""
                ' Each sales label adds that vendor's sell-through percentage, SalQty / PurQty ×
                ' 100. For example, 30 sold against 40 bought gives "75.00 %". It is skipped when
                ' the overall sales total or the vendor's purchase figure is not above zero, so
                ' there is no division by zero.
                If Val(SharePORes) > 0 AndAlso Val(DSET1("PurQty") & "") > 0 Then str = Format(((Val(DSET1("SalQty") & "") / Val(DSET1("PurQty"))) * 100), "0.00") & " %"
                ' Point values are formatted to whole numbers. The X label for sales carries the
                ' vendor name and, on a new line, the percentage. The purchase point uses the bare
                ' name.
                .Series(0).Points.AddXY(Trim(CStr(DSET1("VendorName") & "")) & vbCrLf & str, Format(Val(DSET1("SalQty") & ""), "0"))
                .Series(1).Points.AddXY(Trim(CStr(DSET1("VendorName") & "")), Format(Val(DSET1("PurQty") & ""), "0"))
            End While
        End With
        DSET1.Close()
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub

    Private Sub cboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub cboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmbParty.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        End If
    End Sub

    Private Sub cboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub cboMetal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Draws the chart into the page's margin rectangle. It is attached only to the PrintDocument
    ''' that cmdChartPrint_Click creates.
    ''' </summary>
    Private Sub pds_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim rect As New Rectangle(ev.MarginBounds.X, ev.MarginBounds.Y, ev.MarginBounds.Width, ev.MarginBounds.Height)
        Chart1.Printing.PrintPaint(ev.Graphics, rect)
    End Sub

    ''' <summary>
    ''' Builds a new landscape PrintDocument and hooks pds_PrintPage to it. Cancelling the printer
    ''' dialog ends the method, and otherwise Print raises PrintPage, which draws the chart.
    ''' </summary>
    Private Sub cmdChartPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChartPrint.Click
        Dim pds As New System.Drawing.Printing.PrintDocument
        AddHandler pds.PrintPage, New System.Drawing.Printing.PrintPageEventHandler(AddressOf pds_PrintPage)
        pds.DefaultPageSettings.Landscape = True
        PrintDialog1.Document = pds : If PrintDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        PrintDialog1.PrinterSettings.PrinterName = PrintDialog1.PrinterSettings.PrinterName
        Chart1.Printing.PrintDocument.DefaultPageSettings.Landscape = True
        pds.Print()
    End Sub
End Class
