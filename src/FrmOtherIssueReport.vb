' Builds and shows an issue report of OthIssue rows for a date range, with RecIss 'I', BillType
' 'OI' and De not 'Y'. The user can narrow it by metal, branch, counter, tag type, product,
' sub-product, size, cash counter and remarks. Filter combos are loaded on form load or on F1, and
' Enter moves focus along a fixed chain of combos; the product, sub-product and size lists are
' rebuilt from the choices made earlier in that chain. The View button turns the filtered rows
' into a per-node SQL view and reads it back as a five-part union of headings, detail rows and
' totals. That union is shown in the Msf grid, coloured by row kind, and can be printed with
' Ctrl+P or exported to Excel with F4.
Imports System.Data.SqlClient
Public Class FrmOtherIssueReport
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
    ''' Shared scratch text for the product, sub-product and size list queries; every handler that
    ''' uses it assigns a fresh SELECT first and then appends its filters, so no value carries over
    ''' between keystrokes.
    ''' </summary>
    Dim StrStr As String = ""
    ''' <summary>
    ''' Runs each time the form gains activation, not only the first time, so the fixed size and the
    ''' minimising of the other windows are applied again whenever the user returns to this form.
    ''' </summary>
    Private Sub FrmOtherIssueReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 600
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    ''' <summary>
    ''' Minimises every open form except those whose Tag is "mainform" and this form itself. CStr of
    ''' a Nothing Tag gives an empty string, so untagged forms are minimised as well.
    ''' </summary>
    Private Sub VisibleSep()
        Dim frm As Form
        For Each frm In Application.OpenForms
            If Trim(CStr(frm.Tag)) <> "mainform" And Trim(frm.Name) <> Me.Name Then frm.WindowState = FormWindowState.Minimized
        Next
    End Sub
    ''' <summary>
    ''' Exit only minimises the form, so it stays in Application.OpenForms with its filters and grid
    ''' intact, and the main form's picture and view are restored as on a real close.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
    ''' <summary>
    ''' Restores the main form's picture and view when the form is actually closed, matching what
    ''' the Exit button does when it minimises.
    ''' </summary>
    Private Sub FrmOtherIssueReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub
    Private Sub FrmOtherIssueReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1250
        Me.Height = 600
        Call emp()
        ' Going through a dd/MMM/yyyy string drops the time of day, so both pickers open at
        ' midnight of ServerDate and the default report covers that single day.
        DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        cboMetal.Focus()
    End Sub
    ''' <summary>
    ''' Loads the metal, branch, counter and tag-type combos, each with an "ALL" entry passed to the
    ''' fill helpers. Product, sub-product and size are left empty until the Enter chain builds them
    ''' from these choices.
    ''' </summary>
    Private Sub emp()
        cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        ' When the DEFAULTBRANCHCODE parameter reads as 0, branches are listed by name. Otherwise
        ' a union puts that branch first (Rno 1) ahead of all other active branches (Rno 2); for
        ' example, a parameter of 3 lists branch 3 first.
        CboBranch = FillComboBox1(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "ALL", 1)
        CboPCounter = FillComboBox1(CboPCounter, "select counter Name,CounterCode Code from PCounter where isnull(active,'')<>'N' order by Counter", MainCon, "ALL", 1)
        CboTagType = FillComboBox1(CboTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", MainCon, "ALL", 1)
    End Sub
    Private Sub CboTagType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter here builds the product list, because products come next in the focus chain; it is
    ''' limited to active products of the chosen metal and counter. F1 only reloads the tag-type
    ''' list itself.
    ''' </summary>
    Private Sub CboTagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTagType.KeyDown
        If e.KeyCode = Keys.Enter Then
            StrStr = "select ProName Name,Procode Code from Product P where isnull(active,'')<>'N' "
            ' The filter value is the text after the first backtick: for "ABC`12", InStr returns 4
            ' and Mid from 5 gives "12". If there is no backtick, InStr returns 0 and the whole
            ' text is used. Quotes are doubled because the value is placed inside a SQL string
            ' literal.
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then StrStr &= " and isnull(P.Metal,'')='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then StrStr &= " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
            StrStr &= " order by ProName"
            CboProName = FillComboBox1(CboProName, StrStr, MainCon, "ALL", 1)
            CboProName.Focus()
        Else
            If e.KeyCode = Keys.F1 Then
                CboTagType = FillComboBox1(CboTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", MainCon, "ALL", 1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds the report in two stages. The filtered OthIssue rows are first defined as a view
    ''' named after Node_ID, so each node works on its own copy of the filter. That view is then
    ''' grouped into heading, detail and total rows and loaded into the grid.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim Rs As New SqlConnection
        Dim DAdapt As SqlDataAdapter
        Dim DataSet1 As DataSet
        Dim StrReport As String = ""
        Rs.ConnectionString = TranStr
        Dim CashCounterCondition As String = ""
        ' The cash counter combo holds names rather than codes, so the condition looks up the code
        ' of the first CashCounter row with that name. An empty selection or "ALL" (in any case)
        ' adds no condition.
        If Trim(CboCashCounter.Text) <> "" And UCase(Trim(CboCashCounter.Text)) <> "ALL" Then
            CashCounterCondition = " and T.CashCounterCode=(Select top 1 CashCounterCode from " & MAINDB & ".Dbo.CashCounter where Cashcounter='" & Replace(Trim(CboCashCounter.Text), "'", "''") & "') "
        End If
        ' ProductGroup and ProName are reached through nested lookups from SubCode to
        ' SubProduct.ProCode, then to Product, then to ProductGroup. Amount and Tax exclude
        ' diamond and stone parts: Amount 10000, DiamondAmt 2000 and StoneAmt 500 give 7500; Tax
        ' 300 less 60 and 15 gives 225; Total is 7725. DiffWt is tag gross weight less issued
        ' weight, so 10.500 and 10.250 give 0.250.
        StrReport = "select RDate,(Select top 1 ProductGroup from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode= (Select Top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where Procode=(select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode))) ProductGroup,(Select Top 1 ProName from " & MAINDB & ".Dbo.Product where Procode=(select Top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode)) ProName,Metal,(select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) ItemName,TagId,TagPieces,Pieces,TagRateId,RateId,TagGrsWeight,Weight Weight,isnull(TagGrsWeight,0)-isnull(Weight,0) DiffWt, TagNetWeight,NetWeight,TagDiaWt,DiamondWt,TagStnWt,StoneWt,TagDiamondAmt,DiamondAmt,TagStoneAmt,StoneAmt,TagStonePcs,StonePcs,TagDiamondPcs,DiamondPcs,Rate,' ' StoneCalc,isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0) Amount,isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0) Tax,(isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) Total,BillType,RecIss,Purity,Wastage,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,BillRemarks Remarks from OthIssue T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & _
            " and T.RecIss='I' AND ISNULL(T.BILLTYPE,'')='OI' "
        If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
            If Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)) <> "" Then
                StrReport = StrReport & " and t.metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
            End If
        End If
        If Trim(CboReamrks.Text) <> "" Then StrReport = StrReport & " and isnull(BillRemarks,'')='" & Replace(Trim(CboReamrks.Text), "'", "''") & "' "
        StrReport = StrReport & CashCounterCondition
        If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then
            ' Val returns 0 for text that is not a number, so a code of 0 or an unparsable
            ' selection adds no product condition rather than filtering to code 0. The
            ' sub-product, size, tag type, counter and branch filters below follow the same rule.
            If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                StrReport = StrReport & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
            End If
        End If
        If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
            If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                StrReport = StrReport & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
            End If
        End If
        If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                StrReport = StrReport & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1)))
            End If
        End If
        If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                StrReport = StrReport & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1)))
            End If
        End If
        If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
            If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                StrReport = StrReport & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1)))
            End If
        End If
        If Trim(CboBranch.Text) <> "" And Trim(CboBranch.Text) <> "ALL" Then
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                StrReport = StrReport & " and isnull(t.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            End If
        End If
        ' The view name is the same on every run from this node, and SQL Server refuses a CREATE
        ' VIEW whose name already exists, so SKCLEAR is handed that name before SKCREATE defines
        ' it again from StrReport.
        Call SKCLEAR("SKOISSUEREP" & Trim(Node_ID), TranCon)
        Call SKCREATE("Create View SKOISSUEREP" & Trim(Node_ID) & " as " & StrReport, TranCon)
        ' Sno 2 detail rows: all rows that share a product group, metal, tag, item, date and
        ' remarks are summed into one line, and the date is shown as dd/mm/yyyy (style 103).
        StrReport = "Select 2 Sno,Metal,MetalOrder,convert(varchar,RDate,103) Dates,ItemName,TagID,sum(TagPieces) TagPieces,sum(Pieces) Pieces,sum(TagGrsWeight) TagWeight,sum(Weight) SalesWt,sum(isnull(TagGrsWeight,0)-isnull(Weight,0)) DiffWt,sum(TagNetWeight) TagNetWeight,sum(NetWeight) NetWeight,sum(TagRateId) TagRateId,sum(RateId) RateId,sum(TagDiamondPcs) TagDiaPcs,sum(DiamondPcs) DiaPcs,sum(TagDiaWt) TagDiaWt,sum(DiamondWt) DiaWt,sum(TagDiamondAmt) TagDiaAmt,sum(DiamondAmt) DiaAmt,sum(TagStonePcs) TagStnPcs,sum(StonePcs) StnPcs,sum(TagStnWt) TagStnWt,sum(StoneWt) StnWt,sum(TagStoneAmt) TagStnAmt,sum(StoneAmt) StnAmt,Remarks,ProductGroup,2 Rno from SKOISSUEREP" & Trim(Node_ID) & " S left join " & MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal group by ProductGroup,metal,TagId,Itemname,metalorder,StoneCalc,Remarks,RDate  "
        StrReport &= " union all  "
        ' Sno 3 metal totals sum every row of a metal, whatever its group. Rno 999 places each of
        ' them after all of that metal's group rows.
        StrReport &= " select 3 Sno,Metal,MetalOrder,Null Dates,'TOTAL' ItemName,Null TagID,sum(TagPieces) TagPieces,sum(Pieces) Pieces,sum(TagGrsWeight) TagWeight,sum(Weight) Weight,sum(isnull(TagGrsWeight,0)-isnull(Weight,0)) DiffWt,sum(TagNetWeight) TagNetWeight,sum(NetWeight) NetWeight,sum(TagRateId) TagRateId,sum(RateId) RateId,sum(TagDiamondPcs) TagDiaPcs,sum(DiamondPcs) DiaPcs,sum(TagDiaWt) TagDiaWt,sum(DiamondWt) DiaWt,sum(TagDiamondAmt) TagDiaAmt,sum(DiamondAmt) DiaAmt,sum(TagStonePcs) TagStnPcs,sum(StonePcs) StnPcs,sum(TagStnWt) TagStnWt,sum(StoneWt) StnWt,sum(TagStoneAmt) TagStnAmt,sum(StoneAmt) StnAmt,Null Remarks,Null ProductGroup,999 Rno from SKOISSUEREP" & Trim(Node_ID) & " S left join " & MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal group by metal,metalorder  "
        StrReport &= " union all  "
        ' Sno 0 metal heading: one row per metal, carrying only the metal's name from the Metal
        ' table in ItemName. If no Metal row matches, the left join leaves that name null.
        StrReport &= " select 0 Sno,Metal,MetalOrder,Null Dates,MetalName ItemName,Null TagID,Null TagPieces,Null Pieces,Null TagWeight,Null Weight,Null DiffWt,Null TagNetWeight,Null NetWeight,Null TagRateId,Null RateId,Null TagDiaPcs,Null DiaPcs,Null TagDiaWt,Null DiaWt,Null TagDiaAmt,Null DiaAmt,Null TagStnPcs,Null StnPcs,Null TagStnWt,Null StnWt,Null TagStnAmt,Null StnAmt,Null Remarks,Null ProductGroup,0 Rno from SKOISSUEREP" & Trim(Node_ID) & " S left join " & MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal group by metal,metalorder,MetalName  "
        StrReport &= " union all"
        ' Sno 4 group totals sum each product group within a metal. StoneCalc is the constant ' '
        ' in the view, so grouping on it never splits a group.
        StrReport &= " Select 4 Sno,Metal,MetalOrder,Null Dates,'TOTAL' ItemName,Null TagID,sum(TagPieces) TagPieces,sum(Pieces) Pieces,sum(TagGrsWeight) TagWeight,sum(Weight) SalesWt,sum(isnull(TagGrsWeight,0)-isnull(Weight,0)) DiffWt,sum(TagNetWeight) TagNetWeight,sum(NetWeight) NetWeight,sum(TagRateId) TagRateId,sum(RateId) RateId,sum(TagDiamondPcs) TagDiaPcs,sum(DiamondPcs) DiaPcs,sum(TagDiaWt) TagDiaWt,sum(DiamondWt) DiaWt,sum(TagDiamondAmt) TagDiaAmt,sum(DiamondAmt) DiaAmt,sum(TagStonePcs) TagStnPcs,sum(StonePcs) StnPcs,sum(TagStnWt) TagStnWt,sum(StoneWt) StnWt,sum(TagStoneAmt) TagStnAmt,sum(StoneAmt) StnAmt,Null Remarks,ProductGroup,2 Rno from SKOISSUEREP" & Trim(Node_ID) & " S left join " & MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal group by metal,ProductGroup,metalorder,StoneCalc  "
        StrReport &= " union all"
        ' Sno 1 group heading: one row per product group within a metal, with the group name in
        ' ItemName and every figure null.
        StrReport &= " Select 1 Sno,Metal,MetalOrder,Null Dates,ProductGroup ItemName,Null TagID,Null TagPieces,Null Pieces,Null TagWeight,Null SalesWt,Null DiffWt,Null TagNetWeight,Null NetWeight,Null TagRateId,Null RateId,Null TagDiaPcs,Null DiaPcs,Null TagDiaWt,Null DiaWt,Null TagDiaAmt,Null DiaAmt,Null TagStnPcs,Null StnPcs,Null TagStnWt,Null StnWt,Null TagStnAmt,Null StnAmt,Null Remarks,ProductGroup,2 Rno from SKOISSUEREP" & Trim(Node_ID) & " S left join " & MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal group by metal,ProductGroup,metalorder,StoneCalc  "
        ' Rows are kept together per metal, and within a metal Rno puts the metal heading ahead of
        ' its group rows and the metal total after them. Within one metal and group, Sno puts the
        ' heading (1) before the details (2) and the group total (4).
        StrReport &= " order by metalorder,metal,Rno,ProductGroup,sno,itemname "
        DAdapt = New SqlDataAdapter(StrReport, Rs)
        DataSet1 = New DataSet
        ' The Finally block disposes the connection even when opening or filling throws, and the
        ' exception still reaches the caller; in that case the grid keeps its previous contents.
        Try
            Rs.Open()
            DAdapt.Fill(DataSet1, "SKOISSUEREPORT" & Node_ID)
        Finally
            Rs.Dispose()
        End Try
        ' The data source is cleared before the new table is bound, so the grid rebuilds its
        ' columns from the fresh result. The column indexes below follow the column order of the
        ' union's SELECT list.
        With Msf
            .DataSource = Nothing
            .DataSource = DataSet1.Tables("SKOISSUEREPORT" & Node_ID)
            .Refresh()
            .Cols(0).Visible = False
            .Cols(1).Visible = False
            .Cols(2).Visible = False
            .Cols(3).Width = 90
            .Cols(4).Width = 250
            .Cols(5).Width = 55
            .Cols(7).Width = 75
            .Cols(7).Visible = False
            .Cols(9).Width = 75
            .Cols(9).Visible = False
            .Cols(10).Visible = False
            .Cols(11).Width = 75
            .Cols(12).Visible = False
            .Cols(13).Width = 55
            .Cols(14).Visible = False
            .Cols(15).Width = 75
            .Cols(16).Visible = False
            .Cols(17).Width = 75
            .Cols(18).Visible = False
            ' For the listed company codes, columns 19 to 26 are all hidden. For every other
            ' company, columns 19, 21 and 23 are given widths and 20, 22 and 24 are hidden, while
            ' 25 and 26 keep their defaults.
            If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                .Cols(19).Visible = False
                .Cols(20).Visible = False
                .Cols(21).Visible = False
                .Cols(22).Visible = False
                .Cols(23).Visible = False
                .Cols(24).Visible = False
                .Cols(25).Visible = False
                .Cols(26).Visible = False
            Else
                .Cols(19).Width = 55
                .Cols(20).Visible = False
                .Cols(21).Width = 75
                .Cols(22).Visible = False
                .Cols(23).Width = 75
                .Cols(24).Visible = False
            End If
            .Cols(28).Visible = False
            .Cols(29).Visible = False
            .AutoSizeCols()
            .Focus()
            Dim Disc, ProductGroup, Metal, Pcs, WeightG, Amount, Stotal, wtvat, WasAmt, mktotal, vatamt, GrossAmt, roundoff, grandtotal, DuePcs, DueWt, RecdPcs, RecdWt, Sno, totalkarat, WeightH, netAmount, NetTotdisc, ReturnAdj, Rateid As C1.Win.C1FlexGrid.CellStyle
            Dim amt, totamt As Double
            Dim stk As C1.Win.C1FlexGrid.CellStyle
            Dim nrow, ncol, n As Integer
            Rateid = Nothing
            ' Each named style gets one back colour. Which colour a row receives depends only on
            ' the Sno and Rno values read in the loop below, not on the style or variable names.
            Rateid = .Styles.Add("Yellow")
            Rateid.BackColor = Color.Yellow
            stk = Nothing
            stk = .Styles.Add("Cyan")
            stk.BackColor = Color.Cyan
            wtvat = Nothing

            wtvat = .Styles.Add("White")
            wtvat.BackColor = Color.White
            Disc = Nothing

            Disc = .Styles.Add("Blue")
            Disc.BackColor = Color.MediumPurple
            Sno = Nothing
            Sno = .Styles.Add("Green")
            Sno.BackColor = Color.LightGreen
            RecdPcs = Nothing
            RecdPcs = .Styles.Add("Rose")
            RecdPcs.BackColor = Color.DeepPink
            ProductGroup = Nothing
            ProductGroup = .Styles.Add("Gray")
            ProductGroup.BackColor = Color.LightGray
            WeightH = Nothing
            WeightH = .Styles.Add("Orange")
            WeightH.BackColor = Color.Orange
            ncol = 0
            ' Starts at row 1, leaving row 0 untouched. Each row gets a style for all of its
            ' columns: column 0 is read as Sno and, for most kinds, paired with Rno. The query
            ' yields metal headings green, group headings yellow, details white, group totals grey
            ' and metal totals cyan; any other combination falls through to white.
            For n = 1 To .Rows.Count - 1
                If Val(.Item(n, 0)) = 0 Then
                    For ncol = 0 To .Cols.Count - 1
                        .SetCellStyle(n, ncol, Sno)
                    Next
                ElseIf Val(.Item(n, 0)) = 1 And Val(.Item(n, "Rno")) = 2 Then
                    For ncol = 0 To .Cols.Count - 1
                        .SetCellStyle(n, ncol, Rateid)
                    Next
                ElseIf Val(.Item(n, 0)) = 2 And Val(.Item(n, "Rno")) = 2 Then
                    For ncol = 0 To .Cols.Count - 1
                        .SetCellStyle(n, ncol, wtvat)
                    Next
                ElseIf Val(.Item(n, 0)) = 4 And Val(.Item(n, "Rno")) = 2 Then
                    For ncol = 0 To .Cols.Count - 1
                        .SetCellStyle(n, ncol, ProductGroup)
                    Next
                ElseIf Val(.Item(n, 0)) = 5 Then
                    For ncol = 0 To .Cols.Count - 1
                        .SetCellStyle(n, ncol, RecdPcs)
                    Next
                ElseIf Val(.Item(n, 0)) = 3 And Val(.Item(n, "Rno")) = 999 Then
                    For ncol = 0 To .Cols.Count - 1
                        .SetCellStyle(n, ncol, stk)
                    Next
                ElseIf Val(.Item(n, 0)) = 7 Then
                    For ncol = 0 To .Cols.Count - 1
                        .SetCellStyle(n, ncol, Disc)
                    Next
                ElseIf Val(.Item(n, 0)) = 9999 Then
                    For ncol = 0 To .Cols.Count - 1
                        .SetCellStyle(n, ncol, stk)
                    Next
                Else
                    For ncol = 0 To .Cols.Count - 1
                        .SetCellStyle(n, ncol, wtvat)
                    Next
                End If
            Next

        End With
    End Sub

    ''' <summary>
    ''' Late-bound: it works for any control passed in that has a BackColor property. Pattern 1
    ''' highlights the focused control in aqua, and any other value restores white, which is why
    ''' Enter handlers pass 1 and Leave handlers pass 0.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub CboPCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounter.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves on to tag type. F1 reloads the active counter list, which also discards any
    ''' product list already built from an earlier counter choice only when that list is next
    ''' rebuilt.
    ''' </summary>
    Private Sub CboPCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboTagType.Focus()
        Else
            If e.KeyCode = Keys.F1 Then
                CboPCounter = FillComboBox1(CboPCounter, "select counter Name,CounterCode Code from PCounter where isnull(active,'')<>'N' order by Counter", MainCon, "ALL", 1)
            End If
        End If
    End Sub
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves on to the counter. F1 reloads branches with the same default-branch-first
    ''' ordering used at load time.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboPCounter.Focus()
        Else
            If e.KeyCode = Keys.F1 Then
                CboBranch = FillComboBox1(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "ALL", 1)
            End If
        End If
    End Sub
    Private Sub CboProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProName.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter builds the sub-product list for the chosen metal, counter and product; sub-products
    ''' and their parent products must both be active. F1 rebuilds the product list itself from the
    ''' current metal and counter.
    ''' </summary>
    Private Sub CboProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProName.KeyDown
        If e.KeyCode = Keys.Enter Then
            StrStr = "select SubProName Name,SubCode Code from SubProduct S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then StrStr &= " and isnull(P.Metal,'')='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then StrStr &= " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
            If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then StrStr &= " and isnull(P.procode,0) =" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " "
            StrStr &= " order by SubProName"
            CboSubProName = FillComboBox1(CboSubProName, StrStr, MainCon, "ALL", 1)
            CboSubProName.Focus()
        Else
            If e.KeyCode = Keys.F1 Then
                StrStr = "select ProName Name,Procode Code from Product P where isnull(active,'')<>'N' "
                If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then StrStr &= " and isnull(P.Metal,'')='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
                If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then StrStr &= " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
                StrStr &= " order by ProName"
                CboProName = FillComboBox1(CboProName, StrStr, MainCon, "ALL", 1)
            End If
        End If
    End Sub
    Private Sub CboSubProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter builds the size list from SizeMaster joined to Product, so sizes are narrowed by
    ''' metal, counter and product but not by the chosen sub-product. F1 rebuilds the sub-product
    ''' list with the same filters used from the product combo.
    ''' </summary>
    Private Sub CboSubProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProName.KeyDown
        If e.KeyCode = Keys.Enter Then
            StrStr = "select SizeName Name,sizeCode Code from SizeMaster S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then StrStr &= " and isnull(P.Metal,'')='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then StrStr &= " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
            If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then StrStr &= " and isnull(P.procode,0) =" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " "
            StrStr &= " order by SizeName"
            CboSize = FillComboBox1(CboSize, StrStr, MainCon, "ALL", 1)
            CboSize.Focus()
        Else
            If e.KeyCode = Keys.F1 Then
                StrStr = "select SubProName Name,SubCode Code from SubProduct S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
                If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then StrStr &= " and isnull(P.Metal,'')='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
                If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then StrStr &= " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
                If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then StrStr &= " and isnull(P.procode,0) =" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " "
                StrStr &= " order by SubProName"
                CboSubProName = FillComboBox1(CboSubProName, StrStr, MainCon, "ALL", 1)
            End If
        End If
    End Sub
    Private Sub CboSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' End of the combo chain: Enter moves on to the from-date, then the to-date, and then the View
    ''' button.
    ''' </summary>
    Private Sub CboSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSize.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboPCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounter.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProName.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboStProcode_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboStSubcode_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboSubProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboTagType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter on the to-date enables View, so the report can be run after stepping through the date
    ''' pickers.
    ''' </summary>
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Enabled = True
            CmdView.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The timer is switched off before the message box opens, so it cannot tick again and stack
    ''' further messages while the box waits. End then terminates the whole application once the
    ''' main form's from-date passes its to-date.
    ''' </summary>
    Private Sub SKTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SKTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SKTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
    ''' <summary>
    ''' Enter moves on to branch. F1 reloads the metal list through FillComboBox, the same helper
    ''' used at load, with "ALL" as its extra entry.
    ''' </summary>
    Private Sub cboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        Else
            If e.KeyCode = Keys.F1 Then
                cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
            End If
        End If
    End Sub

    Private Sub CboTagType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTagType.SelectedIndexChanged
    End Sub

    Private Sub CboSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSize.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Ctrl+P prints the grid fitted to page width, with page setup, print and preview dialogs. The
    ''' first text passed carries the cash counter and from-date, and the second carries the
    ''' to-date. F4 exports the grid to an .xls file.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Msf.PrintGrid("OTHERISSUEREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth + C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog + C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog + C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, "OTHER ISSUE REPORT -  " & Trim(CboCashCounter.Text) & " " & Format(DtpFrDate.Value, "dd/MMM/yyyy"), " - " & Format(DtpToDate.Value, "dd/MMM/yyyy") & "")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim save As New SaveFileDialog
            Dim fName As String = ""
            save.Filter = "(*.xls)|*.xls"
            If save.ShowDialog = Windows.Forms.DialogResult.OK Then
                fName = save.FileName
            End If
            save.Dispose()

            ' An empty name means the save dialog was cancelled or returned no file, so nothing is
            ' written.
            If Trim(fName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' The grid is written to the file first. Excel is only started afterwards to open that
            ' saved file, so the file exists even when Excel cannot be started.
            Msf.SaveExcel(fName, "OTHERISSUEREPORT", 1)
            Dim ExcelSheet As Object
            ' StartExcel returns Nothing when it cannot provide an Excel instance; the calls that
            ' follow are late-bound through Object.
            ExcelSheet = StartExcel()
            ' If there is an error then exit.
            If ExcelSheet Is Nothing Then
                MsgBox("It appears that Excel is not installed on this " & _
                "machine. This operation requires MS Excel to " & _
                "be installed on this machine.", _
                MsgBoxStyle.Critical)
                Exit Sub
            End If
            ExcelSheet.Workbooks.Open(fName)
            ExcelSheet.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' F1 fills the cash counter combo with distinct active counter names and then shows the first
    ''' list entry as the current text. Enter goes straight to the View button.
    ''' </summary>
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        Else
            If e.KeyCode = Keys.F1 Then
                CboCashCounter = FillComboBoxNormal(CboCashCounter, "Select Distinct CashCounter Name from CashCounter where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
                If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0)
            End If
        End If
    End Sub
    Private Sub CboReamrks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboReamrks.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' F1 lists the distinct remarks of non-deleted OthIssue rows between the chosen dates, read
    ''' through the transaction connection, so the dates should be set before the remarks list is
    ''' loaded. An empty remarks text adds no filter to the report.
    ''' </summary>
    Private Sub CboReamrks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboReamrks.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        Else
            If e.KeyCode = Keys.F1 Then
                CboReamrks = FillComboBoxNormal(CboReamrks, "Select distinct BillRemarks Name from OthIssue where isnull(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' Order by Name", TranCon, "")
            End If
        End If
    End Sub
    Private Sub CboReamrks_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboReamrks.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboReamrks_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboReamrks.SelectedIndexChanged

    End Sub

    Private Sub Msf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub
End Class
