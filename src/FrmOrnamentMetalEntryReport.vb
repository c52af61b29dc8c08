' Builds an on-screen report of ornament and metal receipt and issue entries, one row per bill,
' with receipt, issue and net total rows at the end. Load fills the checked lists for branch, tax
' type, metal, receipt/issue and transaction type, and the category combo. The Enter key then
' moves focus through the filters in a fixed cycle. CmdView_Click turns the checked items into SQL
' filter text and can load the chosen customer codes into a per-node work table. It then creates
' the per-bill table SKTranIss plus Node_ID with SELECT INTO, reads it back with the summary rows
' added, and binds the result to the grid Msf. Load must run before a view because it sets
' ProductfilterD, which is appended to the view query. Keys pressed on the grid print it or export
' it to a spreadsheet.
Imports System
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Public Class FrmOrnamentMetalEntryReport
    Dim IntLineSet As Integer
    ''' <summary>
    ''' Product exclusion clause without a table alias. It stays empty unless Load matches one of
    ''' its listed company codes.
    ''' </summary>
    Dim Productfilter As String = ""
    ''' <summary>
    ''' Same exclusion as Productfilter, but qualified with alias D so it fits the DPurchase query
    ''' in CmdView_Click. An empty value adds no condition.
    ''' </summary>
    Dim ProductfilterD As String = ""
    Dim TaxBreakUpPrint As Boolean
    Dim IGST As Boolean
    Dim DeliveryChallon As Boolean
    Dim TaxArray(5) As String
    Dim PrnBranch, PrnHead, GSTNo, CollectionTable As String
    ''' <summary>
    ''' Prefix for naming objects in the estimate database. Load builds it from either the estimate
    ''' server parameters or TRANDB.
    ''' </summary>
    Dim StrEstimate As String = ""
    Dim ERDate As String = ""
    Dim TotAmountP, TotPiecesP, AmountP, TaxP As Double
    Dim TotAmountB, TotPiecesB, AmountB, TaxB As Double
    Dim TotQty, TotWt, TotMc, TotPureWt, TotAmountPB, TotPiecesPB, AmountPB, TaxPB As Double
    Dim R, PrnLine, PrintedLine, PresentLine, StockBranch, EBranch As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrProjectCode As Double
    Dim StrAgainstCode As Double
    Dim OutStAmt As Double
    Dim StrColumn, StrInsert As String
    Dim TRANS, MAINS As SqlClient.SqlTransaction
    Dim StoneLine As Integer
    Dim Tax As Double
    Dim SalesCode As Double
    Dim STaxCode As Double
    Dim DiaStnSalesCode As Double
    Dim DiaStnSTaxCode As Double
    Dim EntMode As Integer
    Dim ERefno, ELotNo As Double
    Dim ERecIssNo As Long
    Dim EYearControl, ENode_Id As String
    Dim EBillNo As String
    Dim MetalType As String
    Dim DateSessionDate As Date
    ''' <summary>
    ''' Resets the form's size, key preview and window state on every activation, then minimises the
    ''' other forms.
    ''' </summary>
    Private Sub FrmOrnamentMetalEntryReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 600
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        VisibleSep()

    End Sub
    ''' <summary>
    ''' Minimises each open form except the one tagged mainform and this form itself, so only the
    ''' report and the main window stay open.
    ''' </summary>
    Private Sub VisibleSep()
        For Each frm As Form In Application.OpenForms
            If Not Trim(frm.Tag) = "mainform" And Not Trim(frm.Name) = Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    ''' <summary>
    ''' Attaches the form to MainForm as its MDI child and makes sure MainForm is shown.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MdiParent = MainForm
        MainForm.Show()
    End Sub


    ''' <summary>
    ''' Runs once when the form opens. It fills every filter list, chooses the branch query by
    ''' company code and head-office status, and builds the estimate prefix. It then sets both dates
    ''' to today and starts the timer.
    ''' </summary>
    Private Sub FrmOrnamentMetalEntryReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim StrSqlQuery As String
        Me.KeyPreview = True
        ' For the listed company codes, products found in the main database's LinkProduct table
        ' are excluded from the report. This applies to LinkProduct rows that are not marked
        ' inactive and whose ProjectCode is not 4.
        If UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Then
            Productfilter = " and isnull(ProCode,0) not in (select ProCode from " & MAINDB & ".Dbo.LinkProduct where isnull(Active,'')<>'N' and isnull(ProjectCode,0) not in(4))"
            ProductfilterD = " and isnull(D.ProCode,0) not in (select ProCode from " & MAINDB & ".Dbo.LinkProduct where isnull(Active,'')<>'N' and isnull(ProjectCode,0) not in(4))"
        End If
        ' For this group of company codes, the branch list is limited to the comma-separated codes
        ' in MULTYBRANCHCODE. When that parameter is blank, the DefaultBranch value is used
        ' instead. For example, a parameter of 2,3 gives BranchCode in(2,3).
        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
            CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "ALL")
        Else
            If UCase(Trim(compcode)) = "SRR18" Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Trim(compcode) & "')", MainCon, "AL")
            Else
                ' Outside the multi-branch group, a non-head-office site sees only the branch
                ' whose compcode matches its own. The head office sees every active branch.
                If Not HeadOffice Then
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Trim(compcode) & "')", MainCon, "AL")
                Else
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "AL")
                End If
            End If
        End If
        ' The three tax types are literal rows that all carry code 0. CmdView_Click therefore
        ' filters on the item name, not the code.
        CboTaxType = FillListView(CboTaxType, 550, "select 'LOCAL GST' Name,0 Code from Code Union select 'OTHERSTATE' Name,0 Code from Code Union select 'EXEMPTED' Name,0 Code from Code Order by Name", MainCon, "ALL")
        CboMetalType = FillListView(CboMetalType, 550, "Select MetalName Name,MetalCode Code from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
        ' Receipt and issue are literal rows with code 0. CmdView_Click keeps only the first
        ' letter of each name, R or I, as the filter value.
        CboRecIss = FillListView(CboRecIss, 550, "select 'RECEIPT' Name,0 Code from Code Union select 'ISSUE' Name,0 Code from Code Order by Name", MainCon, "ALL")
        ' Each transaction type pairs a display name with a two-letter code. The code after the
        ' backtick in the item text is what CmdView_Click compares with D.TranType.
        StrSqlQuery = "select 'OTHERS' Name,'OT' Code from Code "
        StrSqlQuery += " Union "
        StrSqlQuery += " select 'PURCHASE' Name,'PU' Code from Code "
        StrSqlQuery += " union "
        StrSqlQuery += " select 'PURCHASE RETURN' Name,'PR' Code from Code "
        StrSqlQuery += " Union "
        StrSqlQuery += " select 'CREDIT NOTE' Name,'CN' Code from Code "
        StrSqlQuery += " union "
        StrSqlQuery += " select 'SALES' Name,'SA' Code from Code "
        StrSqlQuery += " Union "
        StrSqlQuery += " select 'REPAIR' Name,'RE' Code from Code "
        StrSqlQuery += " union "
        StrSqlQuery += " select 'APPROVAL' Name,'AP' Code from Code "
        StrSqlQuery += " Union "
        StrSqlQuery += " select 'MANUFACTURING' Name,'MF' Code from Code "
        StrSqlQuery += " union "
        StrSqlQuery += " select 'BRANCH' Name,'BR' Code from Code "
        StrSqlQuery += " Union "
        StrSqlQuery += " select 'HALLMARK' Name,'HM' Code from Code "
        StrSqlQuery += " union "
        StrSqlQuery += " select 'SAMPLE' Name,'SL' Code from Code "
        StrSqlQuery += " Union "
        StrSqlQuery += " select 'EXHIBITION' Name,'EH' Code from Code "
        StrSqlQuery += " Order by Name"
        CboTrantype = FillListView(CboTrantype, 550, StrSqlQuery, MainCon, "ALL")
        ' With an estimate server configured, the prefix becomes the bracketed server, then
        ' ESTIMATECODE, then the last four characters of TRANDB, then .Dbo. Mid from Len minus 3
        ' keeps exactly the final four characters. Without a server, it is simply TRANDB.Dbo.
        If Not Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) = "" Then
            StrEstimate = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Not Trim(StrEstimate) = "" Then
                StrEstimate = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & StrEstimate
                StrEstimate = StrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        Else
            StrEstimate = TRANDB & ".Dbo."
        End If
        ' Setting the value from a formatted date string gives today's date without the time part.
        DtpFrDate.Value = Now.ToString("dd/MMM/yyyy")
        DtpToDate.Value = Now.ToString("dd/MMM/yyyy")
        ' Categories are drawn only from customers that are not deleted and have a ledger head in
        ' the transaction database's AcHeadMaster.
        CboCategory = FillComboBoxNormal(CboCategory, "Select Distinct Category Name from Customer where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y') Order by Name", MainCon, "")
        ' These company codes start with the category preset to VENDOR. The ledger list still
        ' loads only when Enter is pressed in the category box.
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
            CboCategory.Text = "VENDOR"
        End If


        ' Starts the periodic check in SkTimer_Tick.
        SkTimer.Enabled = True

    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves to the from-date. Ctrl+A checks and Ctrl+R unchecks every item, including item
    ''' 0. F1 reloads the list, and Alt+1 reloads it with the default branch added.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        Dim i As Integer
        Dim q As Integer
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
            With Me.CboBranch
                For i = 0 To .Items.Count - 1
                    .Items(i).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
            With Me.CboBranch
                For q = 0 To .Items.Count - 1
                    .Items(q).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 repeats the branch query from Load for the same company-code groups. It passes AL
            ' rather than ALL as the last argument to FillListView.
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "AL")
            Else
                If UCase(Trim(compcode)) = "SRR18" Then
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Trim(compcode) & "')", MainCon, "AL")
                Else
                    If Not HeadOffice Then
                        CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Trim(compcode) & "')", MainCon, "AL")
                    Else
                        CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "AL")
                    End If
                End If
            End If
        ElseIf e.KeyCode = Keys.D1 And e.Modifiers = Keys.Alt Or e.KeyCode = Keys.NumPad1 And e.Modifiers = Keys.Alt Then
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                ' Unlike F1, this appends DefaultBranch to the MULTYBRANCHCODE list. For example,
                ' a parameter of 2,3 with default branch 1 gives in(2,3,1). This code group leaves
                ' out SRR18.
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch)) & ") ", MainCon, "AL")
            Else
                If Not HeadOffice Then
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Trim(compcode) & "')", MainCon, "AL")
                Else
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "AL")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets the background of any control through late binding. Pattern 1 gives aqua for focus, 2
    ''' gives transparent and any other value gives white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CboCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter loads the ledger list for the typed category, or all ledgers when the category is
    ''' blank, and then moves there. F1 reloads the category list itself.
    ''' </summary>
    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim StrSql As String = ""
            Dim Catfilter As String = ""
            ' Single quotes in the typed category are doubled so they stay inside the SQL string
            ' literal.
            Catfilter = IIf(Trim(CboCategory.Text) = "", "", " and isnull(Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "'")
            StrSql = "select CusName Name,CusCode Code from " & MAINDB & ".Dbo.Customer where CusCode in(select distinct Cuscode from AcHeadMaster where isnull(de,'')<>'Y') "
            StrSql += Catfilter
            StrSql += " and isnull(De,'')<>'Y' ORDER BY Name"
            CmbLedger = FillListView(CmbLedger, 425, StrSql, TranCon, "ALL")
            CmbLedger.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboCategory = FillComboBoxNormal(CboCategory, "Select Distinct Category Name from Customer where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y') Order by Name", MainCon, "")
        End If
    End Sub

    Private Sub CmbLedger_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLedger.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves on to the metal list. Ctrl+A and Ctrl+R set every ledger after item 0 and always
    ''' leave item 0 unchecked. In CmdView_Click, a checked item 0 means no per-customer filter, so
    ''' Ctrl+A produces an explicit list of all the loaded codes.
    ''' </summary>
    Private Sub CmbLedger_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbLedger.KeyDown
        Dim i As Integer
        Dim q As Integer
        If e.KeyCode = Keys.Enter Then
            CboMetalType.Focus()
        ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
            With Me.CmbLedger
                If .Items.Count > 0 Then .Items(0).Checked = False
                For i = 1 To .Items.Count - 1
                    .Items(i).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
            With Me.CmbLedger
                If .Items.Count > 0 Then .Items(0).Checked = False
                For q = 1 To .Items.Count - 1
                    .Items(q).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the ledgers with the same category filter that Enter uses, but focus
            ' stays in the list.
            Dim StrSql As String = ""
            Dim Catfilter As String = ""
            Catfilter = IIf(Trim(CboCategory.Text) = "", "", " and isnull(Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "'")
            StrSql = "select CusName Name,CusCode Code from " & MAINDB & ".Dbo.Customer where CusCode in(select distinct Cuscode from AcHeadMaster where isnull(de,'')<>'Y') "
            StrSql += Catfilter
            StrSql += " and isnull(De,'')<>'Y' ORDER BY Name"
            CmbLedger = FillListView(CmbLedger, 425, StrSql, TranCon, "ALL")

        End If
    End Sub
    Private Sub CmbLedger_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLedger.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CmbLedger_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbLedger.SelectedIndexChanged

    End Sub


    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCategory.SelectedIndexChanged

    End Sub

    Private Sub CboMetalType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetalType.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves to the receipt/issue list and F1 reloads the active metals.
    ''' </summary>
    Private Sub CboMetalType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetalType.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboRecIss.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboMetalType = FillListView(CboMetalType, 550, "Select MetalName Name,MetalCode Code from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
        End If
    End Sub
    Private Sub CboMetalType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetalType.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the report. Each checked list adds an AND clause against alias D, and ledgers or the
    ''' category narrow customers. The grouped rows are saved to SKTranIss plus Node_ID and read
    ''' back with receipt, issue and net total rows, then bound to the grid and coloured.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim Productfilter As Double = Val(SKPARAMCONTROL("DTRANSFERACCODE", "ParamLong")) 'dont move transfer items
        Dim objAdapter As SqlDataAdapter
        Dim objDs As DataSet
        Dim SSQL As String
        Dim Catfilter As String = ""
        Dim TranTypeFilter As String = ""
        Dim RecIssFilter As String = ""
        Dim BranchFilter As String = ""
        Dim MetalFilter As String = ""

        ' The SELECT INTO below creates this per-node table, so the name must be free before it
        ' runs. Suffixing Node_ID keeps each workstation's work table separate.
        SKCLEAR("SKTranIss" & Node_ID, RepTranCon)

        SSQL = ""
        Catfilter = ""
        TranTypeFilter = ""
        RecIssFilter = ""
        BranchFilter = ""
        MetalFilter = ""

        Dim i As Integer
        Dim j As Integer
        Dim temp As Boolean
        Dim k As Integer
        'Branch
        With Me.CboBranch
            ' The branch list must have items and at least one check, otherwise the view stops
            ' with a message. This is the only filter that cannot be left open.
            If .Items.Count > 0 Then
                If .CheckedItems.Count <= 0 Then
                    MsgBox("Invalid Branch")
                    CboBranch.Focus()
                    Exit Sub
                End If
                ' Item 0 acts as select-all. When it is checked, every listed branch code is
                ' collected, so the query is still limited to the branches shown.
                If .Items(0).Checked = True Then
                    For i = 1 To .Items.Count - 1
                        ' The item text is expected to be the name, a backtick, then the code, and
                        ' Val reads the number after the backtick. For example, MAIN`3 adds 3
                        ' followed by a comma.
                        BranchFilter = BranchFilter & Val(Trim(Mid(.Items(i).Text, InStr(Trim(.Items(i).Text), "`") + 1))) & ","
                    Next i
                Else
                    For i = 1 To .Items.Count - 1
                        If .Items(i).Checked = True Then
                            BranchFilter = BranchFilter & Val(Trim(Mid(.Items(i).Text, InStr(Trim(.Items(i).Text), "`") + 1))) & ","
                        End If
                    Next i
                End If
            Else
                MsgBox("Invalid Branch")
                CboBranch.Focus()
                Exit Sub
            End If
        End With
        ' The trailing comma is removed before the list is wrapped in an IN clause. For example,
        ' 3,5, becomes the condition isnull(D.branch,0) in (3,5). A bare 0 adds no clause.
        If Not Trim(BranchFilter) = "" Then
            If Trim(BranchFilter) = "0" Then
            ElseIf Mid(Trim(BranchFilter), Len(Trim(BranchFilter)), 1) = "," Then
                BranchFilter = Mid(RTrim(BranchFilter), 1, Len(RTrim(BranchFilter)) - 1)
                BranchFilter = " and isnull(D.branch,0) in (" & BranchFilter & ") "
            Else
            End If
        Else
        End If
        Catfilter = Catfilter & BranchFilter
        ' BranchFilter is cleared here and reused to build the tax type clause.
        BranchFilter = ""
        'Tax Type
        With Me.CboTaxType
            If .Items.Count > 0 Then
                ' For tax type, a checked item 0 adds no condition. Otherwise each checked name
                ' before the backtick is quoted. For example, LOCAL GST`0 becomes 'LOCAL GST'.
                If .Items(0).Checked = True Then
                Else
                    For i = 1 To .Items.Count - 1
                        If .Items(i).Checked = True Then
                            BranchFilter = BranchFilter & "'" & Replace(Trim(Mid(.Items(i).Text, 1, InStr(Trim(.Items(i).Text), "`") - 1)), "'", "''") & "'" & ","
                        End If
                    Next i
                End If
            End If
        End With
        If Not Trim(BranchFilter) = "" Then
            If Trim(BranchFilter) = "0" Then
            ElseIf Mid(Trim(BranchFilter), Len(Trim(BranchFilter)), 1) = "," Then
                BranchFilter = Mid(RTrim(BranchFilter), 1, Len(RTrim(BranchFilter)) - 1)
                BranchFilter = " and isnull(D.TaxType,'') in (" & BranchFilter & ") "
            Else
            End If
        Else
        End If
        Catfilter = Catfilter & BranchFilter
        BranchFilter = ""


        'TranType
        With Me.CboTrantype
            If .Items.Count > 0 Then
                ' Checked transaction types contribute the code after the backtick, such as 'PU'.
                ' A checked item 0 leaves the type unfiltered.
                If .Items(0).Checked = True Then
                Else
                    For i = 1 To .Items.Count - 1
                        If .Items(i).Checked = True Then
                            TranTypeFilter = TranTypeFilter & "'" & Replace(Trim(Mid(.Items(i).Text, InStr(Trim(.Items(i).Text), "`") + 1)), "'", "''") & "'" & ","
                        End If
                    Next i
                End If
            End If
        End With
        If Not Trim(TranTypeFilter) = "" Then
            If Trim(TranTypeFilter) = "0" Then
            ElseIf Mid(Trim(TranTypeFilter), Len(Trim(TranTypeFilter)), 1) = "," Then
                TranTypeFilter = Mid(RTrim(TranTypeFilter), 1, Len(RTrim(TranTypeFilter)) - 1)
                TranTypeFilter = " and isnull(D.TranType,'') in (" & TranTypeFilter & ") "
            Else
            End If
        Else
        End If
        Catfilter = Catfilter & TranTypeFilter
        TranTypeFilter = ""


        'Rec Iss Type
        With Me.CboRecIss
            If .Items.Count > 0 Then
                If .Items(0).Checked = True Then
                Else
                    For i = 1 To .Items.Count - 1
                        If .Items(i).Checked = True Then
                            RecIssFilter = RecIssFilter & "'" & Replace(Trim(Mid(.Items(i).Text, 1, 1)), "'", "''") & "'" & ","
                        End If
                    Next i
                End If
            End If
        End With
        If Not Trim(RecIssFilter) = "" Then
            If Trim(RecIssFilter) = "0" Then
            ElseIf Mid(Trim(RecIssFilter), Len(Trim(RecIssFilter)), 1) = "," Then
                RecIssFilter = Mid(RTrim(RecIssFilter), 1, Len(RTrim(RecIssFilter)) - 1)
                RecIssFilter = " and isnull(D.RecIss,'') in (" & RecIssFilter & ") "
            Else
            End If
        Else
        End If
        Catfilter = Catfilter & RecIssFilter
        RecIssFilter = ""



        With Me.CboMetalType
            If .Items.Count > 0 Then
                If .Items(0).Checked = True Then
                Else
                    For i = 1 To .Items.Count - 1
                        If .Items(i).Checked = True Then
                            ' Metal codes are taken after the backtick and quoted as text. They
                            ' are then compared with isnull(D.Metal,'').
                            MetalFilter = MetalFilter & "'" & Replace(Trim(Mid(.Items(i).Text, InStr(Trim(.Items(i).Text), "`") + 1)), "'", "''") & "'" & ","
                        End If
                    Next i
                End If
            End If
        End With
        If Not Trim(MetalFilter) = "" Then
            If Trim(MetalFilter) = "0" Then
            ElseIf Mid(Trim(MetalFilter), Len(Trim(MetalFilter)), 1) = "," Then
                MetalFilter = Mid(RTrim(MetalFilter), 1, Len(RTrim(MetalFilter)) - 1)
                MetalFilter = " and isnull(D.Metal,'') in (" & MetalFilter & ") "
            Else
            End If
        Else
        End If
        Catfilter = Catfilter & MetalFilter
        ' temp records whether customers will be filtered through the SKCus work table. The
        ' branches below clear it when no specific ledgers are chosen.
        temp = True

        Dim CusCode As String = ""
        SKCLEAR("SKCus" & Trim(Node_ID), RepTranCon)
        ' The customer work table holds one decimal CusCode column and is recreated for each view.
        ' If creation fails, the view stops.
        If Not SKCREATE("Create Table " & RepTranDB & ".Dbo.SKCus" & Trim(Node_ID) & " (CusCode decimal(20,5))", TranCon) Then MsgBox("Create Error") : Exit Sub
        With Me.CmbLedger
            If .Items.Count > 0 Then
                ' When item 0 is checked or nothing is checked, the report is not limited to
                ' ledgers. A typed category still limits it to that category's customers in the
                ' main database.
                If .Items(0).Checked = True Or .CheckedItems.Count <= 0 Then
                    CusCode = ""
                    temp = False
                    If Not Trim(CboCategory.Text) = "" Then
                        Catfilter = Catfilter & " and isnull(D.CusCode,0) in (Select CusCode from " & MAINDB & ".Dbo.Customer where isnull(de,'')<>'Y' and isnull(Category,'') in('" & Replace(Trim(CboCategory.Text), "'", "''") & "') ) "
                    End If
                Else
                    For i = 1 To .Items.Count - 1
                        ' Each checked ledger adds a one-row SELECT, and the rows are joined with
                        ' UNION. Once the batch passes 10000 characters it is inserted and
                        ' restarted, so no single statement grows without limit.
                        If .Items(i).Checked = True Or .Items(0).Checked = True Then
                            If Not Trim(CusCode) = "" Then
                                CusCode = CusCode & " union "
                            End If
                            CusCode = CusCode & " Select " & Val(Trim(Mid(Trim(.Items(i).Text), InStr(Trim(.Items(i).Text), "`") + 1))) & " CusCode "
                            If Len(CusCode) > 10000 Then
                                If Not SKCREATE("insert into " & RepTranDB & ".Dbo.SKCus" & Trim(Node_ID) & " " & CusCode & " ", TranCon) Then MsgBox("Create Error") : Exit Sub
                                CusCode = ""
                            End If
                        End If
                    Next
                End If
            Else
                ' An empty ledger list behaves like select-all: only the category, if one is
                ' typed, restricts customers.
                CusCode = ""
                temp = False
                If Not Trim(CboCategory.Text) = "" Then
                    Catfilter = Catfilter & " and isnull(D.CusCode,0) in (Select CusCode from " & MAINDB & ".Dbo.Customer where isnull(de,'')<>'Y' and isnull(Category,'') in('" & Replace(Trim(CboCategory.Text), "'", "''") & "') ) "
                End If
            End If
        End With
        ' Inserts whatever partial batch the loop left after its last flush.
        If Not Trim(CusCode) = "" Then
            If Not SKCREATE("insert into " & RepTranDB & ".Dbo.SKCus" & Trim(Node_ID) & " " & CusCode & " ", TranCon) Then MsgBox("Create Error") : Exit Sub
            CusCode = ""
        End If
        CusCode = ""
        ' The customer filter reads back from the work table only when specific ledgers were
        ' chosen.
        If temp Then
            Catfilter = Catfilter & " and isnull(D.CusCode,0) in(select distinct Cuscode from " & RepTranDB & ".dbo.SKCus" & Trim(Node_ID) & ") "
        End If


        ' The first pass groups DPurchase rows with flag D by bill, invoice, date, customer and
        ' receipt or issue number. The customer name is looked up per row from the main Customer
        ' table.
        SSQL = "Select BillNo,ISNULL(InvoiceNo,'') InvoiceNo,CONVERT(VARCHAR(10), InvDate, 103) InvoiceDate,CONVERT(VARCHAR(10), RDATE, 103) EntryDate,(Select top 1 CusName from " & MAINDB & ".dbo.Customer where CusCode=D.CusCode) CusName,"
        ' Rows with metal D or T are left out of the pieces, weight, net weight and pure weight
        ' totals. Their weights are summed separately as DiaWeight and StnWeight.
        SSQL = SSQL & "sum(Case when isnull(Metal,'') not in('D','T') then Pieces else 0 End) Pieces,"
        SSQL = SSQL & "sum(Case when isnull(Metal,'') not in('D','T') then Weight else 0 End) Weight,"
        SSQL = SSQL & "sum(Case when isnull(Metal,'') not in('D','T') then NetWeight else 0 End) NetWeight,"
        SSQL = SSQL & "Null Touch,"
        SSQL = SSQL & "sum(Case when isnull(Metal,'') not in('D','T') then PureWeight else 0 End) PureWeight,"
        SSQL = SSQL & "sum(Case when isnull(Metal,'') in('D') then Weight else 0 End) DiaWeight,"
        SSQL = SSQL & "sum(Case when isnull(Metal,'') in('T') then Weight else 0 End) StnWeight,"
        ' Amount is stored including tax, so the pre-tax figure is Amount minus Tax. TotalAmt
        ' keeps the gross value.
        SSQL = SSQL & "Null Rate,sum(isnull(Amount,0)-(isnull(Tax,0))) Amount,"
        SSQL = SSQL & "sum(isnull(Tax,0)) Tax,sum(isnull(Amount,0)) TotalAmt,(Select SUM(Case when RecIss='I' then Amount else 0 end) from Outstanding where BillNo=D.BillNo and ISNULL(de,'')<>'Y' and CusCode=D.CusCode) PaidAmt,"
        SSQL = SSQL & "(Select SUM(Case when RecIss='R' then Amount else -Amount end) from Outstanding where BillNo=D.BillNo and ISNULL(de,'')<>'Y' and CusCode=D.CusCode) BalanceAmt,"
        SSQL = SSQL & "RecIss, RecIssNo, RefNo,"
        SSQL = SSQL & "YearControl, D.ProjectCode, D.Branch, D.Cuscode,"
        ' Sno is always 1 for detail rows. Together with Rno 0 in the read-back, it keeps details
        ' ahead of the summary rows when sorted.
        SSQL = SSQL & "REPLACE(CONVERT(VARCHAR(11), RDATE, 106), ' ', '/') REDate,RDate,1 Sno  "

        SSQL = SSQL & " into " & RepTranDB & ".Dbo.SKTranIss" & Node_ID & " from DPurchase d where isnull(d.de,'')<>'Y'  and d.flag in('D') "
        SSQL = SSQL & Catfilter
        SSQL = SSQL & ProductfilterD
        ' When checked, only rows entered through the ornaments receipts and issue entry point are
        ' kept.
        If ChkEntrypoint.Checked = True Then
            SSQL = SSQL & " and isnull(D.EntryPoint,'') in('ORNAMENTS RECEIPTS / ISSUE')"
        End If
        ' Both ends of the range are passed as date-only strings, and BETWEEN includes both of
        ' them.
        SSQL = SSQL & " and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        SSQL = SSQL & " Group By BillNo,CONVERT(VARCHAR(10), InvDate, 103),ISNULL(InvoiceNo,''),RDate,CusCode,RecIss,RecIssNo,RefNo,YearControl,D.ProjectCode,D.Branch,D.Cuscode"
        If Not SKCREATE(SSQL, TranCon) Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R. Anand") : Exit Sub


        ' Detail rows show the invoice date and number when present. Otherwise they fall back to
        ' the entry date and the receipt/issue number. Receipts get RecIssBy 0 and issues get 1,
        ' so receipts sort first within a date.
        SSQL = "select (Case when isnull(InvoiceDate,'')<>'' then InvoiceDate else EntryDate end) Dates,(Case when isnull(InvoiceNo,'')<>'' then InvoiceNo else cast(RecIssNo as varchar(100)) end) BillNos,CusName,Pieces,Weight,NetWeight,PureWeight,DiaWeight,StnWeight,Amount,Tax,TotalAmt Total,PaidAmt,BalanceAmt,RecIss,RecIssno,RefNo,BillNo,Yearcontrol,ProjectCode,CusCode,ReDate,RDate,Sno,0 Rno,(Case when RecIss='R' then 0 else 1 End) RecIssBy from " & RepTranDB & ".Dbo.SKTranIss" & Node_ID & " "
        SSQL = SSQL & " union all "
        SSQL = SSQL & " select Null RDate1,Null BillNo,'RECEIPT' CusName,sum(Case when RecIss='R' then Pieces else 0 End) Pieces,sum(Case when RecIss='R' then Weight else 0 End) Weight,sum(Case when RecIss='R' then NetWeight else 0 End) NetWeight,sum(Case when RecIss='R' then PureWeight else 0 End) PureWeight,sum(Case when RecIss='R' then DiaWeight else 0 End) DiaWeight,sum(Case when RecIss='R' then StnWeight else 0 End) StnWeight,sum(Case when RecIss='R' then Amount else 0 End) Amount,sum(Case when RecIss='R' then Tax else 0 End) Tax,sum(Case when RecIss='R' then TotalAmt else 0 End) Total,0 PaidAmt,0 BalanceAmt,Null RecIss,Null RecIssno,Null RefNo,Null BillNo,Null Yearcontrol,Null ProjectCode,Null CusCode,Null ReDate,Null RDate,Null Sno,980 Rno,999 RecIssBy from " & RepTranDB & ".Dbo.SKTranIss" & Node_ID & " "
        SSQL = SSQL & " union all "
        SSQL = SSQL & " select Null RDate1,Null BillNo,'ISSUE' CusName,sum(Case when RecIss='I' then Pieces else 0 End) Pieces,sum(Case when RecIss='I' then Weight else 0 End) Weight,sum(Case when RecIss='I' then NetWeight else 0 End) NetWeight,sum(Case when RecIss='I' then PureWeight else 0 End) PureWeight,sum(Case when RecIss='I' then DiaWeight else 0 End) DiaWeight,sum(Case when RecIss='I' then StnWeight else 0 End) StnWeight,sum(Case when RecIss='I' then Amount else 0 End) Amount,sum(Case when RecIss='I' then Tax else 0 End) Tax,sum(Case when RecIss='I' then TotalAmt else 0 End) Total,0 PaidAmt,0 BalanceAmt,Null RecIss,Null RecIssno,Null RefNo,Null BillNo,Null Yearcontrol,Null ProjectCode,Null CusCode,Null ReDate,Null RDate,Null Sno,990 Rno,999 RecIssBy from " & RepTranDB & ".Dbo.SKTranIss" & Node_ID & " "
        SSQL = SSQL & " union all "
        ' The TOTAL row nets receipts against issues. For example, a receipt weight of 10 and an
        ' issue weight of 4 give 6. PaidAmt and BalanceAmt are added across all bills rather than
        ' netted.
        SSQL = SSQL & " select Null RDate1,Null BillNo,'TOTAL' CusName,sum(Case when RecIss='R' then Pieces else -Pieces End) Pieces,sum(Case when RecIss='R' then Weight else -Weight End) Weight,sum(Case when RecIss='R' then NetWeight else -NetWeight End) NetWeight,sum(Case when RecIss='R' then PureWeight else -PureWeight End) PureWeight,sum(Case when RecIss='R' then DiaWeight else -DiaWeight End) DiaWeight,sum(Case when RecIss='R' then StnWeight else -StnWeight End) StnWeight,sum(Case when RecIss='R' then Amount else -Amount End) Amount,sum(Case when RecIss='R' then Tax else -Tax End) Tax,sum(Case when RecIss='R' then TotalAmt else -TotalAmt End) Total,sum(PaidAmt) PaidAmt,sum(BalanceAmt) BalanceAmt,Null RecIss,Null RecIssno,Null RefNo,Null BillNo,Null Yearcontrol,Null ProjectCode,Null CusCode,Null ReDate,Null RDate,Null Sno,999 Rno,999 RecIssBy from " & RepTranDB & ".Dbo.SKTranIss" & Node_ID & " "
        ' Rno comes first in either order so the summary rows always end the grid. Checking
        ' ChkName groups details by customer name before the date.
        If ChkName.Checked = True Then
            SSQL = SSQL & " order by Rno,CusName,CusCode,RecIssBy,RDate,BillNos,Sno,YearControl,RefNo,RecIssNo"
        Else
            SSQL = SSQL & " order by Rno,RecIssBy,RDate,BillNos,CusCode,Sno,YearControl,RefNo,RecIssNo"
        End If

        objAdapter = New SqlDataAdapter(SSQL, TranCon)
        objDs = New DataSet
        objAdapter.Fill(objDs, "SKTranIss" & Node_ID)

        With Msf
            .DataSource = Nothing
            .DataSource = objDs.Tables("SKTranIss" & Node_ID)
            .Refresh()
            .Cols(0).Width = 80
            .Cols(1).Width = 75
            .Cols(2).Width = 250
            ' Every grid column from index 16 on is hidden. Rno is still read by name below, so
            ' hiding it does not affect the row colouring.
            For k = 16 To .Cols.Count - 1
                .Cols(k).Visible = False
            Next

            Dim TitleFont As New Font("Times New Roman", 12, FontStyle.Regular)
            Dim BoldFont As New Font("Times New Roman", 12, FontStyle.Bold)
            Dim CompanyFont As New Font("Times New Roman", 14, FontStyle.Bold)
            Dim SkDesign As CellStyle

            SkDesign = Nothing
            SkDesign = .Styles.Add("Font1")
            SkDesign.Font = BoldFont
            SkDesign.ForeColor = Color.Black

            Dim CustomBillFormat As CellStyle = Nothing
            CustomBillFormat = .Styles.Add("CRight1")
            CustomBillFormat.Font = BoldFont
            CustomBillFormat.TextAlign = TextAlignEnum.RightCenter

            Dim CustomLeftBillFormat As CellStyle = Nothing
            CustomLeftBillFormat = .Styles.Add("CLeft1")
            CustomLeftBillFormat.TextAlign = TextAlignEnum.LeftCenter
            CustomLeftBillFormat.Font = BoldFont

            Dim CustomLeftFormat As CellStyle = Nothing
            CustomLeftFormat = .Styles.Add("CLeft")
            CustomLeftFormat.TextAlign = TextAlignEnum.LeftCenter

            Dim CustomCenterFormat As CellStyle = Nothing
            CustomCenterFormat = .Styles.Add("CCenter")
            CustomCenterFormat.TextAlign = TextAlignEnum.CenterCenter

            Dim CustomRightFormat As CellStyle = Nothing
            CustomRightFormat = .Styles.Add("CRight")
            CustomRightFormat.TextAlign = TextAlignEnum.RightCenter
            Dim YellowColor As CellStyle
            YellowColor = Nothing
            YellowColor = .Styles.Add("Yellow")
            YellowColor.BackColor = Color.Yellow

            Dim CyanColor As CellStyle
            CyanColor = Nothing
            CyanColor = .Styles.Add("Cyan")
            CyanColor.BackColor = Color.Cyan

            Dim WhiteColor As CellStyle
            WhiteColor = Nothing
            WhiteColor = .Styles.Add("White")
            WhiteColor.BackColor = Color.White


            Dim BlueColor As CellStyle
            BlueColor = Nothing
            BlueColor = .Styles.Add("Blue")
            BlueColor.BackColor = Color.MediumPurple

            Dim GreenColor As CellStyle
            GreenColor = Nothing
            GreenColor = .Styles.Add("Green")
            GreenColor.BackColor = Color.LightGreen

            Dim RoseColor As CellStyle
            RoseColor = Nothing
            RoseColor = .Styles.Add("Rose")
            RoseColor.BackColor = Color.LightPink

            Dim GrayColor As CellStyle
            GrayColor = Nothing
            GrayColor = .Styles.Add("Gray")
            GrayColor.BackColor = Color.LightGray

            Dim OrangeColor As CellStyle
            OrangeColor = Nothing
            OrangeColor = .Styles.Add("Orange")
            OrangeColor.BackColor = Color.Red



            ' Summary rows are coloured by their Rno: 999 for TOTAL is cyan, 990 for ISSUE is
            ' yellow and 980 for RECEIPT is green. Appending an empty string lets Val handle null
            ' cells.
            For i = 0 To Msf.Rows.Count - 1
                If Val(Msf.Item(i, "Rno") & "") = 999 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, CyanColor)
                    Next
                ElseIf Val(Msf.Item(i, "Rno") & "") = 990 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, YellowColor)
                    Next
                ElseIf Val(Msf.Item(i, "Rno") & "") = 980 Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, GreenColor)
                    Next
                End If
            Next

            .Focus()

        End With
    End Sub
    Private Sub CboRecIss_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboRecIss.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves to the transaction types and F1 reloads the two receipt/issue rows.
    ''' </summary>
    Private Sub CboRecIss_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboRecIss.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboTrantype.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboRecIss = FillListView(CboRecIss, 550, "select 'RECEIPT' Name,0 Code from Code Union select 'ISSUE' Name,0 Code from Code Order by Name", MainCon, "ALL")
        End If
    End Sub
    Private Sub CboRecIss_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboRecIss.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboRecIss_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboRecIss.SelectedIndexChanged

    End Sub
    Private Sub CboTrantype_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTrantype.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves to tax type. F1 rebuilds the same literal list of transaction types as Load.
    ''' </summary>
    Private Sub CboTrantype_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTrantype.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboTaxType.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim StrSql As String
            StrSql = "select 'OTHERS' Name,'OT' Code from Code "
            StrSql += " Union "
            StrSql += " select 'PURCHASE' Name,'PU' Code from Code "
            StrSql += " union "
            StrSql += " select 'PURCHASE RETURN' Name,'PR' Code from Code "
            StrSql += " Union "
            StrSql += " select 'CREDIT NOTE' Name,'CN' Code from Code "
            StrSql += " union "
            StrSql += " select 'SALES' Name,'SA' Code from Code "
            StrSql += " Union "
            StrSql += " select 'REPAIR' Name,'RE' Code from Code "
            StrSql += " union "
            StrSql += " select 'APPROVAL' Name,'AP' Code from Code "
            StrSql += " Union "
            StrSql += " select 'MANUFACTURING' Name,'MF' Code from Code "
            StrSql += " union "
            StrSql += " select 'BRANCH' Name,'BR' Code from Code "
            StrSql += " Union "
            StrSql += " select 'HALLMARK' Name,'HM' Code from Code "
            StrSql += " union "
            StrSql += " select 'SAMPLE' Name,'SL' Code from Code "
            StrSql += " Union "
            StrSql += " select 'EXHIBITION' Name,'EH' Code from Code "
            StrSql += " Order by Name"
            CboTrantype = FillListView(CboTrantype, 550, StrSql, MainCon, "ALL")
        End If
    End Sub
    Private Sub CboTrantype_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTrantype.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboTrantype_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTrantype.SelectedIndexChanged

    End Sub


    Private Sub CboTaxType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTaxType.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter returns focus to the branch list, which closes the loop through the filters.
    ''' </summary>
    Private Sub CboTaxType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTaxType.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboTaxType = FillListView(CboTaxType, 550, "select 'LOCAL GST' Name,0 Code from Code Union select 'OTHERSTATE' Name,0 Code from Code Union select 'EXEMPTED' Name,0 Code from Code Order by Name", MainCon, "ALL")
        End If
    End Sub
    Private Sub CboTaxType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTaxType.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboTaxType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTaxType.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' When MainForm's from-date is later than its to-date, the timer stops, a message is shown and
    ''' End terminates the whole application.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If

    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Enter steps through the from-date, the to-date, the entry point check, the name-order check
    ''' and then the View button.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkEntrypoint.Focus()
        End If
    End Sub
    Private Sub ChkName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkName.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub ChkName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkName.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        End If
    End Sub
    Private Sub ChkName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkName.Leave
        ' The check boxes return to a transparent background on leave, while the lists return to
        ' white.
        BackColorSk(sender, 2)
    End Sub
    ''' <summary>
    ''' Ctrl+P prints the grid with preview and page setup dialogs, titled with the date range. F4
    ''' saves the grid as an xls file and opens it in Excel. Escape does nothing.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Escape Then

        ElseIf e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            ' For these two company codes, printing uses portrait pages with fixed margins.
            ' PageSettings measures margins in hundredths of an inch.
            If UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Then
                Dim Printer As PrintDocument = Msf.PrintParameters.PrintDocument
                'Use this to change page setup
                Dim page As System.Drawing.Printing.PageSettings = Printer.DefaultPageSettings
                page.Landscape = False
                page.Margins.Left = 100
                page.Margins.Top = 100
                page.Margins.Bottom = 200
                page.Margins.Right = 100
                page = Nothing
            End If
            Dim SkSqlName As String = ""
            SkSqlName = "ORNAMENT TRANSACTION REPORT " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The footer puts page number and page count after two tabs. The grid fills {0} and
            ' {1} when it prints.
            Msf.PrintGrid("ORNAMENTTRANSACTIONREPORT", PrintGridFlags.ExtendLastCol Or PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog, SkSqlName, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim NewFile As New SaveFileDialog
            Dim Sk As String = ""
            Dim MyObj As Object
            NewFile.Filter = "(*.xls)|*.xls"
            ' Cancelling the dialog leaves Sk empty, which the check below rejects.
            If NewFile.ShowDialog = Windows.Forms.DialogResult.OK Then
                Sk = NewFile.FileName
            End If
            NewFile.Dispose()
            If Trim(Sk) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' Fixed cells are included so the saved sheet keeps the column headings.
            Msf.SaveExcel(Sk, "ORNAMENTTRANSACTIONREPORT", FileFlags.IncludeFixedCells)
            ' StartExcel returns an object used through late binding. A Nothing result is taken to
            ' mean Excel is not available, and the saved file is then not opened.
            MyObj = StartExcel()
            If MyObj Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            MyObj.Workbooks.Open(Sk)
            MyObj.Visible = True

        End If

    End Sub
    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub
    Private Sub ChkEntrypoint_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkEntrypoint.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub ChkEntrypoint_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkEntrypoint.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkName.Focus()
        End If
    End Sub
    Private Sub ChkEntrypoint_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkEntrypoint.Leave
        BackColorSk(sender, 2)
    End Sub
End Class
