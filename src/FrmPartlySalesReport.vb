Imports System.Data.DataTable
Imports System.Data.DataRow
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports System.Drawing.Printing.PrintDocument
Imports C1.Win.C1FlexGrid
Imports System.Drawing


''' <summary>
''' Report of tagged items sold below their tag weight. Filters feed a per-node SQL view, and the
''' grid is bound to a grouped query over that view. Two layouts exist, chosen by company code.
''' </summary>
Public Class FrmPartlySalesReport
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
    Dim StrStr As String = ""
    ''' <summary>
    ''' Runs on every activation. It resets the size and minimises every other open form except this
    ''' one and those tagged "mainform".
    ''' </summary>
    Private Sub FrmPartlySalesReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 600
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    Private Sub VisibleSep()
        For Each ff As Form In My.Application.OpenForms
            If Trim(ff.Tag) <> "mainform" And Trim(ff.Name) <> Me.Name Then
                ff.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' Exit only minimises the form. FormClosed, which clears conset.VFrmPartlySalesReport,
        ' runs only when the form is actually closed.
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
    Private Sub FrmPartlySalesReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        conset.VFrmPartlySalesReport = False
        MainForm.ViewSet()
    End Sub
    Private Sub FrmPartlySalesReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 600
        Call emp()
        ' Round-tripping through a dd/MMM/yyyy string leaves only the date part of the server date
        ' in the pickers.
        DtpFrDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(conset.ServerDate, "dd/MMM/yyyy")
        cboMetal.Focus()
    End Sub
    Private Sub emp()
        cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        ' When DEFAULTBRANCHCODE is non-zero, that branch is given Rno 1 and the rest Rno 2, so
        ' the default branch is listed first. With 0, branches are simply sorted by name.
        CboBranch = FillComboBox1(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "ALL", 1)
        CboPCounter = FillComboBox1(CboPCounter, "select counter Name,CounterCode Code from PCounter where isnull(active,'')<>'N' order by Counter", MainCon, "ALL", 1)
        CboTagType = FillComboBox1(CboTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", MainCon, "ALL", 1)
    End Sub
    Private Sub CboTagType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter loads the product list, limited by the current metal and counter choices. F1 reloads
    ''' the tag types. The cascade only moves forward, so changing an earlier box does not refresh
    ''' later lists until Enter is pressed again on the box before them.
    ''' </summary>
    Private Sub CboTagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTagType.KeyDown
        If e.KeyCode = Keys.Enter Then
            StrStr = "select ProName Name,Procode Code from Product P where isnull(active,'')<>'N' "
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                ' List entries carry their code after a backtick. For "GOLD`3", InStr gives 5 and
                ' Mid from 6 gives "3". With no backtick, InStr is 0 and Mid starts at 1, so the
                ' whole text is used.
                StrStr = StrStr & " and isnull(P.Metal,'')='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
            End If
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                StrStr = StrStr & " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
            End If
            StrStr = StrStr & " order by ProName"
            CboProName = FillComboBox1(CboProName, StrStr, MainCon, "ALL", 1)
            CboProName.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboTagType = FillComboBox1(CboTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", MainCon, "ALL", 1)
        End If
    End Sub
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' A user code of 0 stops the report before any database work.
        If (Val(frmSKSUNMAIN.lblusercode.Text) = 0) Then MsgBox("Invalid Login Kindly Re_Login") : Exit Sub
        ' Days are compared as formatted text, so time of day is ignored. A range spanning more
        ' than one day needs the MnuPartlySalesReport right.
        If Format(DtpFrDate.Value, "dd/MMM/yyyy") <> Format(DtpToDate.Value, "dd/MMM/yyyy") Then
            If SKAccess("MnuPartlySalesReport", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = False Then
                MsgBox("You are not Authorised for Multy Date Report") : Exit Sub
            End If
        End If
        Dim SkCashCounterCondition As String
        Dim BranchStr As String
        Dim SkCmd As SqlCommand
        Dim SkConnect As SqlConnection = New SqlConnection
        Dim StrGroup As String
        Dim StrOrder As String
        Dim StrHead1 As String
        Dim StrHead2 As String
        Dim StrLen1 As String
        Dim StrSpace1 As String
        Dim StrSpace2 As String
        Dim StrSpace3 As String
        Dim StrSpace4 As String
        Dim StrSpace5 As String
        Dim StrSpace6 As String
        Dim StrSpace7 As String
        Dim StrSpace8 As String
        Dim StrSpace9 As String
        Dim StrSpace10 As String
        Dim ChkEstimate_Server As String
        Dim StrLine As String
        Dim ChkUnion As String
        Dim DbSales As String
        Dim Indian As Boolean
        Dim Newman As Boolean
        Dim StrLenC As Integer
        Dim SpaceStr As String
        Dim SpaceStr1 As String
        Dim SpaceStr2 As String
        Dim SpaceStr3 As String
        Dim SpaceStr4 As String
        Dim SpaceStr5 As String
        Dim SpaceStr6 As String
        Dim SpaceStr7 As String
        Dim SpaceStr8 As String
        Dim StrDate1 As String
        Dim StrAddTotal As String
        Dim StrAddTotalC As String
        Dim StrAddAmt As String
        Dim ChkBranchCount As Integer
        Dim GFileName As String
        Dim StrBranch As String = ""
        Dim SkDataAdapter As SqlDataAdapter
        Dim SkDataSet As DataSet
        Dim CkGrayStyle, CkBlueStyle, ckGreintStyle, CkYellowStyle, CKRoseStyle, CkCyanStyle, CKWhiteStyle, CkOrangeStyle As CellStyle

        SkConnect.ConnectionString = TranStr
        SkConnect.Open()
        ' When the cash counter box is empty or ALL, SkCashCounterCondition stays Nothing. In VB,
        ' concatenating Nothing adds an empty string, so no condition is appended. The counter is
        ' matched by name with TOP 1 and no ORDER BY, so with duplicate names any one of them may
        ' be used.
        If UCase(Trim(CboCashCounter.Text)) <> "ALL" And Trim(CboCashCounter.Text) <> "" Then
            SkCashCounterCondition = " and T.CashCounterCode=(Select top 1 CashCounterCode from " & conset.MAINDB & ".Dbo.CashCounter where Cashcounter='" & Replace(Trim(CboCashCounter.Text), "'", "''") & "') "
        End If
        ChkEstimate_Server = ""
        ChkEstimate_Server = ""
        If Trim(conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            ChkEstimate_Server = conset.SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(ChkEstimate_Server) <> "" Then
                ChkEstimate_Server = "[" & conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & ChkEstimate_Server
                ' The estimate database name is ESTIMATECODE followed by the last four characters
                ' of TRANDB. It is prefixed by the bracketed server and ends in ".Dbo." so it can
                ' sit directly before "Sales". For example, server S, code EST and TRANDB
                ' "TRAN0001" give "[S].EST0001.Dbo.".
                ChkEstimate_Server = ChkEstimate_Server & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If
        Dim ChkBranchCode As Integer = 0
        Dim B_Str(100) As String
        ChkBranchCount = 0
        ' When a specific branch is chosen, nothing is done here. ChkBranchCode stays 0 and the
        ' estimate source is never added.
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
        ElseIf Trim(UCase(Trim(conset.compcode))) = "SRR83" Or Trim(UCase(Trim(conset.compcode))) = "SRRL0" Or Trim(UCase(Trim(conset.compcode))) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or Trim(UCase(Trim(conset.compcode))) = "SRRQ0" Or Trim(UCase(Trim(conset.compcode))) = "SRRE0" Or Trim(UCase(Trim(conset.compcode))) = "DDDDD" Or UCase(Trim(conset.compcode)) = "KKKKK" Then
            ' The second pass over the estimate server is used only for the listed companies, with
            ' no branch chosen and an estimate server configured.
            If Trim(ChkEstimate_Server) <> "" Then
                ChkBranchCode = 1
            End If
        End If
        StrBranch = ""

        ' Pass 0 reads the local Sales table and pass 1, when present, reads the estimate server's
        ' Sales. Each pass carries the full set of filters, and the passes are joined with UNION
        ' ALL, so matching rows from both sources are all kept.
        For ChkBranchCount = 0 To ChkBranchCode
            B_Str(ChkBranchCount) = ""
            If ChkBranchCount = 1 Then
                B_Str(ChkBranchCount) = ChkEstimate_Server
            End If
            If Trim(StrBranch) <> "" Then
                StrBranch = StrBranch & " union all "
            End If
            ' Amount and Tax leave out the diamond and stone parts, and Total adds the two. For
            ' example, Amount 50000, DiamondAmt 8000 and StoneAmt 2000 give 40000. Tax 1500,
            ' DiamondTax 240 and StoneTax 60 give 1200, so Total is 41200. DiffWt is tag gross
            ' less sold weight, e.g. 10.500 − 8.250 = 2.250.
            StrBranch = StrBranch & " select RDate,convert(varchar,RDate,103) RDates,(Select top 1 MetalName from " & conset.MAINDB & ".Dbo.Metal where MetalCode=T.Metal) Metals,(Select top 1 OperName from " & conset.MAINDB & ".Dbo.Operator where Oper_Code=T.SalesMan) SalesMans,RecIssNo,(select top 1 CashcounterName from " & conset.MAINDB & ".Dbo.CashCounter where CashCounterCode=T.CashCounterCode) CounterName,CashCounterCode,Metal,(select Top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct where SubCode=T.SubCode) ItemName,TagId,Cast(TagPieces as int) TagPieces,cast(Pieces as int) Pieces,TagRateId,RateId,TagGrsWeight,Weight Weight,isnull(TagGrsWeight,0)-isnull(Weight,0) DiffWt, TagNetWeight,NetWeight,TagDiaWt,DiamondWt,TagStnWt,StoneWt,TagDiamondAmt,DiamondAmt,TagStoneAmt,StoneAmt,TagStonePcs,StonePcs,TagDiamondPcs,DiamondPcs,Rate,' ' StoneCalc,isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0) Amount,isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0) Tax,(isnull(Amount,0)-isnull(DiamondAmt,0)-isnull(StoneAmt,0))+(isnull(Tax,0)-isnull(DiamondTax,0)-isnull(StoneTax,0)) Total,BillType,RecIss,Purity,Wastage,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet  from " & B_Str(ChkBranchCount) & "Sales T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & _
            " and T.RecIss='I' AND ISNULL(T.BILLTYPE,'') in('SA','OD') "
            ' This is the partly-sold test. A row qualifies only when tag gross weight or tag net
            ' weight is above the sold figure. Pieces are not compared here.
            StrBranch = StrBranch & " and (isnull(taggrsweight,0)>isnull(weight,0) or isnull(tagnetweight,0)>isnull(netweight,0))"


            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                ' Metal codes are compared as quoted text. The other codes are parsed with Val and
                ' are used only when greater than 0, so a list entry without a numeric code adds
                ' no filter.
                If Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)) <> "" Then
                    StrBranch = StrBranch & " and t.metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
                End If
            End If
            StrBranch = StrBranch & SkCashCounterCondition
            ' Sub-products whose product has Taged = 'N' are excluded, so only tagged stock is
            ' reported.
            StrBranch = StrBranch & " and T.SubCode not in(select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where Procode in(Select Procode from " & conset.MAINDB & ".Dbo.Product where isnull(Taged,'')='N')) "
            If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    StrBranch = StrBranch & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboSubProName.Text) <> "" And Trim(CboSubProName.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    StrBranch = StrBranch & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboSize.Text) <> "" And Trim(CboSize.Text) <> "ALL" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    StrBranch = StrBranch & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboTagType.Text) <> "" And Trim(CboTagType.Text) <> "ALL" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    StrBranch = StrBranch & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    StrBranch = StrBranch & " and isnull(t.Counter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboBranch.Text) <> "" And Trim(CboBranch.Text) <> "ALL" Then
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    StrBranch = StrBranch & " and isnull(t.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
                End If
            End If

        Next
        ' Any existing object of this name is passed to SKCLEAR before the view is created. CREATE
        ' VIEW fails in SQL Server when the name already exists. The Node_ID suffix keeps views
        ' for different Node_ID values apart.
        SKCLEAR("SKPSALESREP" & Trim(Node_ID), TranCon)

        ' All filters live in this view. The report queries below read only the view, so any new
        ' filter must be added to the loop above.
        SKCREATE("Create View SKPSALESREP" & Trim(Node_ID) & " as " & StrBranch, TranCon)

        ' This company list must match the ones at 693 and 758. The query layout, the hidden
        ' column positions and the Sno colouring only agree as a set. The list at 590 is a subset
        ' of it.
        If Trim(UCase(Trim(conset.compcode))) = "SRRV0" Or Trim(UCase(Trim(conset.compcode))) = "SRR11" Or Trim(UCase(Trim(conset.compcode))) = "SRRAQ" Or Trim(UCase(Trim(conset.compcode))) = "SRRAR" Or Trim(UCase(Trim(conset.compcode))) = "SRRA0" Or Trim(UCase(Trim(conset.compcode))) = "SRRD0" Or Trim(UCase(Trim(conset.compcode))) = "SRRB4" Or Trim(UCase(Trim(conset.compcode))) = "SRRB5" Or Trim(UCase(Trim(conset.compcode))) = "SRRR0" Or Trim(UCase(Trim(conset.compcode))) = "SRRA4" Or Trim(UCase(Trim(conset.compcode))) = "SRRE8" Or Trim(UCase(Trim(conset.compcode))) = "SRRH0" Or Trim(UCase(Trim(conset.compcode))) = "SRRI0" Or Trim(UCase(Trim(conset.compcode))) = "SRRC8" Or Trim(UCase(Trim(conset.compcode))) = "AEJ12" Or Trim(UCase(Trim(conset.compcode))) = "SRRB8" Or Trim(UCase(Trim(conset.compcode))) = "SRRC7" Or Trim(UCase(Trim(conset.compcode))) = "SRRD4" Or Trim(UCase(Trim(conset.compcode))) = "SRRC9" Or Trim(UCase(Trim(conset.compcode))) = "SRRB1" Or Trim(UCase(Trim(conset.compcode))) = "SRRC4" Or Trim(UCase(Trim(conset.compcode))) = "SRRB7" Or Trim(UCase(Trim(conset.compcode))) = "SRRB2" Or Trim(UCase(Trim(conset.compcode))) = "SRRD8" Or Trim(UCase(Trim(conset.compcode))) = "SRRE5" Or Trim(UCase(Trim(conset.compcode))) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or Trim(UCase(Trim(conset.compcode))) = "SRRD9" Or Trim(UCase(Trim(conset.compcode))) = "SRRB6" Or Trim(UCase(Trim(conset.compcode))) = "SRRP0" Or Trim(UCase(Trim(conset.compcode))) = "SRRA7" Or Trim(UCase(Trim(conset.compcode))) = "SRR83" Or Trim(UCase(Trim(conset.compcode))) = "SRRL0" Or Trim(UCase(Trim(conset.compcode))) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or Trim(UCase(Trim(conset.compcode))) = "SRRQ0" Or Trim(UCase(Trim(conset.compcode))) = "SRRE0" Or Trim(UCase(Trim(conset.compcode))) = "DDDDD" Or UCase(Trim(conset.compcode)) = "KKKKK" Then

            StrBranch = " select 1 Sno,Null RecIssNo,Null RDates,ISNULL(metals,'') Details,Null TagID,Null TagPieces,Null TagGrsWeight,Null TagNetWeight,Null Pieces,Null GrsWeight,Null NetWeight,Null DiffPcs,Null DiffWt,Null NetWt,Null SalesMans,CashCounterCode,Metals from SKPSALESREP" & Trim(Node_ID) & ""
            StrBranch = StrBranch & " group by CashCounterCode,CounterName,metals"
            StrBranch = StrBranch & " union all "
            StrBranch = StrBranch & " select 2 Sno,RecIssNo,RDates,ItemName,TagID,TagPieces,TagGrsWeight,TagNetWeight,Pieces,Weight GrsWeight,NetWeight,isnull(TagPieces,0)-isnull(Pieces,0) DiffPcs,DiffWt,isnull(TagNetWeight,0)-isnull(NetWeight,0) DiffNet,SalesMans,CashCounterCode,Metals from SKPSALESREP" & Trim(Node_ID) & ""
            StrBranch = StrBranch & " union all "
            StrBranch = StrBranch & " select 4 Sno,Null RecIssNo,Null RDates,'TOTAL [' + ISNULL(metals,'') + ']' Details,Null TagID,sum(TagPieces) TagPieces,sum(TagGrsWeight) TagGrsWeight,sum(TagNetWeight) TagNetWeight,sum(Pieces) Pieces,sum(Weight) GrsWeight,sum(NetWeight) NetWeight,sum(isnull(TagPieces,0)-isnull(Pieces,0)) DiffPcs,sum(DiffWt) DiffWt,sum(isnull(TagNetWeight,0)-isnull(NetWeight,0)) NetWt,Null SalesMans,CashCounterCode,Metals from SKPSALESREP" & Trim(Node_ID)
            StrBranch = StrBranch & " group by CashCounterCode,CounterName,metals"
            StrBranch = StrBranch & " union all "
            ' Grand total per metal across all counters. The constant CashCounterCode keeps these
            ' rows together in the final ordering, apart from the real counters.
            StrBranch = StrBranch & " select 5 Sno,Null RecIssNo,Null RDates,'TOTAL [' + ISNULL(metals,'') + ']' Details,Null TagID,sum(TagPieces) TagPieces,sum(TagGrsWeight) TagGrsWeight,sum(TagNetWeight) TagNetWeight,sum(Pieces) Pieces,sum(Weight) GrsWeight,sum(NetWeight) NetWeight,sum(isnull(TagPieces,0)-isnull(Pieces,0)) DiffPcs,sum(DiffWt) DiffWt,sum(isnull(TagNetWeight,0)-isnull(NetWeight,0)) NetWt,Null SalesMans,'XXXXXXXXXXXXXX' CashCounterCode,Metals from SKPSALESREP" & Trim(Node_ID)
            StrBranch = StrBranch & " group by metals"
            StrBranch = StrBranch & " union all "
            StrBranch = StrBranch & " select 0 Sno,Null RecIssNo,Null RDates,CounterName Details,Null TagID,Null TagPieces,Null TagGrsWeight,Null TagNetWeight,Null Pieces,Null GrsWeight,Null NetWeight,Null DiffPcs,Null DiffWt,Null NetWt,Null SalesMans,CashCounterCode,Metals from SKPSALESREP" & Trim(Node_ID) & ""
            StrBranch = StrBranch & " group by CashCounterCode,CounterName,Metals"
            ' Sno sets the row kind in this layout: 0 counter header, 1 metal header, 2 tag
            ' detail, 4 counter/metal total, 5 metal total. Ordering by Sno inside each counter
            ' and metal puts headers before details and totals after them.
            StrBranch = StrBranch & " order by CashCounterCode,metals,Sno"
        Else
            ' Standard layout. Sno 1 is a tag row, 2 an item subtotal, 3 a metal total, 0 a metal
            ' header. StoneCalc is the constant ' ' in the view, so grouping by it adds no split.
            StrBranch = "Select 1 Sno,Metal,MetalOrder,ItemName,TagID,sum(TagPieces) TagPieces,sum(Pieces) Pieces,sum(TagGrsWeight) TagWeight,sum(Weight) SalesWt,sum(isnull(TagGrsWeight,0)-isnull(Weight,0)) DiffWt,sum(TagNetWeight) TagNetWeight,sum(NetWeight) NetWeight,sum(TagRateId) TagRateId,sum(RateId) RateId,sum(TagDiamondPcs) TagDiaPcs,sum(DiamondPcs) DiaPcs,sum(TagDiaWt) TagDiaWt,sum(DiamondWt) DiaWt,sum(TagDiamondAmt) TagDiaAmt,sum(DiamondAmt) DiaAmt,sum(TagStonePcs) TagStnPcs,sum(StonePcs) StnPcs,sum(TagStnWt) TagStnWt,sum(StoneWt) StnWt,sum(TagStoneAmt) TagStnAmt,sum(StoneAmt) StnAmt from SKPSALESREP" & Trim(Node_ID) & " S left join " & conset.MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal group by metal,TagId,Itemname,metalorder,StoneCalc "
            StrBranch = StrBranch & " union all "
            StrBranch = StrBranch & " Select 2 Sno,Metal,MetalOrder,ItemName,Null TagID,sum(TagPieces) TagPieces,sum(Pieces) Pieces,sum(TagGrsWeight) TagWeight,sum(Weight) SalesWt,sum(isnull(TagGrsWeight,0)-isnull(Weight,0)) DiffWt,sum(TagNetWeight) TagNetWeight,sum(NetWeight) NetWeight,sum(TagRateId) TagRateId,sum(RateId) RateId,sum(TagDiamondPcs) TagDiaPcs,sum(DiamondPcs) DiaPcs,sum(TagDiaWt) TagDiaWt,sum(DiamondWt) DiaWt,sum(TagDiamondAmt) TagDiaAmt,sum(DiamondAmt) DiaAmt,sum(TagStonePcs) TagStnPcs,sum(StonePcs) StnPcs,sum(TagStnWt) TagStnWt,sum(StoneWt) StnWt,sum(TagStoneAmt) TagStnAmt,sum(StoneAmt) StnAmt from SKPSALESREP" & Trim(Node_ID) & " S left join " & conset.MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal group by metal,itemname,metalorder,StoneCalc "
            StrBranch = StrBranch & " union all "
            StrBranch = StrBranch & " select 3 Sno,Metal,MetalOrder,'TOTAL' ItemName,Null TagID,sum(TagPieces) TagPieces,sum(Pieces) Pieces,sum(TagGrsWeight) TagWeight,sum(Weight) Weight,sum(isnull(TagGrsWeight,0)-isnull(Weight,0)) DiffWt,sum(TagNetWeight) TagNetWeight,sum(NetWeight) NetWeight,sum(TagRateId) TagRateId,sum(RateId) RateId,sum(TagDiamondPcs) TagDiaPcs,sum(DiamondPcs) DiaPcs,sum(TagDiaWt) TagDiaWt,sum(DiamondWt) DiaWt,sum(TagDiamondAmt) TagDiaAmt,sum(DiamondAmt) DiaAmt,sum(TagStonePcs) TagStnPcs,sum(StonePcs) StnPcs,sum(TagStnWt) TagStnWt,sum(StoneWt) StnWt,sum(TagStoneAmt) TagStnAmt,sum(StoneAmt) StnAmt from SKPSALESREP" & Trim(Node_ID) & " S left join " & conset.MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal group by metal,metalorder "
            StrBranch = StrBranch & " union all "
            StrBranch = StrBranch & " select 0 Sno,Metal,MetalOrder,MetalName ItemName,Null TagID,Null TagPieces,Null Pieces,Null TagWeight,Null Weight,Null DiffWt,Null TagNetWeight,Null NetWeight,Null TagRateId,Null RateId,Null TagDiaPcs,Null DiaPcs,Null TagDiaWt,Null DiaWt,Null TagDiaAmt,Null DiaAmt,Null TagStnPcs,Null StnPcs,Null TagStnWt,Null StnWt,Null TagStnAmt,Null StnAmt from SKPSALESREP" & Trim(Node_ID) & " S left join " & conset.MAINDB & ".Dbo.Metal M on M.MetalCode=S.Metal group by metal,metalorder,MetalName "
            ' Sno sorts before itemname. Within a metal, all tag rows come first, then all item
            ' subtotals, then the total, rather than each item followed by its own subtotal.
            StrBranch = StrBranch & " order by metalorder,sno,itemname "
        End If

        SkDataAdapter = New SqlDataAdapter(StrBranch, SkConnect)
        SkDataSet = New DataSet()
        SkDataAdapter.Fill(SkDataSet, "SKPSALESREPORT" & Node_ID & "")
        SkConnect.Dispose()
        With Msf
            .Font = New Font("BebasNeue-Bold", 10, FontStyle.Regular)
            ' Clearing DataSource first makes the grid take the new column set, since the two
            ' layouts differ in columns.
            .DataSource = Nothing
            .DataSource = SkDataSet.Tables("SKPSALESREPORT" & Node_ID & "")
            .Refresh()
            If Trim(UCase(Trim(conset.compcode))) = "SRRV0" Or Trim(UCase(Trim(conset.compcode))) = "SRR11" Or Trim(UCase(Trim(conset.compcode))) = "SRRAQ" Or Trim(UCase(Trim(conset.compcode))) = "SRRAR" Or Trim(UCase(Trim(conset.compcode))) = "SRRA0" Or Trim(UCase(Trim(conset.compcode))) = "SRRD0" Or Trim(UCase(Trim(conset.compcode))) = "SRRB4" Or Trim(UCase(Trim(conset.compcode))) = "SRRB5" Or Trim(UCase(Trim(conset.compcode))) = "SRRR0" Or Trim(UCase(Trim(conset.compcode))) = "SRRA4" Or Trim(UCase(Trim(conset.compcode))) = "SRRE8" Or Trim(UCase(Trim(conset.compcode))) = "SRRH0" Or Trim(UCase(Trim(conset.compcode))) = "SRRI0" Or Trim(UCase(Trim(conset.compcode))) = "SRRC8" Or Trim(UCase(Trim(conset.compcode))) = "AEJ12" Or Trim(UCase(Trim(conset.compcode))) = "SRRB8" Or Trim(UCase(Trim(conset.compcode))) = "SRRC7" Or Trim(UCase(Trim(conset.compcode))) = "SRRD4" Or Trim(UCase(Trim(conset.compcode))) = "SRRC9" Or Trim(UCase(Trim(conset.compcode))) = "SRRB1" Or Trim(UCase(Trim(conset.compcode))) = "SRRC4" Or Trim(UCase(Trim(conset.compcode))) = "SRRB7" Or Trim(UCase(Trim(conset.compcode))) = "SRRB2" Or Trim(UCase(Trim(conset.compcode))) = "SRRD8" Or Trim(UCase(Trim(conset.compcode))) = "SRRE5" Or Trim(UCase(Trim(conset.compcode))) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or Trim(UCase(Trim(conset.compcode))) = "SRRD9" Or Trim(UCase(Trim(conset.compcode))) = "SRRB6" Or Trim(UCase(Trim(conset.compcode))) = "SRRP0" Or Trim(UCase(Trim(conset.compcode))) = "SRRA7" Or Trim(UCase(Trim(conset.compcode))) = "SRR83" Or Trim(UCase(Trim(conset.compcode))) = "SRRL0" Or Trim(UCase(Trim(conset.compcode))) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or Trim(UCase(Trim(conset.compcode))) = "SRRQ0" Or Trim(UCase(Trim(conset.compcode))) = "SRRE0" Or Trim(UCase(Trim(conset.compcode))) = "DDDDD" Or UCase(Trim(conset.compcode)) = "KKKKK" Then
                ' Columns are hidden by position and assume the grid follows the SELECT order with
                ' Sno at 0. Here 15 and 16 are CashCounterCode and Metals. Adding or moving a
                ' column in the query shifts these indexes.
                .Cols(0).Visible = False
                .Cols(15).Visible = False
                .Cols(16).Visible = False
            Else
                ' Standard layout: columns 0 to 2 are Sno, Metal and MetalOrder. Widths stop at
                ' column 23, so the last two stone columns keep the default width.
                .Cols(0).Visible = False
                .Cols(1).Visible = False
                .Cols(2).Visible = False
                .Cols(3).Width = 250
                .Cols(4).Width = 55
                .Cols(5).Width = 55
                .Cols(6).Width = 75
                .Cols(7).Width = 75
                .Cols(8).Width = 75
                .Cols(9).Width = 75
                .Cols(10).Width = 75
                .Cols(11).Width = 75
                .Cols(12).Width = 55
                .Cols(13).Width = 55
                .Cols(14).Width = 75
                .Cols(15).Width = 75
                .Cols(16).Width = 75
                .Cols(17).Width = 75
                .Cols(18).Width = 55
                .Cols(19).Width = 55
                .Cols(20).Width = 75
                .Cols(21).Width = 75
                .Cols(22).Width = 75
                .Cols(23).Width = 75
            End If
            .Focus()

            ' The variable names do not match the colours. Only the style name given to Styles.Add
            ' and the BackColor affect the display.
            CkGrayStyle = Nothing
            CkGrayStyle = .Styles.Add("Yellow")
            CkGrayStyle.BackColor = Color.Yellow

            CkBlueStyle = Nothing
            CkBlueStyle = .Styles.Add("Cyan")
            CkBlueStyle.BackColor = Color.Cyan

            ckGreintStyle = Nothing
            ckGreintStyle = .Styles.Add("White")
            ckGreintStyle.BackColor = Color.White

            CkYellowStyle = Nothing
            CkYellowStyle = .Styles.Add("Blue")
            CkYellowStyle.BackColor = Color.MediumPurple

            CkCyanStyle = Nothing
            CkCyanStyle = .Styles.Add("Green")
            CkCyanStyle.BackColor = Color.LightGreen

            CKRoseStyle = Nothing
            CKRoseStyle = .Styles.Add("Rose")
            CKRoseStyle.BackColor = Color.LightPink

            CKWhiteStyle = Nothing
            CKWhiteStyle = .Styles.Add("Gray")
            CKWhiteStyle.BackColor = Color.LightGray

            CkOrangeStyle = Nothing
            CkOrangeStyle = .Styles.Add("Orange")
            CkOrangeStyle.BackColor = Color.Orange
            Dim I As Integer = 0
            ' Row 0 is the header row, which the text printout also treats as the header, so
            ' styling starts at row 1.
            For r As Integer = 1 To .Rows.Count - 1
                If Trim(UCase(Trim(conset.compcode))) = "SRRV0" Or Trim(UCase(Trim(conset.compcode))) = "SRR11" Or Trim(UCase(Trim(conset.compcode))) = "SRRAQ" Or Trim(UCase(Trim(conset.compcode))) = "SRRAR" Or Trim(UCase(Trim(conset.compcode))) = "SRRA0" Or Trim(UCase(Trim(conset.compcode))) = "SRRD0" Or Trim(UCase(Trim(conset.compcode))) = "SRRB4" Or Trim(UCase(Trim(conset.compcode))) = "SRRB5" Or Trim(UCase(Trim(conset.compcode))) = "SRRR0" Or Trim(UCase(Trim(conset.compcode))) = "SRRA4" Or Trim(UCase(Trim(conset.compcode))) = "SRRE8" Or Trim(UCase(Trim(conset.compcode))) = "SRRH0" Or Trim(UCase(Trim(conset.compcode))) = "SRRI0" Or Trim(UCase(Trim(conset.compcode))) = "SRRC8" Or Trim(UCase(Trim(conset.compcode))) = "AEJ12" Or Trim(UCase(Trim(conset.compcode))) = "SRRB8" Or Trim(UCase(Trim(conset.compcode))) = "SRRC7" Or Trim(UCase(Trim(conset.compcode))) = "SRRD4" Or Trim(UCase(Trim(conset.compcode))) = "SRRC9" Or Trim(UCase(Trim(conset.compcode))) = "SRRB1" Or Trim(UCase(Trim(conset.compcode))) = "SRRC4" Or Trim(UCase(Trim(conset.compcode))) = "SRRB7" Or Trim(UCase(Trim(conset.compcode))) = "SRRB2" Or Trim(UCase(Trim(conset.compcode))) = "SRRD8" Or Trim(UCase(Trim(conset.compcode))) = "SRRE5" Or Trim(UCase(Trim(conset.compcode))) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or Trim(UCase(Trim(conset.compcode))) = "SRRD9" Or Trim(UCase(Trim(conset.compcode))) = "SRRB6" Or Trim(UCase(Trim(conset.compcode))) = "SRRP0" Or Trim(UCase(Trim(conset.compcode))) = "SRRA7" Or Trim(UCase(Trim(conset.compcode))) = "SRR83" Or Trim(UCase(Trim(conset.compcode))) = "SRRL0" Or Trim(UCase(Trim(conset.compcode))) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or Trim(UCase(Trim(conset.compcode))) = "SRRQ0" Or Trim(UCase(Trim(conset.compcode))) = "SRRE0" Or Trim(UCase(Trim(conset.compcode))) = "DDDDD" Or UCase(Trim(conset.compcode)) = "KKKKK" Then
                    If Val(.Item(r, "Sno") & "") = 5 Then
                        For I = 0 To .Cols.Count - 1
                            .SetCellStyle(r, I, CKRoseStyle)
                        Next
                    ElseIf Val(.Item(r, "Sno") & "") = 4 Then
                        For I = 0 To .Cols.Count - 1
                            .SetCellStyle(r, I, CkBlueStyle)
                        Next
                    ElseIf Val(.Item(r, "Sno") & "") = 2 Then
                        For I = 0 To .Cols.Count - 1
                            .SetCellStyle(r, I, CKWhiteStyle)
                        Next
                    ElseIf Val(.Item(r, "Sno") & "") = 1 Then
                        For I = 0 To .Cols.Count - 1
                            .SetCellStyle(r, I, CkGrayStyle)
                        Next
                    ElseIf Val(.Item(r, "Sno") & "") = 0 Then
                        For I = 0 To .Cols.Count - 1
                            .SetCellStyle(r, I, CkCyanStyle)
                        Next
                    End If
                Else
                    ' Column 0 is read as Sno, which holds only while Sno stays the first column
                    ' of the standard query.
                    If Val(.Item(r, 0)) = 0 Then
                        For I = 0 To .Cols.Count - 1
                            .SetCellStyle(r, I, CkCyanStyle)
                        Next
                    ElseIf Val(.Item(r, 0)) = 1 Then
                        For I = 0 To .Cols.Count - 1
                            .SetCellStyle(r, I, ckGreintStyle)
                        Next
                    ElseIf Val(.Item(r, 0)) = 2 Then
                        For I = 0 To .Cols.Count - 1
                            .SetCellStyle(r, I, CkGrayStyle)
                        Next
                    ElseIf Val(.Item(r, 0)) = 3 Then
                        For I = 0 To .Cols.Count - 1
                            .SetCellStyle(r, I, CkBlueStyle)
                        Next
                    ElseIf Val(.Item(r, 0)) = 4 Then
                        For I = 0 To .Cols.Count - 1
                            .SetCellStyle(r, I, CkOrangeStyle)
                        Next
                    ElseIf Val(.Item(r, 0)) = 5 Then
                        For I = 0 To .Cols.Count - 1
                            .SetCellStyle(r, I, CKRoseStyle)
                        Next
                    ElseIf Val(.Item(r, 0)) = 6 Then
                        For I = 0 To .Cols.Count - 1
                            .SetCellStyle(r, I, CkBlueStyle)
                        Next

                    ElseIf Val(.Item(r, 0)) = 7 Then
                        For I = 0 To .Cols.Count - 1
                            .SetCellStyle(r, I, CkYellowStyle)
                        Next
                    ElseIf Val(.Item(r, 0)) = 9999 Then
                        For I = 0 To .Cols.Count - 1
                            .SetCellStyle(r, I, CKWhiteStyle)
                        Next
                    Else
                        For I = 0 To .Cols.Count - 1
                            .SetCellStyle(r, I, ckGreintStyle)
                        Next
                    End If
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' Sets BackColor late-bound on whatever control is passed in, so any control with that
    ''' property works. Leave sets White, not the designer's light blue, so a visited box stays
    ''' white.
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
    Private Sub CboPCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboTagType.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboPCounter = FillComboBox1(CboPCounter, "select counter Name,CounterCode Code from PCounter where isnull(active,'')<>'N' order by Counter", MainCon, "ALL", 1)
        End If
    End Sub
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboPCounter.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboBranch = FillComboBox1(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "ALL", 1)
        End If
    End Sub
    Private Sub CboProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProName.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter loads the sub-products for the chosen metal, counter and product. F1 reloads this
    ''' box's own product list.
    ''' </summary>
    Private Sub CboProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProName.KeyDown
        If e.KeyCode = Keys.Enter Then
            StrStr = "select SubProName Name,SubCode Code from SubProduct S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                StrStr = StrStr & " and isnull(P.Metal,'')='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
            End If
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                StrStr = StrStr & " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
            End If
            If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then
                StrStr = StrStr & " and isnull(P.procode,0) =" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " "
            End If
            StrStr = StrStr & " order by SubProName"
            CboSubProName = FillComboBox1(CboSubProName, StrStr, MainCon, "ALL", 1)
            CboSubProName.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            StrStr = "select ProName Name,Procode Code from Product P where isnull(active,'')<>'N' "
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                StrStr = StrStr & " and isnull(P.Metal,'')='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
            End If
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                StrStr = StrStr & " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
            End If
            StrStr = StrStr & " order by ProName"
            CboProName = FillComboBox1(CboProName, StrStr, MainCon, "ALL", 1)
        End If
    End Sub
    Private Sub CboSubProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' The size list is limited by metal, counter and product only, not by the chosen sub-product.
    ''' </summary>
    Private Sub CboSubProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProName.KeyDown
        If e.KeyCode = Keys.Enter Then
            StrStr = "select SizeName Name,sizeCode Code from SizeMaster S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                StrStr = StrStr & " and isnull(P.Metal,'')='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
            End If
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                StrStr = StrStr & " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
            End If
            If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then
                StrStr = StrStr & " and isnull(P.procode,0) =" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " "
            End If
            StrStr = StrStr & " order by SizeName"
            CboSize = FillComboBox1(CboSize, StrStr, MainCon, "ALL", 1)
            CboSize.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            StrStr = "select SubProName Name,SubCode Code from SubProduct S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                StrStr = StrStr & " and isnull(P.Metal,'')='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
            End If
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                StrStr = StrStr & " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
            End If
            If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then
                StrStr = StrStr & " and isnull(P.procode,0) =" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " "
            End If
            StrStr = StrStr & " order by SubProName"
            CboSubProName = FillComboBox1(CboSubProName, StrStr, MainCon, "ALL", 1)
        End If
    End Sub
    Private Sub CboSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Enter
        BackColorSk(sender, 1)
    End Sub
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
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' CmdView starts disabled and is enabled only by pressing Enter in the to-date box.
            CmdView.Enabled = True
            CmdView.Focus()
        End If
    End Sub
    Private Sub SKTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SKTimer.Tick
        ' When the main form's from date is past its to date, the timer is stopped, a message is
        ' shown, and End stops the process at once.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then SKTimer.Enabled = False : MsgBox("License Expired") : End
    End Sub
    Private Sub cboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        End If
    End Sub
    Private Sub CboTagType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTagType.SelectedIndexChanged

    End Sub

    Private Sub CboSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSize.SelectedIndexChanged

    End Sub
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown

        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            ' Yes prints the grid with preview and dialogs. No writes a fixed-width text file and
            ' sends it to the printer through a batch file.
            If MsgBox("Lazer Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "R.Prakash") = MsgBoxResult.Yes Then
                Dim rptname As String = ""
                Dim TitleName As String = ""
                TitleName = "PARTLY SALES REPORT " & Trim(CboCashCounter.Text) & " " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                Dim pd As Printing.PrintDocument = Msf.PrintParameters.PrintDocument
                With pd.DefaultPageSettings
                    ' PrintDocument margins are in hundredths of an inch. That is 0.5 inch left, 1
                    ' inch top and bottom, and 0.1 inch right, in portrait.
                    .Landscape = False
                    .Margins.Left = 50
                    .Margins.Top = 100
                    .Margins.Bottom = 100
                    .Margins.Right = 10
                End With
                ' The two tabs place the page text in the right-hand part of the footer.
                Msf.PrintGrid("PARTLYSALESREPORT", PrintGridFlags.FitToPage Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog, TitleName, "" & vbTab & vbTab & "Page {0} of {1}")
            Else
                Dim GridPrint As C1.Win.C1FlexGrid.C1FlexGrid
                GridPrint = Me.Msf
                Dim RowIndex As Integer = 0
                Dim SelectedFields(10) As String
                ' OpenMode.Output replaces EstPrint.txt on every print.
                FileClose(1)
                FileOpen(1, conset.SKCurDir & "\EstPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "" & Chr(27) & "!" & " PARTLY SALE REPORT" & Chr(27) & "!" & Chr(2))
                PrintLine(1, "")
                PrintLine(1, "Date " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "  -  " & Format(DtpToDate.Value, "dd/MMM/yyyy"))
                PrintLine(1, "----------------------------------------------")
                ' Columns are looked up by the standard layout's aliases: ItemName, TagID,
                ' TagWeight, SalesWt, DiffWt. The counter-grouped layout names the first three
                ' Details, TagGrsWeight and GrsWeight, so those names are taken from the grid.
                Dim ItemCol As String = "ItemName", TagWtCol As String = "TagWeight", SalesWtCol As String = "SalesWt"
                If CType(GridPrint.DataSource, DataTable).Columns.Contains("Details") Then ItemCol = "Details" : TagWtCol = "TagGrsWeight" : SalesWtCol = "GrsWeight"
                For RowIndex = 0 To GridPrint.Rows.Count - 1
                    If RowIndex = 0 Then
                        ' Widths 14 + 10 + 10 + 8 make a 42-character line, inside the 46-dash
                        ' rules. LSet and RSet pad or cut each field to its width.
                        SelectedFields(1) = LSet("ItemName/TagID", 14)
                        SelectedFields(2) = RSet("TagWt", 10)
                        SelectedFields(3) = RSet("SalesWt", 10)
                        SelectedFields(4) = RSet("DiffWt", 8)
                        PrintLine(1, SelectedFields(1) & SelectedFields(2) & SelectedFields(3) & SelectedFields(4))
                    ElseIf Val(GridPrint.Item(RowIndex, "Sno") & "") = 0 Then
                        PrintLine(1, "----------------------------------------------")
                        SelectedFields(1) = LSet((Trim(GridPrint.Item(RowIndex, ItemCol) & "")), 40)
                        PrintLine(1, SelectedFields(1))
                        PrintLine(1, "----------------------------------------------")
                    ElseIf Val(GridPrint.Item(RowIndex, "Sno") & "") = 3 Or Val(GridPrint.Item(RowIndex, "Sno") & "") = 2 Then
                        PrintLine(1, "----------------------------------------------")
                        SelectedFields(1) = LSet((Trim(GridPrint.Item(RowIndex, ItemCol) & "")), 14)
                        SelectedFields(2) = RSet(Trim(GridPrint.Item(RowIndex, TagWtCol) & ""), 10)
                        SelectedFields(3) = RSet(Trim(GridPrint.Item(RowIndex, SalesWtCol) & ""), 10)
                        SelectedFields(4) = RSet(Trim(GridPrint.Item(RowIndex, "DiffWt") & ""), 8)
                        PrintLine(1, SelectedFields(1) & SelectedFields(2) & SelectedFields(3) & SelectedFields(4))
                    Else
                        ' Detail rows print the item name alone on one line, then the tag id and
                        ' weights on the next.
                        SelectedFields(0) = LSet((Trim(GridPrint.Item(RowIndex, ItemCol) & "")), 20)
                        SelectedFields(1) = RSet(Trim(GridPrint.Item(RowIndex, "TAGID") & ""), 14)
                        SelectedFields(2) = RSet(Trim(GridPrint.Item(RowIndex, TagWtCol) & ""), 10)
                        SelectedFields(3) = RSet(Trim(GridPrint.Item(RowIndex, SalesWtCol) & ""), 10)
                        SelectedFields(4) = RSet(Trim(GridPrint.Item(RowIndex, "DiffWt") & ""), 8)
                        PrintLine(1, SelectedFields(0))
                        PrintLine(1, SelectedFields(1) & SelectedFields(2) & SelectedFields(3) & SelectedFields(4))
                    End If
                Next
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "")
                PrintLine(1, "")
                ' The extra escape lines are added only for these company codes.
                If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                    PrintLine(1, "" & Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
                    PrintLine(1, "" & Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
                    PrintLine(1, "" & Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
                    PrintLine(1, "" & Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
                    PrintLine(1, "" & Chr(27) & "i")
                End If
                FileClose(1)
                ' The batch file is written only when absent, so an existing one is reused
                ' unchanged.
                If Dir(conset.SKCurDir & "\EstimatePrint.Bat") = "" Then
                    FileOpen(1, conset.SKCurDir & "\EstimatePrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    PrintLine(1, "type """ & conset.SKCurDir & "\EstPrint.txt"">Prn")
                    PrintLine(1, "Exit")
                    FileClose(1)
                End If
                ' Shell returns at once without waiting for printing to finish.
                Shell("""" & conset.SKCurDir & "\EstimatePrint.Bat""", AppWinStyle.MinimizedFocus, False)
                GridPrint = Nothing
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            Dim Excel As Object
            Dim WB As Object
            Dim FileName As String
            Dim fd As SaveFileDialog = New SaveFileDialog
            FileName = ""
            fd.Filter = "(*.xls)|*.xls"
            If fd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                FileName = fd.FileName
            End If
            fd.Dispose()
            ' A cancelled dialog leaves FileName empty, which ends the export here.
            If Trim(FileName) = "" Then MsgBox("InValid File") : Exit Sub
            ' The file is saved with header cells first, then opened in Excel through late
            ' binding.
            Msf.SaveExcel(FileName, "PARTLYSALESREPORT", FileFlags.IncludeFixedCells)

            Excel = StartExcel()
            If Excel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            Excel.Workbooks.Open(FileName)
            Excel.Visible = True
        End If
    End Sub

    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()

        ElseIf e.KeyCode = Keys.F1 Then
            ' The cash counter list is filled only on F1. Until then the box stays empty, and no
            ' counter filter is applied.
            CboCashCounter = FillComboBoxNormal(CboCashCounter, "Select Distinct CashCounter Name from CashCounter where isnull(Active,'')<>'N' Order by Name", MainCon, "")
            ' The first name is selected only when the list has entries.
            If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items.Item(0)

        End If
    End Sub
End Class
