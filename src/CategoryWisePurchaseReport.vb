''' <summary>
''' Builds an on-screen purchase report from DPurchase rows in a chosen date range, filtered by
''' branch, tax type, transaction type, receipt or issue, metal, customer category and individual
''' customers, each picked in a checkable list. Load fills those lists. The Enter key walks focus
''' from one filter to the next, and F1 or Ctrl key combinations reload a list or check its items in
''' bulk. CmdView turns the checked items into SQL conditions, copies grouped rows into a per-node
''' table and reads back detail rows plus receipt, issue and net totals into the grid, where Rno and
''' RecIssBy set sort order and row colour. From the grid, Ctrl+P prints and F4 exports to an Excel
''' file.
''' </summary>
Public Class CategoryWisePurchaseReport
    Dim IntLineSet As Integer
    ''' <summary>
    ''' WHERE fragment that Load fills only for certain company codes, and is empty otherwise; it
    ''' excludes products listed in LinkProduct rows whose Active is not N and whose ProjectCode is
    ''' not 4.
    ''' </summary>
    Dim Productfilter As String = ""
    ''' <summary>
    ''' Same product exclusion as Productfilter, but reads ProCode through the alias D for queries
    ''' that alias their source that way.
    ''' </summary>
    Dim ProductfilterD As String = ""
    Dim TaxBreakUpPrint As Boolean
    Dim IGST As Boolean
    Dim DeliveryChallon As Boolean
    ''' <summary>
    ''' An upper bound of 5 gives six slots, indexes 0 to 5.
    ''' </summary>
    Dim TaxArray(5) As String
    Dim PrnBranch, PrnHead, GSTNo As String
    Dim CollectionTable As String
    ''' <summary>
    ''' Database prefix assembled in Load, either from the ESTIMATESERVER and ESTIMATECODE
    ''' parameters or, when no estimate server is set, from TRANDB.
    ''' </summary>
    Dim StrEstimate As String = ""
    Dim ERDate As String = ""
    Dim TotAmountP As Double
    Dim TotPiecesP As Double
    Dim AmountP As Double
    Dim TaxP As Double 'SKAddition
    Dim TotAmountB As Double
    Dim TotPiecesB As Double
    Dim AmountB As Double
    Dim TaxB As Double 'SKAddition
    Dim TotQty As Double
    Dim TotWt As Double
    Dim TotMc As Double
    Dim TotPureWt As Double
    Dim TotAmountPB As Double
    Dim TotPiecesPB As Double
    Dim AmountPB As Double
    Dim TaxPB As Double 'SKAddition
    Dim R, PrnLine, PrintedLine, PresentLine, StockBranch, EBranch As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrProjectCode, StrAgainstCode, OutStAmt As Double
    Dim StrColumn, StrInsert As String
    Dim TRANS, MAINS As SqlClient.SqlTransaction
    Dim StoneLine As Integer
    Dim Tax As Double
    Dim SalesCode, STaxCode, DiaStnSalesCode, DiaStnSTaxCode As Double
    Dim EntMode As Integer
    Dim ERefno, ELotNo As Double
    Dim ERecIssNo As Long
    Dim EYearControl, ENode_Id, EBillNo As String
    Dim MetalType As String
    Dim DateSessionDate As Date

#Region "Controls"
#Region "Locks"
    ''' <summary>
    ''' On every activation this resets the size to 1250 by 600 in normal state and minimizes the
    ''' other non-main forms, so switching back to the report restores its layout.
    ''' </summary>
    Private Sub CategoryWisePurchaseReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 600
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    ''' <summary>
    ''' Minimizes each open form except those whose trimmed Tag is mainform and those whose Name
    ''' equals this form's; a second instance of this same form shares the Name and so is left as it
    ''' is.
    ''' </summary>
    Private Sub VisibleSep()
        Dim FrmObj As Form
        For Each FrmObj In Application.OpenForms
            If Trim(FrmObj.Tag) <> "mainform" And Trim(FrmObj.Name) <> Me.Name Then
                ' Only minimizes; the other forms stay open and keep their state.
                FrmObj.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

#End Region
#Region "New Function"
    ''' <summary>
    ''' Attaches the form to MainForm as an MDI child, which needs the designer controls to exist
    ''' first, and then shows the parent so the child has a visible container.
    ''' </summary>
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
#End Region
#Region "Load"


    ''' <summary>
    ''' Fills every filter list, sets the default dates and category, and starts SkTimer. CmdView
    ''' later treats item 0 of each checkable list as the select-everything entry, and reads each
    ''' other item's code from the text after a backtick.
    ''' </summary>
    Private Sub CategoryWisePurchaseReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.KeyPreview = True
        ' Only these company codes get the product exclusion fragments; for every other code they
        ' stay empty strings.
        If UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Then
            Productfilter = " and isnull(ProCode,0) not in (select ProCode from " + MAINDB + ".Dbo.LinkProduct with (nolock) where isnull(Active,'')<>'N' and isnull(ProjectCode,0) not in(4))"
            ProductfilterD = " and isnull(D.ProCode,0) not in (select ProCode from " + MAINDB + ".Dbo.LinkProduct with (nolock) where isnull(Active,'')<>'N' and isnull(ProjectCode,0) not in(4))"
        End If
        ' These company codes see only the branches in the MULTYBRANCHCODE parameter text, which
        ' is pasted into the IN list as is, so "4,7" gives in(4,7). When that text is blank the
        ' list falls back to Val(DefaultBranch). IIf evaluates both of its arguments, so the
        ' parameter is read again even when the default is used.
        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
            CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "ALL")
        ElseIf UCase(Trim(compcode)) = "SRR18" Then
            CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "AL")
        Else
            ' For other companies, a branch office lists only the branch whose compcode matches
            ' its own, with quotes doubled in the code; the head office lists every active branch.
            If HeadOffice = False Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "AL")
            Else
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "AL")
            End If
        End If
        ' Three fixed tax-type names are unioned from the Code table with code 0. UNION removes
        ' duplicates, so each name appears once however many rows Code holds, as long as it holds
        ' at least one. CmdView filters on the name, so these texts must match D.TaxType exactly.
        CboTaxType = FillListView(CboTaxType, 550, "select 'LOCAL GST' Name,0 Code from .dbo.Code with (nolock) Union select 'OTHERSTATE' Name,0 Code from .dbo.Code with (nolock) Union select 'EXEMPTED' Name,0 Code from .dbo.Code with (nolock) Order by Name", MainCon, "ALL")


        CboMetalType = FillListView(CboMetalType, 550, "Select MetalName Name,MetalCode Code from .dbo.Metal with (nolock) where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
        ' Receipt and issue are listed with code 0; CmdView keeps only the first letter of the
        ' item text, R or I.
        CboRecIss = FillListView(CboRecIss, 550, "select 'RECEIPT' Name,0 Code from .dbo.Code with (nolock) Union select 'ISSUE' Name,0 Code from .dbo.Code with (nolock) Order by Name", MainCon, "ALL")

        ' Transaction types are literal name/code pairs, and CmdView filters D.TranType on the
        ' two-letter code, so PURCHASE gives 'PU'. CboTrantype_KeyDown rebuilds the same list on
        ' F1, so both copies must change together.
        Dim Str As String = "select 'OTHERS' Name,'OT' Code from .dbo.Code with (nolock) "
        Str += " Union "
        Str += " select 'PURCHASE' Name,'PU' Code from .dbo.Code with (nolock) "
        Str += " union "
        Str += " select 'PURCHASE RETURN' Name,'PR' Code from .dbo.Code with (nolock) "
        Str += " Union "
        Str += " select 'CREDIT NOTE' Name,'CN' Code from .dbo.Code with (nolock) "
        Str += " union "
        Str += " select 'SALES' Name,'SA' Code from .dbo.Code with (nolock) "
        Str += " Union "
        Str += " select 'REPAIR' Name,'RE' Code from .dbo.Code with (nolock) "
        Str += " union "
        Str += " select 'APPROVAL' Name,'AP' Code from .dbo.Code with (nolock) "
        Str += " Union "
        Str += " select 'MANUFACTURING' Name,'MF' Code from .dbo.Code with (nolock) "
        Str += " union "
        Str += " select 'BRANCH' Name,'BR' Code from .dbo.Code with (nolock) "
        Str += " Union "
        Str += " select 'HALLMARK' Name,'HM' Code from .dbo.Code with (nolock) "
        Str += " union "
        Str += " select 'SAMPLE' Name,'SL' Code from .dbo.Code with (nolock) "
        Str += " Union "
        Str += " select 'EXHIBITION' Name,'EH' Code from .dbo.Code with (nolock) "
        Str += " Order by Name"
        CboTrantype = FillListView(CboTrantype, 550, Str, MainCon, "ALL")

        ' With an estimate server configured, the prefix becomes the bracketed server name, a dot,
        ' the estimate code, the last four characters of TRANDB and .Dbo. For server srv, code EST
        ' and TRANDB "ABC0001" that is [srv].EST0001.Dbo. A configured server with a blank code
        ' leaves StrEstimate blank.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then 'SKAddition
            StrEstimate = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(StrEstimate) <> "" Then
                StrEstimate = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & StrEstimate
                ' Mid from position Len-3 returns exactly the last four characters of the trimmed
                ' database name.
                StrEstimate = StrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        Else
            StrEstimate = TRANDB & ".Dbo."
        End If

        ' Both dates start at today; formatting to a day-level string before assignment drops the
        ' time of day.
        DtpFrDate.Value = Now.ToString("dd/MMM/yyyy")
        DtpToDate.Value = Now.ToString("dd/MMM/yyyy")
        ' Categories come from customers that are not deleted and that have an undeleted account
        ' head in TRANDB; an empty category text later means no category filter.
        CboCategory = FillComboBoxNormal(CboCategory, "Select Distinct Category Name from .dbo.Customer with (nolock) where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " + TRANDB + ".Dbo.AcHeadMaster with (nolock) where isnull(de,'')<>'Y') Order by Name", MainCon, "")
        ' For these company codes the category starts as VENDOR, which then limits the ledger list
        ' and, when no individual customer is picked, the report rows.
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
            CboCategory.Text = "VENDOR"
        End If
        ' From here on, SkTimer_Tick compares MainForm's two dates on each tick.
        SkTimer.Enabled = True
    End Sub
#End Region
#Region "Branch"

    ''' <summary>
    ''' Entering a filter paints it aqua; its Leave handler resets the colour through BackColorSk.
    ''' </summary>
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves on to the from date. Ctrl+A checks and Ctrl+R unchecks every item including item
    ''' 0, and CmdView treats a checked item 0 as every listed branch.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
            With CboBranch
                Dim I As Integer
                For I = 0 To .Items.Count - 1
                    .Items(I).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
            With CboBranch
                Dim I As Integer
                For I = 0 To .Items.Count - 1
                    .Items(I).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the branch list with the same company-code rules that Load uses.
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "AL")
            ElseIf UCase(Trim(compcode)) = "SRR18" Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "AL")
            Else
                If HeadOffice = False Then
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "AL")
                Else
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "AL")
                End If
            End If

        ElseIf e.KeyCode = Keys.D1 And e.Modifiers = Keys.Alt Or e.KeyCode = Keys.NumPad1 And e.Modifiers = Keys.Alt Then
            ' Alt+1, on the top row or the keypad, widens the list for these companies to the
            ' MULTYBRANCHCODE branches plus the default branch: parameter "4,7" with DefaultBranch
            ' "2" gives in(4,7,2). And binds tighter than Or, so each key test is paired with its
            ' own Alt check.
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch)) & ") ", MainCon, "AL")
            Else
                If HeadOffice = False Then
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "AL")
                Else
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "AL")
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Sets BackColor through late binding, so any control passed as Object works. Pattern 1 gives
    ''' aqua for focus, 2 gives transparent (used by the check boxes) and any other value gives
    ''' white.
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
    ''' Enter loads the ledger list and moves focus to it; F1 reloads only the category list.
    ''' </summary>
    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim Str As String = ""
            Dim StrDe As String = ""
            ' A typed category becomes an equality test with quotes doubled, so A'B is sent as
            ' 'A''B'; a blank category adds no condition.
            StrDe = IIf(Trim(CboCategory.Text) = "", "", " and isnull(Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "'")
            ' Customer is named through MAINDB, but AcHeadMaster is written as .dbo with no
            ' database, so it resolves in the database of the connection used, here TranCon.
            Str = "select CusName Name,CusCode Code from " & MAINDB & ".Dbo.Customer with (nolock) where CusCode in(select distinct Cuscode from .dbo.AcHeadMaster with (nolock) where isnull(de,'')<>'Y') "
            Str += StrDe
            Str += " and isnull(De,'')<>'Y' ORDER BY Name"
            CmbLedger = FillListView(CmbLedger, 425, Str, TranCon, "ALL")
            CmbLedger.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboCategory = FillComboBoxNormal(CboCategory, "Select Distinct Category Name from .dbo.Customer with (nolock) where isnull(de,'')<>'Y' and CusCode in(Select CusCode from " + TRANDB + ".Dbo.AcHeadMaster with (nolock) where isnull(de,'')<>'Y') Order by Name", MainCon, "")
        End If
    End Sub

    Private Sub CmbLedger_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLedger.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to the metal list; F1 reloads customers for the current category without moving
    ''' focus.
    ''' </summary>
    Private Sub CmbLedger_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbLedger.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboMetalType.Focus()
        ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
            With CmbLedger
                Dim I As Integer
                ' Ctrl+A leaves item 0 unchecked and checks every customer, so CmdView takes the
                ' explicit-customer path and copies each one into the SKCus table. Ctrl+R clears
                ' every item.
                If .Items.Count > 0 Then .Items(0).Checked = False
                For I = 1 To .Items.Count - 1
                    .Items(I).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
            With CmbLedger
                Dim I As Integer
                If .Items.Count > 0 Then .Items(0).Checked = False
                For I = 1 To .Items.Count - 1
                    .Items(I).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' Builds the same customer query as the category Enter key, so a change to one query
            ' must be made in both.
            Dim Str As String = ""
            Dim StrDe As String = ""
            StrDe = IIf(Trim(CboCategory.Text) = "", "", " and isnull(Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "'")
            Str = "select CusName Name,CusCode Code from " & MAINDB & ".Dbo.Customer with (nolock) where CusCode in(select distinct Cuscode from .dbo.AcHeadMaster with (nolock) where isnull(de,'')<>'Y') "
            Str += StrDe
            Str += " and isnull(De,'')<>'Y' ORDER BY Name"
            CmbLedger = FillListView(CmbLedger, 425, Str, TranCon, "ALL")
        End If
    End Sub

    Private Sub CmbLedger_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLedger.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbLedger_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLedger.SelectedIndexChanged

    End Sub
    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCategory_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.SelectedIndexChanged

    End Sub

    Private Sub CboMetalType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetalType.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter continues to receipt/issue; F1 reloads the active metals, whose MetalCode after the
    ''' backtick is later matched against D.Metal.
    ''' </summary>
    Private Sub CboMetalType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetalType.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboRecIss.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboMetalType = FillListView(CboMetalType, 550, "Select MetalName Name,MetalCode Code from .dbo.Metal with (nolock) where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
        End If
    End Sub

    Private Sub CboMetalType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetalType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds StrCondition from the filter lists in a fixed order: branch, tax type, transaction
    ''' type, receipt/issue, metal, then customers. It then fills the SKTranIss table for this node
    ''' and binds a union query over that table to Msf. Apart from the branch list, every list
    ''' follows one pattern: item 0 checked or nothing checked adds no condition; otherwise the
    ''' checked items become a comma list that is trimmed and wrapped in an IN clause.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim StrCondition As String
        Dim Estimate_OnAccountCode As Double
        ' Val turns a blank or non-numeric parameter into 0.
        Estimate_OnAccountCode = Val(SKPARAMCONTROL("DTRANSFERACCODE", "ParamLong"))

        Dim Cn As New SqlClient.SqlConnection

        ' Opening and closing a connection on MainStr acts as a reachability check; if the server
        ' cannot be reached, Open throws before the scratch table is cleared.
        If Cn.State Then Cn.Close()
        Cn.ConnectionString = MainStr
        Cn.Open()
        Cn.Close()
        ' Clears this node's scratch table first, because the SELECT INTO further down creates it
        ' and fails if a table of that name still exists.
        SKCLEAR("SKTranIss" & Node_ID, RepTranCon)
        Dim Str, Str3 As String
        Str = ""
        Str3 = ""
        Dim CheckCount As Integer
        StrCondition = ""

        ' A branch choice is required: an empty list, or one with nothing checked, stops the
        ' report with a message.
        With CboBranch
            If .Items.Count > 0 Then
                If .CheckedItems.Count <= 0 Then
                    MsgBox("Invalid Branch")
                    CboBranch.Focus()
                    Exit Sub
                End If
                ' With item 0 checked, every branch in the list is added, so rows are still
                ' limited to the listed branches instead of the filter being dropped.
                If .Items(0).Checked = True Then
                    For CheckCount = 1 To .Items.Count - 1
                        ' The branch code is the text after the backtick, read with Val, so items
                        ' "MAIN`3" and "WEST`5" give "3,5,".
                        Str3 += Val(Trim(Mid(.Items(CheckCount).Text, InStr(Trim(.Items(CheckCount).Text), "`") + 1))) & ","
                    Next
                Else
                    For CheckCount = 1 To .Items.Count - 1
                        If .Items(CheckCount).Checked = True Then
                            Str3 += Val(Trim(Mid(.Items(CheckCount).Text, InStr(Trim(.Items(CheckCount).Text), "`") + 1))) & ","
                        End If
                    Next
                End If
            Else
                MsgBox("Invalid Branch")
                CboBranch.Focus()
                Exit Sub
            End If
        End With
        ' An empty list adds no branch condition; the labels only mark where each fragment is
        ' appended to StrCondition.
        If Trim(Str3) = "" Then
        ElseIf Trim(Str3) = "0" Then
            GoTo Metal
        ElseIf Mid(Trim(Str3), Len(Trim(Str3)), 1) = "," Then
            ' Cutting the trailing comma and wrapping the list turns "3,5," into " and
            ' isnull(D.branch,0) in (3,5) ".
            Str3 = Mid(RTrim(Str3), 1, Len(RTrim(Str3)) - 1)
            Str3 = " and isnull(D.branch,0) in (" & Str3 & ") "
        Else

        End If
Metal:
        StrCondition = StrCondition + Str3

        Str3 = ""
        ' Unlike branches, a checked item 0 here leaves Str3 empty, so no tax-type condition is
        ' added, and the same happens when nothing is checked.
        If CboTaxType.Items.Count > 0 Then
            If CboTaxType.Items(0).Checked = True Then
            Else
                For CheckCount = 1 To CboTaxType.Items.Count - 1
                    If CboTaxType.Items(CheckCount).Checked = True Then
                        ' Tax type uses the name before the backtick, quoted and with quotes
                        ' doubled, so "LOCAL GST`0" yields 'LOCAL GST',.
                        Str3 += "'" + Replace(Trim(Mid(CboTaxType.Items(CheckCount).Text, 1, InStr(Trim(CboTaxType.Items(CheckCount).Text), "`") - 1)), "'", "''") + "',"
                    End If
                Next
            End If
        End If
        If Trim(Str3) = "" Then
        ElseIf Trim(Str3) = "0" Then
            GoTo Taxtype
        ElseIf Mid(Trim(Str3), Len(Trim(Str3)), 1) = "," Then
            Str3 = Mid(RTrim(Str3), 1, Len(RTrim(Str3)) - 1)
            Str3 = " and isnull(D.TaxType,'') in (" & Str3 & ") "
        Else
        End If
Taxtype:
        StrCondition = StrCondition + Str3

        Str3 = ""
        If CboTrantype.Items.Count > 0 Then
            If CboTrantype.Items(0).Checked = True Then
            Else
                For CheckCount = 1 To CboTrantype.Items.Count - 1
                    If CboTrantype.Items(CheckCount).Checked = True Then
                        ' Transaction type takes the code after the backtick, so "SALES`SA" gives
                        ' 'SA',.
                        Str3 += "'" + Replace(Trim(Mid(CboTrantype.Items(CheckCount).Text, InStr(Trim(CboTrantype.Items(CheckCount).Text), "`") + 1)), "'", "''") + "',"
                    End If
                Next
            End If
        End If
        If Trim(Str3) = "" Then
        ElseIf Trim(Str3) = "0" Then
            GoTo TranType
        ElseIf Mid(Trim(Str3), Len(Trim(Str3)), 1) = "," Then
            Str3 = Mid(RTrim(Str3), 1, Len(RTrim(Str3)) - 1)
            Str3 = " and isnull(D.TranType,'') in (" & Str3 & ") "
        Else
        End If
TranType:
        StrCondition = StrCondition + Str3
        Str3 = ""
        If CboRecIss.Items.Count > 0 Then
            If CboRecIss.Items(0).Checked = True Then
            Else
                For CheckCount = 1 To CboRecIss.Items.Count - 1
                    If CboRecIss.Items(CheckCount).Checked = True Then
                        ' Only the first character is kept: RECEIPT gives 'R' and ISSUE gives 'I'.
                        ' This condition tests the stored D.RecIss, before the flip that the
                        ' scratch-table SELECT applies to RecIss.
                        Str3 += "'" + Replace(Trim(Mid(CboRecIss.Items(CheckCount).Text, 1, 1)), "'", "''") + "',"
                    End If
                Next
            End If
        End If
        If Trim(Str3) = "" Then
        ElseIf Trim(Str3) = "0" Then
            GoTo RecIss
        ElseIf Mid(Trim(Str3), Len(Trim(Str3)), 1) = "," Then
            Str3 = Mid(RTrim(Str3), 1, Len(RTrim(Str3)) - 1)
            Str3 = " and isnull(D.RecIss,'') in (" & Str3 & ") "
        Else
        End If
RecIss:
        StrCondition = StrCondition + Str3
        Str3 = ""
        If CboMetalType.Items.Count > 0 Then
            If CboMetalType.Items(0).Checked = True Then
            Else
                For CheckCount = 1 To CboMetalType.Items.Count - 1
                    If CboMetalType.Items(CheckCount).Checked = True Then
                        ' Metal takes the MetalCode after the backtick, quoted as text for the
                        ' D.Metal comparison.
                        Str3 += "'" + Replace(Trim(Mid(CboMetalType.Items(CheckCount).Text, InStr(Trim(CboMetalType.Items(CheckCount).Text), "`") + 1)), "'", "''") + "',"
                    End If
                Next
            End If
        End If
        If Trim(Str3) = "" Then
        ElseIf Trim(Str3) = "0" Then
            GoTo Metaltype
        ElseIf Mid(Trim(Str3), Len(Trim(Str3)), 1) = "," Then
            Str3 = Mid(RTrim(Str3), 1, Len(RTrim(Str3)) - 1)
            Str3 = " and isnull(D.Metal,'') in (" & Str3 & ") "
        Else
        End If
Metaltype:
        StrCondition = StrCondition + Str3

        ' BeforeSelect stays True only when individual customers are picked, and then rows are
        ' limited to those in the SKCus table. When all or none are picked it turns False, and
        ' only a typed category limits customers.
        Dim BeforeSelect As Boolean = True
        Dim Condition As String = ""
        ' A one-column customer table for this node is dropped and recreated on every run; if the
        ' create fails, a message is shown and the whole report is skipped.
        SKCLEAR("SKCus" & Trim(Node_ID), RepTranCon)
        If SKCREATE("Create Table " & RepTranDB & ".Dbo.SKCus" & Trim(Node_ID) & " (CusCode decimal(20,5))", TranCon) = False Then
            MsgBox("Create Error")
        Else
            With CmbLedger
                If .Items.Count > 0 Then
                    If .Items(0).Checked = True Or .CheckedItems.Count <= 0 Then
                        Condition = ""
                        BeforeSelect = False
                        If Trim(CboCategory.Text) <> "" Then
                            StrCondition = StrCondition + " and isnull(D.CusCode,0) in (Select CusCode from " + MAINDB + ".Dbo.Customer with (nolock) where isnull(de,'')<>'Y' and isnull(Category,'') in('" & Replace(Trim(CboCategory.Text), "'", "''") & "') ) "
                        End If
                    Else
                        For CheckCount = 1 To .Items.Count - 1
                            If .Items(CheckCount).Checked = True Or .Items(0).Checked = True Then
                                If Trim(Condition) <> "" Then
                                    Condition += " union "
                                End If
                                ' Each checked customer adds a literal SELECT, so codes 5 and 9
                                ' give " Select 5 CusCode  union  Select 9 CusCode ", and the
                                ' unioned rows are inserted by one statement.
                                Condition += " Select " & Val(Trim(Mid(Trim(.Items(CheckCount).Text), InStr(Trim(.Items(CheckCount).Text), "`") + 1))) & " CusCode "
                                ' Once the text passes 10000 characters it is flushed into SKCus
                                ' and started again, which keeps each INSERT bounded in size; the
                                ' remainder is inserted after the loop.
                                If Len(Condition) > 10000 Then
                                    If SKCREATE("insert into " & RepTranDB & ".Dbo.SKCus" & Trim(Node_ID) & " " & Condition & " ", TranCon) = False Then
                                        MsgBox("Create Error")
                                        Exit Sub
                                    Else
                                        Condition = ""
                                    End If
                                End If
                            End If
                        Next
                    End If
                Else
                    Condition = ""
                    BeforeSelect = False
                    If Trim(CboCategory.Text) <> "" Then
                        StrCondition = StrCondition + " and isnull(D.CusCode,0) in (Select CusCode from " + MAINDB + ".Dbo.Customer with (nolock) where isnull(de,'')<>'Y' and isnull(Category,'') in('" & Replace(Trim(CboCategory.Text), "'", "''") & "') ) "
                    End If
                End If
            End With
            ' Inserts whatever is left from the last batch; a failure shows a message and stops
            ' before the report query runs.
            If Trim(Condition) <> "" Then
                If SKCREATE("insert into " & RepTranDB & ".Dbo.SKCus" & Trim(Node_ID) & " " & Condition & " ", TranCon) = False Then
                    MsgBox("Create Error")
                    Exit Sub
                Else
                    Condition = ""
                End If
            End If
            Condition = ""
            If BeforeSelect = True Then
                ' Limits D.CusCode to the customers stored in SKCus, which is why every insert
                ' above has to finish first.
                StrCondition = StrCondition + " and isnull(D.CusCode,0) in(select distinct Cuscode from " & RepTranDB & ".dbo.SKCus" & Trim(Node_ID) & " with (nolock)) "
            End If

            Str = "Select BillNo,ISNULL(InvoiceNo,'') InvoiceNo,CONVERT(VARCHAR(10), InvDate, 103) InvoiceDate,CONVERT(VARCHAR(10), RDATE, 103) EntryDate,(Select top 1 CusName from " + MAINDB + ".dbo.Customer with (nolock) where CusCode=D.AgainstCusCode) CusName," _
                           + "(Select Top 1 StockType from " + MAINDB + ".dbo.StockType with (nolock) where StockTypeCode=" _
                           + "(Select Top 1 StockTypeCode from " + MAINDB + ".dbo.StockGroup with (nolock) where StockGroupCode=" _
                           + "(Select Top 1 StockGroupCode from " + MAINDB + ".dbo.ProductGroup with (nolock) where ProductGroupCode=" _
                           + "(Select Top 1 ProductGroupCode from " + MAINDB + ".dbo.Product with (nolock) where Procode=" _
                           + "(Select Top 1 Procode from " + MAINDB + ".dbo.SubProduct with (nolock) where subcode=D.SubCode" + _
                           ")))))" + _
                           "StockType," _
                           + "(Select Top 1 SubProName from " + MAINDB + ".dbo.SubProduct with (nolock) where SubCode=D.SubCode) SubProName," _
                           + "sum(Case when isnull(Metal,'') not in('D','T') then Pieces else 0 End) Pieces," _
                           + "sum(Case when isnull(Metal,'') not in('D','T') then Weight else 0 End) Weight," _
                           + "sum(Case when isnull(Metal,'') not in('D','T') then NetWeight else 0 End) NetWeight," _
                           + "Null Touch," _
                           + "sum(Case when isnull(Metal,'') not in('D','T') then PureWeight else 0 End) PureWeight," _
                           + "sum(Case when isnull(Metal,'') in('D') then Weight else 0 End) DiaWeight," _
                           + "sum(Case when isnull(Metal,'') in('T') then Weight else 0 End) StnWeight," _
                           + "Null Rate,sum(isnull(Amount,0)) Amount," _
                           + "sum(isnull(Tax,0)) Tax,sum(isnull(Amount,0)+isnull(Tax,0)) TotalAmt," _
                           + "(Case when isnull(RecIss,'')='R' then 'I' else 'R' end) RecIss, RecIssNo, RefNo," _
                           + "YearControl, D.ProjectCode, D.Branch, D.Cuscode,D.AgainstCusCode," _
                           + "REPLACE(CONVERT(VARCHAR(11), RDATE, 106), ' ', '/') REDate,RDate,1 Sno  "
            ' SELECT INTO creates the node's table from DPurchase rows that have flag P and are
            ' not marked deleted; the collected filters are appended after this.
            Str = Str & " into " & RepTranDB & ".Dbo.SKTranIss" & Node_ID & " from .dbo.DPurchase d with (nolock) where isnull(d.de,'')<>'Y'  and d.flag in('P') "

            Str += StrCondition 'Branch,TaxType,TrantypeRecIssMetalCategoryVendor
            ' With ChkEntrypoint ticked, only rows whose EntryPoint is the ornaments
            ' receipts/issue text are kept.
            If ChkEntrypoint.Checked = True Then
                Str += " and isnull(D.EntryPoint,'') in('ORNAMENTS RECEIPTS / ISSUE')"
            End If

            ' Both ends are day-level literals in day/abbreviated-month/year form, and BETWEEN
            ' includes both of them.
            Str = Str + " and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") + "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' Every non-aggregated column of the select list has to appear here; if a plain column
            ' is added above without being added here, SQL Server rejects the statement.
            Str += " Group By BillNo,CONVERT(VARCHAR(10), InvDate, 103),ISNULL(InvoiceNo,''),RDate,CusCode,AgainstCusCode,SubCode,RecIss,RecIssNo,RefNo,YearControl,D.ProjectCode,D.Branch,D.Cuscode"
            ' On failure the method exits with a critical message, and the grid keeps whatever it
            ' showed before.
            If SKCREATE(Str, TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand")
                Exit Sub
            End If

            ' Detail rows: Dates prefers the invoice date and falls back to the entry date, and
            ' BillNos prefers the invoice number and falls back to RecIssNo. AvgRate is Amount
            ' over NetWeight rounded to two places and null when NetWeight is 0, so Amount 52000
            ' with NetWeight 10 gives 5200.00. Rno 0 puts details first, and RecIssBy 0 for R and
            ' 1 otherwise puts receipts before issues.
            Str = "select StockType,SubProName,(Case when isnull(InvoiceDate,'')<>'' then InvoiceDate else EntryDate end) Dates,(Case when isnull(InvoiceNo,'')<>'' then InvoiceNo else cast(RecIssNo as varchar(100)) end) BillNos,CusName,Pieces,Weight,NetWeight,PureWeight,DiaWeight,StnWeight,Amount,Tax,TotalAmt Total,RecIss,RecIssno,RefNo,BillNo,Cast((Case when isnull((NetWeight),0)<>0 then isnull((Amount),0)/isnull((NetWeight),0) end) as decimal(20,2)) AvgRate,Cast((Case when isnull((DiaWeight),0)<>0 then isnull((Amount),0)/isnull((DiaWeight),0) end) as decimal(20,2)) DiaAvgRate,Cast((Case when isnull((StnWeight),0)<>0 then isnull((Amount),0)/isnull((StnWeight),0) end) as decimal(20,2)) StnAvgRate,Yearcontrol,ProjectCode,CusCode,ReDate,RDate,Sno,0 Rno,(Case when RecIss='R' then 0 else 1 End) RecIssBy from " & RepTranDB & ".Dbo.SKTranIss" & Node_ID & " with (nolock) "
            ' Summary mode keeps the detail SELECT, which still names the union's columns, but 1=2
            ' makes it return no rows, so only the total rows remain.
            If ChkSummary.Checked Then
                Str += " where 1=2 "
            End If
            Str += " union all "

            ' Receipt subtotal per StockType, with Rno 980 and RecIssBy 998. The union takes its
            ' column names from the first SELECT, so aliases here such as RDate1 have no effect;
            ' only column position and type count.
            Str = Str & " select StockType,Null SubProName,Null RDate1,Null BillNo,'RECEIPT' CusName,sum(Case when RecIss='R' then Pieces else 0 End) Pieces,sum(Case when RecIss='R' then Weight else 0 End) Weight,sum(Case when RecIss='R' then NetWeight else 0 End) NetWeight,sum(Case when RecIss='R' then PureWeight else 0 End) PureWeight,sum(Case when RecIss='R' then DiaWeight else 0 End) DiaWeight,sum(Case when RecIss='R' then StnWeight else 0 End) StnWeight,sum(Case when RecIss='R' then Amount else 0 End) Amount,sum(Case when RecIss='R' then Tax else 0 End) Tax,sum(Case when RecIss='R' then TotalAmt else 0 End) Total,Null RecIss,Null RecIssno,Null RefNo,Null BillNo,Cast((Case when isnull(Sum(Case when RecIss='R' then NetWeight else 0 end),0)<>0 then isnull(Sum(Case when RecIss='R' then Amount else 0 end),0)/isnull(Sum(Case when RecIss='R' then NetWeight else 0 end),0) end) as decimal(20,2)) AvgRate,Cast((Case when isnull(sum(Case when RecIss='R' then DiaWeight else 0 end),0)<>0 then isnull(sum(Case when RecIss='R' then Amount else 0 end),0)/isnull(sum(Case when RecIss='R' then DiaWeight else 0 end),0) end)  as decimal(20,2)) DiaAvgRate,Cast((Case when isnull(sum(Case when RecIss='R' then StnWeight else 0 end),0)<>0 then isnull(sum(Case when RecIss='R' then Amount else 0 end),0)/isnull(sum(Case when RecIss='R' then StnWeight else 0 end),0) end) as decimal(20,2)) StnVagRate,Null Yearcontrol,Null ProjectCode,Null CusCode,Null ReDate,Null RDate,Null Sno,980 Rno,998 RecIssBy from " & RepTranDB & ".Dbo.SKTranIss" & Node_ID & " with (nolock) group by StockType "
            Str = Str + " union all "

            ' Grand receipt total over all stock types, labelled TOTAL, with RecIssBy 999 so it
            ' sorts after the per-type receipt rows.
            Str = Str & " select 'TOTAL' StockType,Null SubProName,Null RDate1,Null BillNo,'RECEIPT' CusName,sum(Case when RecIss='R' then Pieces else 0 End) Pieces,sum(Case when RecIss='R' then Weight else 0 End) Weight,sum(Case when RecIss='R' then NetWeight else 0 End) NetWeight,sum(Case when RecIss='R' then PureWeight else 0 End) PureWeight,sum(Case when RecIss='R' then DiaWeight else 0 End) DiaWeight,sum(Case when RecIss='R' then StnWeight else 0 End) StnWeight,sum(Case when RecIss='R' then Amount else 0 End) Amount,sum(Case when RecIss='R' then Tax else 0 End) Tax,sum(Case when RecIss='R' then TotalAmt else 0 End) Total,Null RecIss,Null RecIssno,Null RefNo,Null BillNo,Cast((Case when isnull(Sum(Case when RecIss='R' then NetWeight else 0 end),0)<>0 then isnull(Sum(Case when RecIss='R' then Amount else 0 end),0)/isnull(Sum(Case when RecIss='R' then NetWeight else 0 end),0) end) as decimal(20,2)) AvgRate,Cast((Case when isnull(sum(Case when RecIss='R' then DiaWeight else 0 end),0)<>0 then isnull(sum(Case when RecIss='R' then Amount else 0 end),0)/isnull(sum(Case when RecIss='R' then DiaWeight else 0 end),0) end)  as decimal(20,2)) DiaAvgRate,Cast((Case when isnull(sum(Case when RecIss='R' then StnWeight else 0 end),0)<>0 then isnull(sum(Case when RecIss='R' then Amount else 0 end),0)/isnull(sum(Case when RecIss='R' then StnWeight else 0 end),0) end) as decimal(20,2)) StnVagRate,Null Yearcontrol,Null ProjectCode,Null CusCode,Null ReDate,Null RDate,Null Sno,980 Rno,999 RecIssBy from " & RepTranDB & ".Dbo.SKTranIss" & Node_ID & " with (nolock) "
            Str = Str + " union all "

            ' Issue subtotals per StockType carry Rno 990, so they sort after every receipt row.
            Str = Str & " select StockType,Null SubProName,Null RDate1,Null BillNo,'ISSUE' CusName,sum(Case when RecIss='I' then Pieces else 0 End) Pieces,sum(Case when RecIss='I' then Weight else 0 End) Weight,sum(Case when RecIss='I' then NetWeight else 0 End) NetWeight,sum(Case when RecIss='I' then PureWeight else 0 End) PureWeight,sum(Case when RecIss='I' then DiaWeight else 0 End) DiaWeight,sum(Case when RecIss='I' then StnWeight else 0 End) StnWeight,sum(Case when RecIss='I' then Amount else 0 End) Amount,sum(Case when RecIss='I' then Tax else 0 End) Tax,sum(Case when RecIss='I' then TotalAmt else 0 End) Total,Null RecIss,Null RecIssno,Null RefNo,Null BillNo,Cast((Case when isnull(Sum(Case when RecIss='I' then NetWeight else 0 end),0)<>0 then isnull(Sum(Case when RecIss='I' then Amount else 0 end),0)/isnull(Sum(Case when RecIss='I' then NetWeight else 0 end),0) end) as decimal(20,2)) AvgRate,Cast((Case when isnull(sum(Case when RecIss='I' then DiaWeight else 0 end),0)<>0 then isnull(sum(Case when RecIss='I' then Amount else 0 end),0)/isnull(sum(Case when RecIss='I' then DiaWeight else 0 end),0) end) as decimal(20,2)) DiaAvgRate,Cast((Case when isnull(sum(Case when RecIss='I' then StnWeight else 0 end),0)<>0 then isnull(sum(Case when RecIss='I' then Amount else 0 end),0)/isnull(sum(Case when RecIss='I' then StnWeight else 0 end),0) end) as decimal(20,2)) StnAvgRate,Null Yearcontrol,Null ProjectCode,Null CusCode,Null ReDate,Null RDate,Null Sno,990 Rno,998 RecIssBy from " & RepTranDB & ".Dbo.SKTranIss" & Node_ID & " with (nolock) group by StockType"
            Str = Str + " union all "

            ' Grand issue total, with Rno 990 and RecIssBy 999.
            Str = Str & " select 'TOTAL' StockType,Null SubProName,Null RDate1,Null BillNo,'ISSUE' CusName,sum(Case when RecIss='I' then Pieces else 0 End) Pieces,sum(Case when RecIss='I' then Weight else 0 End) Weight,sum(Case when RecIss='I' then NetWeight else 0 End) NetWeight,sum(Case when RecIss='I' then PureWeight else 0 End) PureWeight,sum(Case when RecIss='I' then DiaWeight else 0 End) DiaWeight,sum(Case when RecIss='I' then StnWeight else 0 End) StnWeight,sum(Case when RecIss='I' then Amount else 0 End) Amount,sum(Case when RecIss='I' then Tax else 0 End) Tax,sum(Case when RecIss='I' then TotalAmt else 0 End) Total,Null RecIss,Null RecIssno,Null RefNo,Null BillNo,Cast((Case when isnull(Sum(Case when RecIss='I' then NetWeight else 0 end),0)<>0 then isnull(Sum(Case when RecIss='I' then Amount else 0 end),0)/isnull(Sum(Case when RecIss='I' then NetWeight else 0 end),0) end) as decimal(20,2)) AvgRate,Cast((Case when isnull(sum(Case when RecIss='I' then DiaWeight else 0 end),0)<>0 then isnull(sum(Case when RecIss='I' then Amount else 0 end),0)/isnull(sum(Case when RecIss='I' then DiaWeight else 0 end),0) end) as decimal(20,2)) DiaAvgRate,Cast((Case when isnull(sum(Case when RecIss='I' then StnWeight else 0 end),0)<>0 then isnull(sum(Case when RecIss='I' then Amount else 0 end),0)/isnull(sum(Case when RecIss='I' then StnWeight else 0 end),0) end) as decimal(20,2)) StnAvgRate,Null Yearcontrol,Null ProjectCode,Null CusCode,Null ReDate,Null RDate,Null Sno,990 Rno,999 RecIssBy from " & RepTranDB & ".Dbo.SKTranIss" & Node_ID & " with (nolock) "
            Str = Str + " union all "

            ' Net line with Rno 999: receipts add and issues subtract, so 12 pieces received and 5
            ' issued give 7. Its averages divide net amount by net weight and are null when the
            ' net weight is 0.
            Str = Str & " select Null StockType,Null SubProName,Null RDate1,Null BillNo,'TOTAL' CusName,sum(Case when RecIss='R' then Pieces else -Pieces End) Pieces,sum(Case when RecIss='R' then Weight else -Weight End) Weight,sum(Case when RecIss='R' then NetWeight else -NetWeight End) NetWeight,sum(Case when RecIss='R' then PureWeight else -PureWeight End) PureWeight,sum(Case when RecIss='R' then DiaWeight else -DiaWeight End) DiaWeight,sum(Case when RecIss='R' then StnWeight else -StnWeight End) StnWeight,sum(Case when RecIss='R' then Amount else -Amount End) Amount,sum(Case when RecIss='R' then Tax else -Tax End) Tax,sum(Case when RecIss='R' then TotalAmt else -TotalAmt End) Total,Null RecIss,Null RecIssno,Null RefNo,Null BillNo,Cast((Case when isnull(Sum(Case when RecIss='R' then NetWeight else -NetWeight end),0)<>0 then isnull(Sum(Case when RecIss='R' then Amount else -Amount end),0)/isnull(Sum(Case when RecIss='R' then NetWeight else -NetWeight end),0) end) as decimal(20,2)) AvgRate,Cast((Case when isnull(sum(Case when RecIss='R' then DiaWeight else -DiaWeight end),0)<>0 then isnull(sum(Case when RecIss='R' then Amount else -Amount end),0)/isnull(sum(Case when RecIss='R' then DiaWeight else -DiaWeight end),0) end) as decimal(20,2)) DiaAvgRate,Cast((Case when isnull(sum(Case when RecIss='R' then StnWeight else -StnWeight end),0)<>0 then isnull(sum(Case when RecIss='R' then Amount else -Amount end),0)/isnull(sum(Case when RecIss='R' then StnWeight else -StnWeight end),0) end) as decimal(20,2)) StnAvgRate,Null Yearcontrol,Null ProjectCode,Null CusCode,Null ReDate,Null RDate,Null Sno,999 Rno,999 RecIssBy from " & RepTranDB & ".Dbo.SKTranIss" & Node_ID & " with (nolock) "
            ' Rno leads both orderings, so detail rows, receipt totals, issue totals and the net
            ' line always come in that block order. ChkName only decides whether detail rows are
            ' grouped by customer name first or by receipt/issue and date.
            If ChkName.Checked Then
                Str = Str + " order by Rno,CusName,CusCode,RecIssBy,RDate,BillNos,Sno,YearControl,RefNo,RecIssNo"
            Else
                Str = Str + " order by Rno,RecIssBy,RDate,BillNos,CusCode,Sno,YearControl,RefNo,RecIssNo"
            End If

            ' The adapter opens TranCon for the fill when it is closed, and the DataSet table
            ' takes the scratch table's name.
            Dim DACOnA As New SqlClient.SqlDataAdapter(Str, TranCon)
            Dim DACOnB As New DataSet
            DACOnA.Fill(DACOnB, "SKTranIss" & Node_ID)
            With Msf
                ' The old binding is cleared before the new table is attached.
                .DataSource = Nothing
                .DataSource = DACOnB.Tables("SKTranIss" & Node_ID)
                .Refresh()
                ' These column indexes follow the column order of the union query, so changing its
                ' select list moves the widths and hidden columns onto other fields. Columns from
                ' index 21 on are hidden in both modes.
                If ChkSummary.Checked = False Then
                    .Cols(0).Width = 100
                    .Cols(1).Width = 150
                    .Cols(2).Width = 80
                    .Cols(3).Width = 75
                    .Cols(4).Width = 250
                    For i As Integer = 21 To .Cols.Count - 1
                        .Cols(i).Visible = False
                    Next
                Else
                    ' Summary mode hides further columns by index; the same ordering rule applies.
                    .Cols(0).Width = 100
                    .Cols(1).Visible = False
                    .Cols(2).Visible = False
                    .Cols(3).Visible = False
                    .Cols(4).Width = 250
                    .Cols(14).Visible = False
                    .Cols(15).Visible = False
                    .Cols(16).Visible = False
                    .Cols(17).Visible = False
                    For i As Integer = 21 To .Cols.Count - 1
                        .Cols(i).Visible = False
                    Next
                End If

                Dim Fmylo As Font = New Font("Times New Roman", 12, FontStyle.Regular)
                Dim fmylob As Font = New Font("Times New Roman", 12, FontStyle.Bold)
                Dim fmyl As Font = New Font("Times New Roman", 14, FontStyle.Bold)
                Dim DataS As C1.Win.C1FlexGrid.CellStyle

                DataS = Nothing
                ' Named cell styles are added to the grid's style collection and then applied cell
                ' by cell in the loop below.
                DataS = .Styles.Add("Font1")
                DataS.Font = fmylob
                DataS.ForeColor = Color.Black

                Dim CRight As C1.Win.C1FlexGrid.CellStyle
                CRight = Nothing
                CRight = .Styles.Add("CRight1")
                CRight.Font = fmylob
                CRight.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

                Dim CLeft As C1.Win.C1FlexGrid.CellStyle
                CLeft = Nothing
                CLeft = .Styles.Add("CLeft1")
                CLeft.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                CLeft.Font = fmylob

                Dim LCenter As C1.Win.C1FlexGrid.CellStyle
                LCenter = Nothing
                LCenter = .Styles.Add("CLeft")
                LCenter.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

                Dim CCenter As C1.Win.C1FlexGrid.CellStyle
                CCenter = Nothing
                CCenter = .Styles.Add("CCenter")
                CCenter.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

                Dim RCenter As C1.Win.C1FlexGrid.CellStyle
                RCenter = Nothing
                RCenter = .Styles.Add("CRight")
                RCenter.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

                Dim Ln As C1.Win.C1FlexGrid.CellStyle
                Ln = Nothing
                Ln = .Styles.Add("Yellow")
                Ln.BackColor = Color.Yellow

                Dim Cyan As C1.Win.C1FlexGrid.CellStyle
                Cyan = Nothing
                Cyan = .Styles.Add("Cyan")
                Cyan.BackColor = Color.Cyan

                Dim White As C1.Win.C1FlexGrid.CellStyle
                White = Nothing
                White = .Styles.Add("White")
                White.BackColor = Color.White

                Dim ExePur As C1.Win.C1FlexGrid.CellStyle
                ExePur = Nothing
                ExePur = .Styles.Add("Blue")
                ExePur.BackColor = Color.MediumPurple

                Dim ExeGra As C1.Win.C1FlexGrid.CellStyle
                ExeGra = Nothing
                ExeGra = .Styles.Add("Green")
                ExeGra.BackColor = Color.LightGreen

                Dim RoGra As C1.Win.C1FlexGrid.CellStyle
                RoGra = Nothing
                RoGra = .Styles.Add("Rose")
                RoGra.BackColor = Color.LightPink

                Dim GrGra As C1.Win.C1FlexGrid.CellStyle
                GrGra = Nothing
                GrGra = .Styles.Add("Gray")
                GrGra.BackColor = Color.LightGray

                Dim OrGra As C1.Win.C1FlexGrid.CellStyle
                OrGra = Nothing
                OrGra = .Styles.Add("Orange")
                OrGra.BackColor = Color.Red

                ' Row colour comes from Rno: 980 (receipt totals) green, 990 (issue totals)
                ' yellow, 999 (net line) cyan. The header row holds the text Rno, which Val reads
                ' as 0, so it is not coloured.
                For J As Integer = 0 To .Rows.Count - 1
                    If ChkSummary.Checked = False Then
                        If Val(.Item(J, "Rno") & "") = 999 Then
                            For C As Integer = 0 To .Cols.Count - 1
                                .SetCellStyle(J, C, Cyan)
                            Next
                        ElseIf Val(.Item(J, "Rno") & "") = 990 Then
                            For C As Integer = 0 To .Cols.Count - 1
                                .SetCellStyle(J, C, Ln)
                            Next
                        ElseIf Val(.Item(J, "Rno") & "") = 980 Then
                            For C As Integer = 0 To .Cols.Count - 1
                                .SetCellStyle(J, C, ExeGra)
                            Next
                        End If
                    Else
                        ' In summary mode only rows with RecIssBy 999 are coloured, so the
                        ' per-stock-type subtotals (998) stay plain, and the two grand totals and
                        ' the net line stand out.
                        If Val(.Item(J, "Rno") & "") = 999 And Val(.Item(J, "RecIssBy") & "") = 999 Then
                            For C As Integer = 0 To .Cols.Count - 1
                                .SetCellStyle(J, C, Cyan)
                            Next
                        ElseIf Val(.Item(J, "Rno") & "") = 990 And Val(.Item(J, "RecIssBy") & "") = 999 Then
                            For C As Integer = 0 To .Cols.Count - 1
                                .SetCellStyle(J, C, Ln)
                            Next
                        ElseIf Val(.Item(J, "Rno") & "") = 980 And Val(.Item(J, "RecIssBy") & "") = 999 Then
                            For C As Integer = 0 To .Cols.Count - 1
                                .SetCellStyle(J, C, ExeGra)
                            Next
                        End If
                    End If
                Next
                .Focus()
            End With
        End If
    End Sub


#End Region
#Region "Recieve / Issue"

    Private Sub CboRecIss_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboRecIss.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to the transaction-type list; F1 reloads the two fixed entries.
    ''' </summary>
    Private Sub CboRecIss_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboRecIss.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboTrantype.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboRecIss = FillListView(CboRecIss, 550, "select 'RECEIPT' Name,0 Code from .dbo.Code with (nolock) Union select 'ISSUE' Name,0 Code from .dbo.Code with (nolock) Order by Name", MainCon, "ALL")
        End If
    End Sub

    Private Sub CboRecIss_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboRecIss.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboRecIss_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboRecIss.SelectedIndexChanged

    End Sub
#End Region
#Region "TrantType"

    Private Sub CboTrantype_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTrantype.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to tax type; F1 rebuilds the same literal list that Load uses.
    ''' </summary>
    Private Sub CboTrantype_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTrantype.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboTaxType.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim Str As String = "select 'OTHERS' Name,'OT' Code from .dbo.Code with (nolock) "
            Str += " Union "
            Str += " select 'PURCHASE' Name,'PU' Code from .dbo.Code with (nolock) "
            Str += " union "
            Str += " select 'PURCHASE RETURN' Name,'PR' Code from .dbo.Code with (nolock) "
            Str += " Union "
            Str += " select 'CREDIT NOTE' Name,'CN' Code from .dbo.Code with (nolock) "
            Str += " union "
            Str += " select 'SALES' Name,'SA' Code from .dbo.Code with (nolock) "
            Str += " Union "
            Str += " select 'REPAIR' Name,'RE' Code from .dbo.Code with (nolock) "
            Str += " union "
            Str += " select 'APPROVAL' Name,'AP' Code from .dbo.Code with (nolock) "
            Str += " Union "
            Str += " select 'MANUFACTURING' Name,'MF' Code from .dbo.Code with (nolock) "
            Str += " union "
            Str += " select 'BRANCH' Name,'BR' Code from .dbo.Code with (nolock) "
            Str += " Union "
            Str += " select 'HALLMARK' Name,'HM' Code from .dbo.Code with (nolock) "
            Str += " union "
            Str += " select 'SAMPLE' Name,'SL' Code from .dbo.Code with (nolock) "
            Str += " Union "
            Str += " select 'EXHIBITION' Name,'EH' Code from .dbo.Code with (nolock) "
            Str += " Order by Name"
            CboTrantype = FillListView(CboTrantype, 550, Str, MainCon, "ALL")
        End If
    End Sub

    Private Sub CboTrantype_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTrantype.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboTrantype_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTrantype.SelectedIndexChanged

    End Sub
#End Region
#Region "Tax Type"
    Private Sub CboTaxType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTaxType.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter returns focus to the branch list; F1 reloads the three tax types.
    ''' </summary>
    Private Sub CboTaxType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTaxType.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboTaxType = FillListView(CboTaxType, 550, "select 'LOCAL GST' Name,0 Code from .dbo.Code with (nolock) Union select 'OTHERSTATE' Name,0 Code from .dbo.Code with (nolock) Union select 'EXEMPTED' Name,0 Code from .dbo.Code with (nolock) Order by Name", MainCon, "ALL")
        End If
    End Sub

    Private Sub CboTaxType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTaxType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboTaxType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTaxType.SelectedIndexChanged

    End Sub
#End Region
#Region "Timer Tick for Open Form"


    ''' <summary>
    ''' On each tick, if MainForm's from date is later than its to date, the timer is switched off
    ''' first so no further tick fires while the message box is open, and End then stops the whole
    ''' application at once.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

#End Region
#Region "BRANCH"
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged
    End Sub
#End Region

    ''' <summary>
    ''' Enter on the from date moves to the to date.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter on the to date moves to the summary check box.
    ''' </summary>
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkSummary.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Check boxes go aqua on focus and transparent on leave, through patterns 1 and 2 of
    ''' BackColorSk.
    ''' </summary>
    Private Sub ChkName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkName.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter on ChkName moves straight to the View button.
    ''' </summary>
    Private Sub ChkName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkName.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        End If
    End Sub

    Private Sub ChkName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkName.Leave
        BackColorSk(sender, 2)
    End Sub

    ''' <summary>
    ''' Escape does nothing, Ctrl+P prints the grid and F4 exports it.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Escape Then
        ElseIf e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            ' For these two company codes the print page is set to portrait, with margins in
            ' hundredths of an inch and a bottom margin larger than the others.
            If UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Then
                With Msf.PrintParameters.PrintDocument
                    With .DefaultPageSettings
                        .Landscape = False
                        .Margins.Left = 100
                        .Margins.Top = 100
                        .Margins.Bottom = 200
                        .Margins.Right = 100
                    End With
                End With
            End If
            Dim str As String = ""
            str = "CATEGORY PURCHASE REPORT " & Format(DtpFrDate.Value, "dd/MMM/yyyy") + " - " + Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' Prints the grid scaled to page width and shows the preview, page setup and print
            ' dialogs. The header is the title with the date range, and the footer, after two
            ' tabs, reads Page n of m, with {0} and {1} filled in by the grid.
            Msf.PrintGrid("CATEGORYPURCHASEREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth + C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog + C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog + C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, str, vbTab + vbTab + "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 asks for an .xls path; cancelling leaves the name empty, and the method stops
            ' with a message before anything is written.
            Dim SaveExcel As New SaveFileDialog
            Dim VFileName As String = ""
            SaveExcel.Filter = "(*.xls)|*.xls"
            If SaveExcel.ShowDialog() = Windows.Forms.DialogResult.OK Then
                VFileName = SaveExcel.FileName
            End If
            SaveExcel.Dispose()
            If Trim(VFileName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' Fixed cells are included, so the column headings go into the file as well.
            Msf.SaveExcel(VFileName, "CATEGORYPURCHASEREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim exc As Object
            ' StartExcel returns Nothing when Excel cannot be started; otherwise the saved file is
            ' opened through late binding and the Excel window is made visible.
            exc = StartExcel()
            If exc Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            exc.Workbooks.Open(VFileName)
            exc.Visible = True
        End If
    End Sub

    Private Sub DtpToDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub

    Private Sub ChkEntrypoint_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkEntrypoint.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter on the entry-point box moves on to ChkName.
    ''' </summary>
    Private Sub ChkEntrypoint_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkEntrypoint.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkName.Focus()
        End If
    End Sub

    Private Sub ChkEntrypoint_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkEntrypoint.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub ChkEntrypoint_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkEntrypoint.CheckedChanged

    End Sub

    Private Sub ChkSummary_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSummary.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter on the summary box moves on to the entry-point box, continuing the chain from the date
    ''' fields to the View button.
    ''' </summary>
    Private Sub ChkSummary_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkSummary.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            ChkEntrypoint.Focus()
        End If
    End Sub

    Private Sub ChkSummary_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSummary.Leave
        BackColorSk(sender, 2)
    End Sub

#End Region
End Class
