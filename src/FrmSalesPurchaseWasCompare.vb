''' <summary>
''' Builds a per-tag report that compares the purchase-side wastage, making and HM amounts held on
''' Taged with what the matching Sales rows charged, over a date range filtered by branch, metal,
''' stock type, party and flag. CmdView_Click does all the work in order. It can first copy slab
''' rates from SmithHMMCWastage into Taged and Sales, then fills PWastage, PMaking and PHM on Taged
''' through a fixed order of UPDATE steps, then snapshots issue and return rows into a work table
''' named SKWasPSComp plus Node_ID, where it filters, costs and signs them, and finally binds the
''' rows and a TOTAL row to the grid Msf. Combo texts are parsed as a name, a backtick and a numeric
''' code, and that code becomes a SQL filter. Enter walks focus through Branch, Metal, StockType,
''' Party, the two dates and the View button, and F1 reloads a list. The grid's key handler prints,
''' exports to Excel, or re-applies the slab rates for the selected tag only.
''' </summary>
Public Class FrmSalesPurchaseWasCompare
    Dim r As Integer = 0, RowSet As Integer, DataFind As Boolean, StrPass As Boolean, b As String
    Dim EntMode As Integer, SkCon As String, StrColumn As String, StrInsert As String
    Dim BooBranch As Boolean, BooPCounter As Boolean, BooProName As Boolean, BooSubProName As Boolean, BooTagtype As Boolean

    ''' <summary>
    ''' Activated fires each time the form regains activation, not only once, so every switch back
    ''' to it re-applies the 1250×650 size and Normal state and minimizes the other windows again.
    ''' </summary>
    Private Sub FrmSalesPurchaseWasCompare_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Height = 650
        Me.Width = 1250
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        Call VisibleSep()
    End Sub
    ''' <summary>
    ''' Minimizes each open form except this one and any form whose trimmed Tag is "mainform". Forms
    ''' are compared by Name, so a second instance of this same form class has the same name and is
    ''' left as it is.
    ''' </summary>
    Private Sub VisibleSep()
        For Each ChildForm As Form In Application.OpenForms
            If Trim(ChildForm.Tag) <> "mainform" And Trim(ChildForm.Name) <> Me.Name Then
                ChildForm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    ''' <summary>
    ''' MdiParent is set right after InitializeComponent and before the form is shown, so it opens
    ''' as a child of MainForm; MainForm.Show makes sure the parent is on screen when the child
    ''' appears.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    ''' <summary>
    ''' On close, makes MainForm's Picture1 visible again and calls MainForm.ViewSet, so the main
    ''' window's own view is restored whichever way this form is closed.
    ''' </summary>
    Private Sub FrmSalesPurchaseWasCompare_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub FrmSalesPurchaseWasCompare_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        ' emp has to run here because CmdView_Click reads CboBranch.Text and CboFlag.Text, and
        ' both lists are filled only by emp (and by F1 for branches).
        Call emp()
        StrToolTip.SetToolTip(Msf, "F4 --> Excel Posting")
        ' Format turns ServerDate into a "dd/MMM/yyyy" string, which is converted back to a Date
        ' on assignment; the time part is lost, so both pickers start at midnight of the server
        ' date and the range covers one day until the user changes it.
        DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")

    End Sub
    ''' <summary>
    ''' Fills the flag list with the three texts CmdView_Click checks after upper-casing: "CH", "A"
    ''' and "SMITH". An empty or any other text deletes nothing, so all issue and return rows stay
    ''' in the report.
    ''' </summary>
    Private Sub emp()
        With CboFlag
            .Items.Clear()
            .Items.Add("A")
            .Items.Add("SMITH")
            .Items.Add("CH")
        End With
        ' The branch list depends on DEFAULTBRANCHCODE read through Val. When it is 0, all
        ' branches not marked inactive are listed by name. Otherwise that branch gets Rno 1 and
        ' the rest Rno 2, so with a default of 3, branch 3 is listed first and the others after
        ' it.
        Me.CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
    End Sub
    ''' <summary>
    ''' Sets BackColor late-bound through Object, so any control that has a BackColor property can
    ''' be passed. Pattern 1 gives aqua and every other value white; the Enter handlers pass 1 and
    ''' the Leave handlers pass 0, which keeps only the focused filter field highlighted.
    ''' </summary>
    Public Sub BackColorSk(Str As Object, Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub CboBranch_Enter(sender As System.Object, e As System.EventArgs) Handles CboBranch.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        ' Enter moves on to the metal combo, the next stop in the keyboard chain, and F1 reloads
        ' the list with the same query as emp, so a change to that query has to be made in both
        ' places.
        If e.KeyCode = Keys.Enter Then CboMetal.Focus() : Exit Sub
        If e.KeyCode = Keys.F1 Then
            Me.CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
            Exit Sub
        End If
    End Sub

    Private Sub CboBranch_Leave(sender As Object, e As System.EventArgs) Handles CboBranch.Leave
        Call BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Closing raises FormClosed, which restores Picture1 on MainForm.
    ''' </summary>
    Private Sub CmdExit_Click(sender As System.Object, e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub DtpToDate_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        ' Enter on the end date jumps to the View button, the last stop of the keyboard chain that
        ' starts at CboBranch.
        If e.KeyCode = Keys.Enter Then CmdView.Focus() : Exit Sub
    End Sub

    ''' <summary>
    ''' Handles three grid keys: Ctrl+P prints, F4 exports, F3 re-applies rates for one tag. Each
    ''' branch ends in Exit Sub, so at most one action runs per key press.
    ''' </summary>
    Private Sub Msf_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        '-----------------------------PRINT REPORT------------
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim StrTit As String = "", StrTit1 As String = ""

            ' An empty branch box means CmdView_Click applied no branch filter, so the printed
            ' title says ALL BRANCH.
            If Trim(CboBranch.Text) <> "" Then
                ' The branch name is the text before the first backtick, or the whole text
                ' without one.
                StrTit1 = Trim(Mid(Trim(CboBranch.Text), 1, InStr(Trim(CboBranch.Text) & "`", "`") - 1))
            Else
                StrTit1 = "ALL BRANCH"
            End If
            ' The title dates use dd/MM/yyyy for display, while the SQL in this class uses
            ' dd/MMM/yyyy; changing the display format does not affect any query.
            StrTit = "SALES PURCHASE WASTAGE PL REPORT DETAILED(GrsWt) [" & StrTit1 & "] " & Format(DtpFrDate.Value, "dd/MM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MM/yyyy")
            ' The flags fit the grid to the page width, stretch the last column, and show both the
            ' preview and the print dialog. The footer's {0} and {1} are page placeholders that
            ' PrintGrid fills with the page number and page count.
            Call Msf.PrintGrid("SALPURPLREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or _
                                                 C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or _
                                                 C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or _
                                                 C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, StrTit, vbTab & vbTab & "Page {0} of {1}")
            Exit Sub
        End If
        If e.KeyCode = Keys.F4 Then
            Dim Dlg As New SaveFileDialog
            Dim Str As String = ""
            Dlg.Filter = "(*.xls)|*.xls"
            ' When the dialog is cancelled, Str stays empty and the check below shows "InValid
            ' File" instead of saving.
            If Dlg.ShowDialog() = DialogResult.OK Then
                Str = Dlg.FileName
            End If
            Dlg.Dispose()
            If Trim(Str) = "" Then
                Call MsgBox("InValid File")
                Exit Sub
            End If
            ' IncludeFixedCells writes the fixed header cells too, so the sheet has the column
            ' captions. The file is saved before Excel is looked for, so it stays on disk even
            ' when the Excel message appears.
            Call Msf.SaveExcel(Str, "SALPURPLREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim excelApp As Object
            ' StartExcel returns an object used late-bound; Nothing is taken to mean Excel could
            ' not be started.
            excelApp = StartExcel()
            If excelApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This " & _
                "operation requires MS Excel to be installed on this machine.", _
                MsgBoxStyle.Critical)
                Exit Sub
            End If
            excelApp.Workbooks.Open(Str)
            excelApp.Visible = True
            Exit Sub
        End If
        ' F3 re-applies slab rates for the tag in the grid's current row only, then tells the
        ' user; the grid is not reloaded, so the shown figures stay as they were until View is
        ' pressed again.
        If e.KeyCode = Keys.F3 Then

            ' DefaultButton2 makes No the default answer, so pressing Enter cancels. TagID and
            ' ProductName are read by column name, and & "" turns a null cell into an empty string
            ' before Trim.
            If MsgBox("Are You UpDate PurCost " & vbCrLf & "TagID : " & Trim(Msf.Item(Msf.Row, "TagID") & "") & vbCrLf & "Product : " & Trim(Msf.Item(Msf.Row, "ProductName") & ""), MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "A.Example") = MsgBoxResult.Yes Then
                Dim Str As String = ""
                ' Copies slab rates onto the tag when a SmithHMMCWastage row has the same SubCode,
                ' its CusCode equals the tag's Maker, and the tag's NetWeight lies between
                ' FromWeight and ToWeight inclusive. For example, 7.5 g falls in a 5–10 slab. A
                ' tag with no matching slab is left unchanged.
                Str = "Update Taged set PWasPer=B.WasPer,PWasFix=B.WasFix,PWasPcs=B.WasPcs,PWasGm=B.WasGm,PMCPer=B.MCPer,PMCFix=B.MCFix,PMCPcs=B.MCPcs,PMCGm=B.MCGm,PHMPer=B.HMPer,PHMFix=B.HMFix,PHMPcs=B.HMPcs,PHMGm=B.HMGm from Taged A, " & MAINDB & ".Dbo.SmithHMMCWastage B "
                Str = Str & " where A.SubCode=B.SubCode and NetWeight between B.FromWeight and B.ToWeight and isnull(A.de,'')<>'Y' and isnull(B.de,'')<>'Y' and Maker=B.CusCode"
                ' Single quotes are doubled so a tag id that contains an apostrophe still forms
                ' one SQL string literal.
                Str = Str & " and A.TagId='" & Replace(Trim(Msf.Item(Msf.Row, "TagID") & ""), "'", "''") & "'"

                ' The two statements run separately; if the Sales statement fails, the Taged
                ' change already made is not undone here.
                If SKCREATE(Str, TranCon) = False Then
                    Call MsgBox("UpDate Error. Kindly Retry") : Exit Sub
                End If
                ' This reads the Taged values the previous statement just wrote, so the order
                ' cannot be swapped. Only Sales rows whose RDate lies in the picker range are
                ' changed, so sales of the same tag outside the range keep their earlier rates.
                Str = "Update Sales set PWasPer=B.WasPer,PWasFix=B.WasFix,PWasPcs=B.WasPcs,PWasGm=B.WasGm,PMCPer=B.MCPer,PMCFix=B.MCFix,PMCPcs=B.MCPcs,PMCGm=B.MCGm,PHMPer=B.HMPer,PHMFix=B.HMFix,PHMPcs=B.HMPcs,PHMGm=B.HMGm from Sales A, Taged B "
                Str = Str & " where A.SubCode=B.SubCode and isnull(A.de,'')<>'Y' and isnull(B.de,'')<>'Y' and A.TagId=B.TagId"
                Str = Str & " and A.TagId='" & Replace(Trim(Msf.Item(Msf.Row, "TagID") & ""), "'", "''") & "' and A.RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"

                If SKCREATE(Str, TranCon) = False Then
                    Call MsgBox("UpDate Error. Kindly Retry") : Exit Sub
                End If
                Call MsgBox("UpDate Success")
            End If
            Exit Sub
        End If

    End Sub

    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        ' Marks every typed character as handled, so plain key presses on the grid do nothing
        ' further; the KeyDown shortcuts above are unaffected.
        e.Handled = True
    End Sub

    Private Sub DtpFrDate_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown

        ' Enter on the start date moves to the end date.
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus() : Exit Sub
    End Sub

    ''' <summary>
    ''' Builds the report. Every statement goes through SKCREATE, and the first one that fails shows
    ''' a message and leaves the method. Anything already written to Taged, Sales or the work table
    ''' stays as it is, so a rerun starts from that partly updated state.
    ''' </summary>
    Private Sub CmdView_Click(sender As System.Object, e As System.EventArgs) Handles CmdView.Click
        With Msf
            ' This connection is used only by the final SqlDataAdapter, whose Fill opens and
            ' closes it; every UPDATE goes through TranCon or RepTranCon instead.
            Dim SqlCon As New SqlClient.SqlConnection
            SqlCon.ConnectionString = RepTranStr
            Dim Str As String = ""
            ' Answering Yes refreshes rates for the whole range before the amounts are calculated.
            ' Taged rows are picked by IDate and Sales rows by RDate, and the branch, metal, stock
            ' type and party filters are not applied here, unlike in the steps below.
            If MsgBox("Are You UpDate PurCost", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "A.Example") = MsgBoxResult.Yes Then
                Str = "Update Taged set PWasPer=B.WasPer,PWasFix=B.WasFix,PWasPcs=B.WasPcs,PWasGm=B.WasGm,PMCPer=B.MCPer,PMCFix=B.MCFix,PMCPcs=B.MCPcs,PMCGm=B.MCGm,PHMPer=B.HMPer,PHMFix=B.HMFix,PHMPcs=B.HMPcs,PHMGm=B.HMGm from Taged A, " & MAINDB & ".Dbo.SmithHMMCWastage B "
                Str = Str & " where A.SubCode=B.SubCode and NetWeight between B.FromWeight and B.ToWeight and isnull(A.de,'')<>'Y' and isnull(B.de,'')<>'Y' and Maker=B.CusCode"
                Str = Str & " and A.IDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
                If SKCREATE(Str, TranCon) = False Then
                    Call MsgBox("UpDate Error. Kindly Retry") : Exit Sub
                End If
                ' Runs after the Taged statement so Sales receives the rates just copied, joined
                ' by TagId and SubCode.
                Str = "Update Sales set PWasPer=B.WasPer,PWasFix=B.WasFix,PWasPcs=B.WasPcs,PWasGm=B.WasGm,PMCPer=B.MCPer,PMCFix=B.MCFix,PMCPcs=B.MCPcs,PMCGm=B.MCGm,PHMPer=B.HMPer,PHMFix=B.HMFix,PHMPcs=B.HMPcs,PHMGm=B.HMGm from Sales A, Taged B "
                Str = Str & " where A.SubCode=B.SubCode and isnull(A.de,'')<>'Y' and isnull(B.de,'')<>'Y' and A.TagId=B.TagId"
                Str = Str & " and A.RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "'"
                If SKCREATE(Str, TranCon) = False Then
                    Call MsgBox("UpDate Error. Kindly Retry") : Exit Sub
                End If
            End If
            '------------------------------Wastage Calculation Here------------

            Str = "Update Taged set PWastage=isnull(T.NetWeight,0)*isnull(T.PWasPer,0)*0.01 from Taged T with (nolock) inner Join Sales D with (nolock) on D.TagId=T.TagId and D.RefNo=T.IRefNo and D.RDate=T.IDate and D.Branch=T.IBranch "
            ' Percentage wastage is NetWeight × PWasPer × 0.01, for example 10 g at 8 gives 0.8.
            ' Only rows with a nonzero PWasPer are written, so a tag whose four wastage rates are
            ' all zero keeps whatever PWastage it already held. A tag is touched only when a live
            ' Sales issue row (reciss 'I', BillType not BI, RDate in range) has the same TagId and
            ' a RefNo, RDate and Branch equal to the tag's IRefNo, IDate and IBranch.
            Str = Str & " where isnull(T.de,'')<>'Y' and isnull(T.PWasPer,0)<>0 and D.reciss='I' and ISNULL(D.de,'')<>'Y' and D.RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Str = Str & " and isnull(D.BillType,'')<>'BI' "
            ' The branch code is the number after the first backtick. For "MAIN`2", InStr gives 5,
            ' Mid starts at 6, and D.Branch=2 is added. Text with no backtick makes InStr 0, so
            ' Val reads the whole name, usually 0, and no branch filter is added.
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then Str = Str & " and D.Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            ' The metal name is turned into a code with top 1. A name that matches no Metal row
            ' makes the subquery NULL, and D.Metal = NULL matches nothing, so the step updates no
            ' rows.
            If Trim(CboMetal.Text) <> "" Then Str = Str & " and D.Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
            ' The stock type is followed down the chain StockType, StockGroup, ProductGroup,
            ' Product, SubProduct to a set of SubCodes. An empty box and the "ALL" entry both skip
            ' this filter.
            If Trim(CboStockType.Text) <> "" And Trim(CboStockType.Text) <> "ALL" Then Str = Str & " and D.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(select ProCode from " & MAINDB & ".Dbo.Product where ProductGroupCode in" & _
                                                                                               " (select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select  StockGroupCode from " & MAINDB & ".Dbo.StockGroup" & _
                                                                                               " where StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.stocktype where StockType='" & Replace(Trim(CboStockType.Text), "'", "''") & "')))))"

            ' The party code is read the same way as the branch code. The "ALL" entry has no
            ' backtick, so Val gives 0 and no Maker filter is added; otherwise isnull turns a NULL
            ' Maker into 0, which never equals a positive code.
            If Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) > 0 Then Str = Str & " and isnull(D.Maker,0)=" & Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))

            If SKCREATE(Str, TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Example") : Exit Sub
            End If
            ' Per-gram step, e.g. 10 g × PWasGM 0.05 = 0.5. It fills rows the percentage step left
            ' at zero. A PWastage from an earlier run is replaced by this and the following steps
            ' when no higher-priority rate is set.
            Str = "Update Taged set PWastage=isnull(T.NetWeight,0)*isnull(T.PWasGM,0) from Taged T with (nolock) inner Join Sales D with (nolock) on D.TagId=T.TagId and D.RefNo=T.IRefNo and D.RDate=T.IDate and D.Branch=T.IBranch "
            ' The gram rate is skipped only when a nonzero percentage rate has already given a
            ' nonzero PWastage. A tag with PWasPer 8 but NetWeight 0 gets PWastage 0 from the
            ' first step and is then overwritten here as well.
            Str = Str & " where isnull(T.de,'')<>'Y' and (isnull(T.PWastage,0)=0 or isnull(T.PWasPer,0)=0) and isnull(T.PWasGM,0)<>0 and D.reciss='I' and ISNULL(D.de,'')<>'Y' and D.RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Str = Str & " and isnull(D.BillType,'')<>'BI' "
            ' These same branch, metal, stock type and party filters are rebuilt for every step
            ' and again for the report snapshot; a change to one copy that is not made to the
            ' others computes amounts for rows the report does not show, or the reverse.
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then Str = Str & " and D.Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            If Trim(CboMetal.Text) <> "" Then Str = Str & " and D.Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
            If Trim(CboStockType.Text) <> "" And Trim(CboStockType.Text) <> "ALL" Then Str = Str & " and D.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(select ProCode from " & MAINDB & ".Dbo.Product where ProductGroupCode in" & _
                                                                                               " (select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select  StockGroupCode from " & MAINDB & ".Dbo.StockGroup" & _
                                                                                               " where StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.stocktype where StockType='" & Replace(Trim(CboStockType.Text), "'", "''") & "')))))"
            If Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) > 0 Then Str = Str & " and isnull(D.Maker,0)=" & Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))

            ' The three wastage steps below depend on PWastage values written by the ones above,
            ' so they must keep this order: percentage, gram, piece, fixed.
            If SKCREATE(Str, TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Example") : Exit Sub
            End If
            Str = "Update Taged set PWastage=isnull(T.Pieces,0)*isnull(T.PWasPcs,0) from Taged T with (nolock) inner Join Sales D with (nolock) on D.TagId=T.TagId and D.RefNo=T.IRefNo and D.RDate=T.IDate and D.Branch=T.IBranch "
            ' Piece wastage is Pieces × PWasPcs, for example 3 pieces × 0.2 = 0.6. It applies when
            ' PWastage is still zero or when neither a percentage nor a gram rate is set, so a
            ' gram result of 0.5 with PWasGM set is kept.
            Str = Str & " where isnull(T.de,'')<>'Y' and (isnull(T.PWastage,0)=0 or (isnull(T.PWasPer,0)=0 and isnull(T.PWasGM,0)=0)) and isnull(T.PWasPcs,0)<>0 and D.reciss='I' and ISNULL(D.de,'')<>'Y' and D.RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Str = Str & " and isnull(D.BillType,'')<>'BI' "
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then Str = Str & " and D.Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            If Trim(CboMetal.Text) <> "" Then Str = Str & " and D.Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
            If Trim(CboStockType.Text) <> "" And Trim(CboStockType.Text) <> "ALL" Then Str = Str & " and D.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(select ProCode from " & MAINDB & ".Dbo.Product where ProductGroupCode in" & _
                                                                                               " (select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select  StockGroupCode from " & MAINDB & ".Dbo.StockGroup" & _
                                                                                               " where StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.stocktype where StockType='" & Replace(Trim(CboStockType.Text), "'", "''") & "')))))"
            If Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) > 0 Then Str = Str & " and isnull(D.Maker,0)=" & Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))


            If SKCREATE(Str, TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Example") : Exit Sub
            End If
            Str = "Update Taged set PWastage=isnull(T.PWasFix,0) from Taged T with (nolock) inner Join Sales D with (nolock) on D.TagId=T.TagId and D.RefNo=T.IRefNo and D.RDate=T.IDate and D.Branch=T.IBranch "
            ' The fixed wastage is copied as is. It is the last fallback, used only when no
            ' percentage, gram or piece rate gave a value.
            Str = Str & " where isnull(T.de,'')<>'Y' and (isnull(T.PWastage,0)=0 or (isnull(T.PWasPer,0)=0 and isnull(T.PWasGM,0)=0 and isnull(T.PWasPcs,0)=0)) and isnull(T.PWasFix,0)<>0 and D.reciss='I' and ISNULL(D.de,'')<>'Y' and D.RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Str = Str & " and isnull(D.BillType,'')<>'BI' "
            ' The fixed step shares the same filters and join, so a tag reaches it only when it
            ' also passed through the earlier wastage steps' conditions for the same Sales row.
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then Str = Str & " and D.Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            If Trim(CboMetal.Text) <> "" Then Str = Str & " and D.Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
            If Trim(CboStockType.Text) <> "" And Trim(CboStockType.Text) <> "ALL" Then Str = Str & " and D.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(select ProCode from " & MAINDB & ".Dbo.Product where ProductGroupCode in" & _
                                                                                               " (select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select  StockGroupCode from " & MAINDB & ".Dbo.StockGroup" & _
                                                                                               " where StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.stocktype where StockType='" & Replace(Trim(CboStockType.Text), "'", "''") & "')))))"

            If Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) > 0 Then Str = Str & " and isnull(D.Maker,0)=" & Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))


            If SKCREATE(Str, TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Example") : Exit Sub
            End If
            '------------------------------Making Charge Calculation Here------------
            Str = "Update Taged set PMaking=isnull(T.NetWeight,0)*isnull(T.PMCPer,0)*0.01 from Taged T with (nolock) inner Join Sales D with (nolock) on D.TagId=T.TagId and D.RefNo=T.IRefNo and D.RDate=T.IDate and D.Branch=T.IBranch "
            ' Making follows the wastage pattern with PMCPer, PMCGM, PMCPcs and PMCFix into
            ' PMaking. The percentage step gives NetWeight × PMCPer × 0.01, for example 10 g at 12
            ' gives 1.2, and a tag with all four making rates zero keeps its old PMaking.
            Str = Str & " where isnull(T.de,'')<>'Y' and isnull(T.PMCPer,0)<>0 and D.reciss='I' and ISNULL(D.de,'')<>'Y' and D.RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Str = Str & " and isnull(D.BillType,'')<>'BI' "
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then Str = Str & " and D.Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            If Trim(CboMetal.Text) <> "" Then Str = Str & " and D.Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
            If Trim(CboStockType.Text) <> "" And Trim(CboStockType.Text) <> "ALL" Then Str = Str & " and D.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(select ProCode from " & MAINDB & ".Dbo.Product where ProductGroupCode in" & _
                                                                                               " (select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select  StockGroupCode from " & MAINDB & ".Dbo.StockGroup" & _
                                                                                               " where StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.stocktype where StockType='" & Replace(Trim(CboStockType.Text), "'", "''") & "')))))"
            If Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) > 0 Then Str = Str & " and isnull(D.Maker,0)=" & Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))


            If SKCREATE(Str, TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Example") : Exit Sub
            End If
            Str = "Update Taged set PMaking=isnull(T.NetWeight,0)*isnull(T.PMCGM,0) from Taged T with (nolock) inner Join Sales D with (nolock) on D.TagId=T.TagId and D.RefNo=T.IRefNo and D.RDate=T.IDate and D.Branch=T.IBranch "
            ' Gram making is NetWeight × PMCGM, for example 10 g × 350 = 3500. It runs when
            ' PMaking is still zero or no percentage rate is set.
            Str = Str & " where isnull(T.de,'')<>'Y' and (isnull(T.PMaking,0)=0 or isnull(T.PMCPer,0)=0) and isnull(T.PMCGM,0)<>0 and D.reciss='I' and ISNULL(D.de,'')<>'Y' and D.RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Str = Str & " and isnull(D.BillType,'')<>'BI' "
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then Str = Str & " and D.Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            If Trim(CboMetal.Text) <> "" Then Str = Str & " and D.Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
            If Trim(CboStockType.Text) <> "" And Trim(CboStockType.Text) <> "ALL" Then Str = Str & " and D.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(select ProCode from " & MAINDB & ".Dbo.Product where ProductGroupCode in" & _
                                                                                               " (select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select  StockGroupCode from " & MAINDB & ".Dbo.StockGroup" & _
                                                                                               " where StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.stocktype where StockType='" & Replace(Trim(CboStockType.Text), "'", "''") & "')))))"

            If Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) > 0 Then Str = Str & " and isnull(D.Maker,0)=" & Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))


            If SKCREATE(Str, TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Example") : Exit Sub
            End If
            Str = "Update Taged set PMaking=isnull(T.Pieces,0)*isnull(T.PMCPcs,0) from Taged T with (nolock) inner Join Sales D with (nolock) on D.TagId=T.TagId and D.RefNo=T.IRefNo and D.RDate=T.IDate and D.Branch=T.IBranch "
            ' Piece making is Pieces × PMCPcs, for example 2 pieces × 150 = 300. It replaces
            ' PMaking when no percentage or gram rate is set, or when those left it at zero.
            Str = Str & " where isnull(T.de,'')<>'Y' and (isnull(T.PMaking,0)=0 or (isnull(T.PMCPer,0)=0 and isnull(T.PMCGM,0)=0)) and isnull(T.PMCPcs,0)<>0 and D.reciss='I' and ISNULL(D.de,'')<>'Y' and D.RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Str = Str & " and isnull(D.BillType,'')<>'BI' "
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then Str = Str & " and D.Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            If Trim(CboMetal.Text) <> "" Then Str = Str & " and D.Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
            If Trim(CboStockType.Text) <> "" And Trim(CboStockType.Text) <> "ALL" Then Str = Str & " and D.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(select ProCode from " & MAINDB & ".Dbo.Product where ProductGroupCode in" & _
                                                                                               " (select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select  StockGroupCode from " & MAINDB & ".Dbo.StockGroup" & _
                                                                                               " where StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.stocktype where StockType='" & Replace(Trim(CboStockType.Text), "'", "''") & "')))))"
            If Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) > 0 Then Str = Str & " and isnull(D.Maker,0)=" & Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))


            If SKCREATE(Str, TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Example") : Exit Sub
            End If
            Str = "Update Taged set PMaking=isnull(T.PMCFix,0) from Taged T with (nolock) inner Join Sales D with (nolock) on D.TagId=T.TagId and D.RefNo=T.IRefNo and D.RDate=T.IDate and D.Branch=T.IBranch "
            ' Fixed making is the last fallback, used only when no percentage, gram or piece rate
            ' gave a value.
            Str = Str & " where isnull(T.de,'')<>'Y' and (isnull(T.PMaking,0)=0 or (isnull(T.PMCPer,0)=0 and isnull(T.PMCGM,0)=0 and isnull(T.PMCPcs,0)=0)) and isnull(T.PMCFix,0)<>0 and D.reciss='I' and ISNULL(D.de,'')<>'Y' and D.RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            ' After this step each tag in range has a PMaking taken from its highest-priority
            ' nonzero rate, or an older value when all four making rates are zero.
            Str = Str & " and isnull(D.BillType,'')<>'BI' "
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then Str = Str & " and D.Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            If Trim(CboMetal.Text) <> "" Then Str = Str & " and D.Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
            If Trim(CboStockType.Text) <> "" And Trim(CboStockType.Text) <> "ALL" Then Str = Str & " and D.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(select ProCode from " & MAINDB & ".Dbo.Product where ProductGroupCode in" & _
                                                                                               " (select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select  StockGroupCode from " & MAINDB & ".Dbo.StockGroup" & _
                                                                                               " where StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.stocktype where StockType='" & Replace(Trim(CboStockType.Text), "'", "''") & "')))))"
            If Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) > 0 Then Str = Str & " and isnull(D.Maker,0)=" & Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))


            If SKCREATE(Str, TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Example") : Exit Sub
            End If
            '------------------------------HM Charge Calculation Here------------
            Str = "Update Taged set PHM=isnull(T.NetWeight,0)*isnull(T.PHMPer,0)*0.01 from Taged T with (nolock) inner Join Sales D with (nolock) on D.TagId=T.TagId and D.RefNo=T.IRefNo and D.RDate=T.IDate and D.Branch=T.IBranch "
            ' Hallmark follows the same order. Each step replaces the value when no higher-priority
            ' rate is set.
            Str = Str & " where isnull(T.de,'')<>'Y' and isnull(T.PHMPer,0)<>0 and D.reciss='I' and ISNULL(D.de,'')<>'Y' and D.RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Str = Str & " and isnull(D.BillType,'')<>'BI' "
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then Str = Str & " and D.Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            If Trim(CboMetal.Text) <> "" Then Str = Str & " and D.Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
            If Trim(CboStockType.Text) <> "" And Trim(CboStockType.Text) <> "ALL" Then Str = Str & " and D.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(select ProCode from " & MAINDB & ".Dbo.Product where ProductGroupCode in" & _
                                                                                               " (select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select  StockGroupCode from " & MAINDB & ".Dbo.StockGroup" & _
                                                                                               " where StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.stocktype where StockType='" & Replace(Trim(CboStockType.Text), "'", "''") & "')))))"
            If Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) > 0 Then Str = Str & " and isnull(D.Maker,0)=" & Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))


            If SKCREATE(Str, TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Example") : Exit Sub
            End If
            Str = "Update Taged set PHM=isnull(T.NetWeight,0)*isnull(T.PHMGM,0) from Taged T with (nolock) inner Join Sales D with (nolock) on D.TagId=T.TagId and D.RefNo=T.IRefNo and D.RDate=T.IDate and D.Branch=T.IBranch "
            ' Gram HM is NetWeight × PHMGM. It runs when PHM is still zero or when PHMPer is zero.
            Str = Str & " where isnull(T.de,'')<>'Y' and (isnull(T.PHM,0)=0 or isnull(T.PHMPer,0)=0) and isnull(T.PHMGM,0)<>0 and D.reciss='I' and ISNULL(D.de,'')<>'Y' and D.RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Str = Str & " and isnull(D.BillType,'')<>'BI' "
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then Str = Str & " and D.Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            If Trim(CboMetal.Text) <> "" Then Str = Str & " and D.Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
            If Trim(CboStockType.Text) <> "" And Trim(CboStockType.Text) <> "ALL" Then Str = Str & " and D.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(select ProCode from " & MAINDB & ".Dbo.Product where ProductGroupCode in" & _
                                                                                               " (select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select  StockGroupCode from " & MAINDB & ".Dbo.StockGroup" & _
                                                                                               " where StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.stocktype where StockType='" & Replace(Trim(CboStockType.Text), "'", "''") & "')))))"
            If Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) > 0 Then Str = Str & " and isnull(D.Maker,0)=" & Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))


            If SKCREATE(Str, TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Example") : Exit Sub
            End If
            Str = "Update Taged set PHM=isnull(T.Pieces,0)*isnull(T.PHMPcs,0) from Taged T with (nolock) inner Join Sales D with (nolock) on D.TagId=T.TagId and D.RefNo=T.IRefNo and D.RDate=T.IDate and D.Branch=T.IBranch "
            ' Piece HM is Pieces × PHMPcs, for example 4 pieces × 45 = 180. It runs when PHM is
            ' still zero or when neither the percentage nor the gram HM rate is set.
            Str = Str & " where isnull(T.de,'')<>'Y' and (isnull(T.PHM,0)=0 or (isnull(T.PHMPer,0)=0 and isnull(T.PHMGM,0)=0)) and isnull(T.PHMPcs,0)<>0 and D.reciss='I' and ISNULL(D.de,'')<>'Y' and D.RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Str = Str & " and isnull(D.BillType,'')<>'BI' "
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then Str = Str & " and D.Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            If Trim(CboMetal.Text) <> "" Then Str = Str & " and D.Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
            If Trim(CboStockType.Text) <> "" And Trim(CboStockType.Text) <> "ALL" Then Str = Str & " and D.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(select ProCode from " & MAINDB & ".Dbo.Product where ProductGroupCode in" & _
                                                                                               " (select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select  StockGroupCode from " & MAINDB & ".Dbo.StockGroup" & _
                                                                                               " where StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.stocktype where StockType='" & Replace(Trim(CboStockType.Text), "'", "''") & "')))))"
            If Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) > 0 Then Str = Str & " and isnull(D.Maker,0)=" & Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))
            If SKCREATE(Str, TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Example") : Exit Sub
            End If
            Str = "Update Taged set PHM=isnull(T.PHMFix,0) from Taged T with (nolock) inner Join Sales D with (nolock) on D.TagId=T.TagId and D.RefNo=T.IRefNo and D.RDate=T.IDate and D.Branch=T.IBranch "
            ' This is the last Taged write. Everything after it reads Taged only through the
            ' report snapshot below.
            Str = Str & " where isnull(T.de,'')<>'Y' and (isnull(T.PHM,0)=0 or (isnull(T.PHMPer,0)=0 and isnull(T.PHMGM,0)=0 and isnull(T.PHMPcs,0)=0)) and isnull(T.PHMFix,0)<>0 and D.reciss='I' and ISNULL(D.de,'')<>'Y' and D.RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Str = Str & " and isnull(D.BillType,'')<>'BI' "
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then Str = Str & " and D.Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            If Trim(CboMetal.Text) <> "" Then Str = Str & " and D.Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
            If Trim(CboStockType.Text) <> "" And Trim(CboStockType.Text) <> "ALL" Then Str = Str & " and D.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(select ProCode from " & MAINDB & ".Dbo.Product where ProductGroupCode in" & _
                                                                                               " (select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select  StockGroupCode from " & MAINDB & ".Dbo.StockGroup" & _
                                                                                               " where StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.stocktype where StockType='" & Replace(Trim(CboStockType.Text), "'", "''") & "')))))"
            If Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) > 0 Then Str = Str & " and isnull(D.Maker,0)=" & Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))
            If SKCREATE(Str, TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Example") : Exit Sub
            End If
            ' The work table name ends in Node_ID so each node gets its own table. SELECT ... INTO
            ' below creates the table and fails if one with that name already exists, so this
            ' SKCLEAR call on the same name has to stay ahead of it.
            SKCLEAR("SKWasPSComp" & Trim(Node_ID), RepTranCon)
            ' Snapshot of issue rows, tagged Sno 1. Every purchase-side value (PWasFix, Flag,
            ' PWastage, PMCGM, PMaking, PHM, PWasPer) comes from a top 1 Taged row with the same
            ' TagId and an IRefNo equal to the sale's RefNo; a sale with no such tag gets NULLs,
            ' which the cost formulas treat as 0.
            Str = "select isnull(D.Discount,0) Discount,D.purrate,D.Amount,D.Tax,D.Total,D.RateId,D.Pieces,D.Subcode,Cast(WasFix as decimal(15,3)) SWasFix,Cast((Select top 1 PWasFix from " & TRANDB & ".Dbo.Taged where Tagid=D.TagId and ISNULL(de,'')<>'Y' and IRefNo=D.RefNo) as decimal(15,3)) PWasFix,"
            Str = Str & "isnull((Select top 1 flag from " & TRANDB & ".Dbo.Taged where Tagid=D.TagId and ISNULL(de,'')<>'Y' and IRefNo=D.RefNo),'') Flag,"
            ' Flags is 'Ch' when a live Collection row with Flag 'Ch' exists for the same RefNo,
            ' BillNo and RDate, and empty otherwise. PurCost and SalCost start as decimal(15,0),
            ' so the costs written later are stored with no decimals.
            Str = Str & " isnull((Select Top 1 Flag from " & TRANDB & ".dbo.Collection where RefNo=D.RefNo and BillNo=D.Billno and RDate=D.RDate and isnull(de,'')<>'Y' and Flag='Ch'),'') Flags,1 Sno,Rate,Cast(0 as Decimal(15,0)) PurCost,Cast(0 as Decimal(15,0)) SalCost,Cast((Select top 1 PWastage from " & TRANDB & ".Dbo.Taged where Tagid=D.TagId and ISNULL(de,'')<>'Y' and IRefNo=D.RefNo) as decimal(15,3)) PWastage,Wastage,"
            Str = Str & "Cast((Select top 1 PMCGM from " & TRANDB & ".Dbo.Taged where Tagid=D.TagId and ISNULL(de,'')<>'Y' and IRefNo=D.RefNo) as decimal(15,2)) PMCGM,Cast((Select top 1 PMaking from " & TRANDB & ".Dbo.Taged where Tagid=D.TagId and ISNULL(de,'')<>'Y' and IRefNo=D.RefNo) as decimal(15,2)) PMaking,MakCharge Making,HM,Cast((Select top 1 PHM from " & TRANDB & ".Dbo.Taged where Tagid=D.TagId and ISNULL(de,'')<>'Y' and IRefNo=D.RefNo) as decimal(15,2)) PHM,convert(varchar,RDate,103) BillDate,RecIssNo,(Select top 1 SubProName from " & MAINDB & ".dbo.SubProduct where SubCode=d.subcode) ProductName,Tagid,Weight,"
            ' PLPer and PLWt start at 0 with two and three decimals. Only the non-'R' cost step
            ' below sets them, so rows of 'R' sub-products keep 0.
            Str = Str & "Cast((Select top 1 PWasPer from " & TRANDB & ".Dbo.Taged where Tagid=D.TagId and ISNULL(de,'')<>'Y' and IRefNo=D.RefNo) as decimal(15,2)) PWasPer,cast(WasPer as decimal(15,2)) SWasPer,cast(0 as decimal(15,2)) PLPer,cast(0 as decimal(15,3)) PLWt,RDate"
            ' Issue rows need reciss 'I' and a BillType other than BI, the same rule the Taged
            ' steps used, so the snapshot covers the sales whose tags were just calculated.
            Str = Str & " into SKWasPSComp" & Trim(Node_ID) & " from " & TRANDB & ".dbo.Sales D where reciss='I' and ISNULL(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Str = Str & " and isnull(BillType,'')<>'BI' "
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then Str = Str & " and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            If Trim(CboMetal.Text) <> "" Then Str = Str & " and Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
            If Trim(CboStockType.Text) <> "" And Trim(CboStockType.Text) <> "ALL" Then Str = Str & " and SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(select ProCode from " & MAINDB & ".Dbo.Product where ProductGroupCode in" & _
                                                                                               " (select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select  StockGroupCode from " & MAINDB & ".Dbo.StockGroup" & _
                                                                                               " where StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.stocktype where StockType='" & Replace(Trim(CboStockType.Text), "'", "''") & "')))))"
            If Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) > 0 Then Str = Str & " and isnull(Maker,0)=" & Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))

            ' Return rows join with Sno 2: reciss 'R' and BillType exactly 'SR', with the same
            ' filters. Sno 2 is what the sign flip further down keys on.
            Str = Str & " union all select isnull(D.Discount,0) Discount,D.purrate,D.Amount,D.Tax,D.Total,D.RateId,D.Pieces,D.Subcode,Cast(WasFix as decimal(15,3)) SWasFix,Cast((Select top 1 PWasFix from " & TRANDB & ".Dbo.Taged where Tagid=D.TagId and ISNULL(de,'')<>'Y' and IRefNo=D.RefNo) as decimal(15,3)) PWasFix,"
            Str = Str & "isnull((Select top 1 flag from " & TRANDB & ".Dbo.Taged where Tagid=D.TagId and ISNULL(de,'')<>'Y' and IRefNo=D.RefNo),'') Flag,"
            Str = Str & "isnull((Select Top 1 Flag from " & TRANDB & ".dbo.Collection where RefNo=D.RefNo and BillNo=D.Billno and RDate=D.RDate and isnull(de,'')<>'Y' and Flag='Ch'),'') Flags,2 Sno,Rate,Cast(0 as Decimal(15,0)) PurCost,Cast(0 as Decimal(15,0)) SalCost,Cast((Select top 1 PWastage from " & TRANDB & ".Dbo.Taged where Tagid=D.TagId and ISNULL(de,'')<>'Y' and IRefNo=D.RefNo) as decimal(15,3)) PWastage,Wastage,"
            Str = Str & "Cast((Select top 1 PMCGM from " & TRANDB & ".Dbo.Taged where Tagid=D.TagId and ISNULL(de,'')<>'Y' and IRefNo=D.RefNo) as decimal(15,2)) PMCGM,Cast((Select top 1 PMaking from " & TRANDB & ".Dbo.Taged where Tagid=D.TagId and ISNULL(de,'')<>'Y' and IRefNo=D.RefNo) as decimal(15,2)) PMaking,MakCharge Making,HM,Cast((Select top 1 PHM from " & TRANDB & ".Dbo.Taged where Tagid=D.TagId and ISNULL(de,'')<>'Y' and IRefNo=D.RefNo) as decimal(15,2)) PHM,convert(varchar,RDate,103) BillDate,RecIssNo,(Select top 1 SubProName from " & MAINDB & ".dbo.SubProduct where SubCode=d.subcode) ProductName,Tagid,Weight,"
            Str = Str & "Cast((Select top 1 PWasPer from " & TRANDB & ".Dbo.Taged where Tagid=D.TagId and ISNULL(de,'')<>'Y' and IRefNo=D.RefNo) as decimal(15,2)) PWasPer,cast(WasPer as decimal(15,2)) SWasPer,cast(0 as decimal(15,2)) PLPer,cast(0 as decimal(15,3)) PLWt,RDate"
            Str = Str & " from " & TRANDB & ".dbo.Sales D where reciss='R' and ISNULL(de,'')<>'Y' and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            Str = Str & " and isnull(BillType,'')='SR' "
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then Str = Str & " and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            If Trim(CboMetal.Text) <> "" Then Str = Str & " and Metal=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "')"
            If Trim(CboStockType.Text) <> "" And Trim(CboStockType.Text) <> "ALL" Then Str = Str & " and SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(select ProCode from " & MAINDB & ".Dbo.Product where ProductGroupCode in" & _
                                                                                               " (select ProductGroupCode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(select  StockGroupCode from " & MAINDB & ".Dbo.StockGroup" & _
                                                                                               " where StockTypeCode in(select StockTypeCode from " & MAINDB & ".Dbo.stocktype where StockType='" & Replace(Trim(CboStockType.Text), "'", "''") & "')))))"
            If Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)) > 0 Then Str = Str & " and isnull(Maker,0)=" & Val(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))


            ' The snapshot is built over RepTranCon, with the source tables named through the
            ' TRANDB and MAINDB prefixes. The CboFlag deletes below run before costing, so the
            ' cost updates only touch rows that stay in the report.
            If SKCREATE(Str, RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Example")
                Exit Sub
            ElseIf UCase(Trim(CboFlag.Text)) = "CH" Then
                ' "CH" keeps only rows whose Flags column, taken from Collection, is CH.
                Str = "Delete from SKWasPSComp" & Trim(Node_ID) & " where isnull(Flags,'')<>'CH'"
                If SKCREATE(Str, RepTranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Example") : Exit Sub
                End If
            ElseIf UCase(Trim(CboFlag.Text)) = "A" Then
                ' "A" keeps only rows whose tag Flag is AS or ASSE; tags with any other or no flag
                ' are removed.
                Str = "Delete from SKWasPSComp" & Trim(Node_ID) & " where isnull(Flag,'') not in('AS','ASSE') "
                If SKCREATE(Str, RepTranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Example") : Exit Sub
                End If
            ElseIf UCase(Trim(CboFlag.Text)) = "SMITH" Then
                ' "SMITH" is the opposite of "A": it removes the AS and ASSE rows and keeps all
                ' others.
                Str = "Delete from SKWasPSComp" & Trim(Node_ID) & " where isnull(Flag,'') in('AS','ASSE') "
                If SKCREATE(Str, RepTranCon) = False Then
                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Example") : Exit Sub
                End If
            End If
            ' For sub-products whose SalCal is not 'R', PurCost = PWastage × Rate + PHM + PMaking
            ' and SalCost = Wastage × Rate + HM + Making − Discount. Example: 0.8 × 5000 + 45 +
            ' 300 = 4345. PLPer = SWasPer − PWasPer and PLWt = PLPer × Weight / 100, so 12 − 8 = 4
            ' on 10 g gives 0.4.
            Str = "UpDate SKWasPSComp" & Trim(Node_ID) & " Set PurCost=(isnull(PWastage,0)*isnull(Rate,0))+isnull(PHM,0)+isnull(PMaking,0),SalCost=((isnull(Wastage,0)*isnull(Rate,0))+isnull(HM,0)+isnull(Making,0))-isnull(Discount,0),PLPer=isnull(SWasPer,0)-isnull(PWasPer,0),PLWt=((isnull(SWasPer,0)-isnull(PWasPer,0))*isnull(Weight,0))/100 where subcode not in(Select SubCode from " & MAINDB & ".dbo.SubProduct where ISNULL(SalCal,'') in('R')) "
            If SKCREATE(Str, RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Example") : Exit Sub
            End If
            ' SalCal 'R' sub-products take SalCost straight from Total. The next two statements
            ' override PurCost on subsets of these rows, so the order of the three must stay as
            ' written.
            Str = "UpDate SKWasPSComp" & Trim(Node_ID) & " Set PurCost=(isnull(PWastage,0)*isnull(Rate,0))+isnull(PHM,0)+isnull(PMaking,0),SalCost=Total where subcode in(Select SubCode from " & MAINDB & ".dbo.SubProduct where ISNULL(SalCal,'') in('R')) "
            If SKCREATE(Str, RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Example") : Exit Sub
            End If
            ' When PMCGM is set, the full metal value is costed: PurCost = PWastage × Rate + PHM +
            ' Weight × (Rate + PMCGM). Example: 0.1 × 80 + 0 + 2 × (80 + 5) = 178.
            Str = "UpDate SKWasPSComp" & Trim(Node_ID) & " Set PurCost=(isnull(PWastage,0)*isnull(Rate,0))+isnull(PHM,0)+isnull(Weight,0)*(isnull(Rate,0)+isnull(PMCGM,0)),SalCost=Total where subcode in(Select SubCode from " & MAINDB & ".dbo.SubProduct where ISNULL(SalCal,'') in('R')) and isnull(PMCGM,0)<>0 "
            If SKCREATE(Str, RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Example") : Exit Sub
            End If
            ' When PWastage, PMaking and PHM are all zero, PurCost falls back to the row's
            ' purrate, replacing either earlier result.
            Str = "UpDate SKWasPSComp" & Trim(Node_ID) & " Set PurCost=isnull(purrate,0),SalCost=Total where subcode in(Select SubCode from " & MAINDB & ".dbo.SubProduct where ISNULL(SalCal,'') in('R')) and isnull(PWastage,0)=0  and isnull(PMaking,0)=0 and isnull(PHM,0)=0  "
            If SKCREATE(Str, RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Example") : Exit Sub
            End If
            ' Returns (Sno 2) are negated only after costing, since the formulas above assume
            ' positive weights. Totals then net returns against sales: a 10 g sale and a 4 g
            ' return add up to 6 g.
            Str = "UpDate SKWasPSComp" & Trim(Node_ID) & " Set Weight=Weight*-1,PurCost=PurCost*-1,SalCost=SalCost*-1,PLPer=PLPer*-1,PLWt=PLWt*-1 where isnull(Sno,0)=2 "
            If SKCREATE(Str, RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Example") : Exit Sub
            End If
            ' Detail rows are all given Sno 0, so sales and returns sort together by RDate and
            ' RecIssNo. Flag shows 'A' for AS or ASSE and NULL otherwise. % is (SalCost − PurCost)
            ' / PurCost × 100, for example (5000 − 4345) / 4345 × 100 = 15.07, and NULL when
            ' PurCost is 0.
            Str = "Select BillDate,RecIssNo,ProductName,TagId,(Case when isnull(Flag,'') in('AS','ASSE') then 'A' end) Flag,Flags,Weight,PWasPer [Pur_Was %],SWasPer [Sal_Was %],PWasFix,SWasFix,PLPer [PL %],PLWt [PL_Wt],RDate,0 Sno,PurCost,SalCost,isnull(SalCost,0)-isnull(PurCost,0) PL,cast((case when isnull(PurCost,0)<>0 then ((isnull(SalCost,0)-isnull(PurCost,0))/isnull(PurCost,0))*100 end) as decimal(15,2)) [%],Discount from SKWasPSComp" & Trim(Node_ID) & " "
            ' The total PL % is weighted by weight, e.g. 0.4 g total PLWt / 10 g × 100 = 4.00. A
            ' weight total of zero, such as returns exactly cancelling sales, leaves it NULL. An
            ' aggregate with no GROUP BY always returns one row, so TOTAL appears even
            ' when no sale matches.
            Str = Str & " union all Select Null BillDate,Null RecIssNo,'TOTAL' ProductName,Null TagId,Null Flag,Null Flags,cast(sum(Weight) as decimal(15,3)) Weight,Null [Pur_Was %],Null [Sal_Was %],Null PWasFix,Null SWasFix,Cast((sum(isnull(PlWt,0))/nullif(sum(isnull(Weight,1)),0))*100 as decimal(15,2)) [PL %],sum(PLWt) [PL_Wt],Null RDate,1 Sno,sum(PurCost) PurCost,sum(SalCost) SalCost,sum(isnull(SalCost,0)-isnull(PurCost,0)) PL,cast((case when isnull(sum(isnull(PurCost,0)),0)<>0 then (sum(isnull(SalCost,0)-isnull(PurCost,0))/isnull(sum(isnull(PurCost,0)),0))*100 end) as decimal(15,2)) [%],Null Discount from SKWasPSComp" & Trim(Node_ID) & " "
            ' The TOTAL row has Sno 1, so this ordering always puts it last, which the styling
            ' code below relies on.
            Str = Str & " order by Sno,RDate,RecIssNo "

            Dim DaAvg As New SqlClient.SqlDataAdapter(Str, SqlCon)
            Dim DsAvg As New DataSet
            ' Fill opens SqlCon, reads the rows and closes it again. The DataTable name only
            ' labels the table inside the DataSet.
            DaAvg.Fill(DsAvg, "SKSalPurWas" & Node_ID)
            ' Clearing DataSource first makes the grid rebuild its columns from the new table.
            .DataSource = Nothing
            .DataSource = DsAvg.Tables("SKSalPurWas" & Node_ID)
            ' Widths and hidden columns are set by position, so adding, removing or reordering
            ' fields in the SELECT shifts which columns they land on.
            .Cols(0).Width = 75 : .Cols(1).Width = 80 : .Cols(2).Width = 250 : .Cols(13).Visible = False : .Cols(14).Visible = False
            .Refresh()
            Dim stl As C1.Win.C1FlexGrid.CellStyle = Nothing : stl = .Styles.Add("Cyan") : stl.BackColor = Color.Cyan
            ' The last grid row is the TOTAL row, so it is painted cyan. The check needs more than
            ' one row, which holds when the header row and TOTAL are present.
            If .Rows.Count > 1 Then
                For cn As Integer = 0 To .Cols.Count - 1
                    .SetCellStyle(.Rows.Count - 1, cn, stl)
                Next
            End If
            If .Rows.Count > .Row Then
                .Row = .Row
            End If
            ' Focus goes to the grid so Ctrl+P, F3 and F4 work at once without a click.
            .Focus()
        End With
    End Sub

    Private Sub CboMetal_Enter(sender As System.Object, e As System.EventArgs) Handles CboMetal.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboMetal_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' An empty metal stops here with a message, because both lists below are filtered by
            ' the metal name.
            If Trim(CboMetal.Text) = "" Then MsgBox("Invalid Metal") : Exit Sub

            ' Stock types are limited to the chosen metal, and "ALL" is passed as an extra entry,
            ' which CmdView treats as no stock type filter.
            Me.CboStockType = FillComboBoxNormal(CboStockType, "Select StockType Name from StockType where Metal_Code=(select top 1 Metal_Code from MEtal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') Order by Name", MainCon, "ALL")
            ' Parties are matched on the first letter of the metal name against
            ' AcHeadMaster.Metals, so "GOLD" lists parties whose Metals value is 'G'. The "ALL"
            ' entry carries no code, so it adds no Maker filter.
            Me.CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')='" & Replace(Mid(Trim(CboMetal.Text), 1, 1), "'", "''") & "' Order By B.CusName", TranCon, "ALL", 1)
            CboStockType.Focus()
            Exit Sub
        End If
        If e.KeyCode = Keys.F1 Then
            ' F1 lists only metals not marked inactive.
            Me.CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "")
            Exit Sub
        End If
    End Sub

    Private Sub CboMetal_Leave(sender As Object, e As System.EventArgs) Handles CboMetal.Leave
        Call BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Choosing a metal with the mouse reloads the same two lists as pressing Enter, so the stock
    ''' type and party choices always follow the current metal.
    ''' </summary>
    Private Sub CboMetal_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CboMetal.SelectedIndexChanged
        If Trim(CboMetal.Text) <> "" Then
            Me.CboStockType = FillComboBoxNormal(CboStockType, "Select StockType Name from StockType where Metal_Code=(select top 1 Metal_Code from MEtal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') Order by Name", MainCon, "ALL")
            Me.CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')='" & Replace(Mid(Trim(CboMetal.Text), 1, 1), "'", "''") & "' Order By B.CusName", TranCon, "ALL", 1)
        End If
    End Sub

    Private Sub CboStockType_Enter(sender As System.Object, e As System.EventArgs) Handles CboStockType.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboStockType_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboStockType.KeyDown
        ' Enter moves to the party combo; F1 reloads stock types for whatever metal is currently
        ' typed.
        If e.KeyCode = Keys.Enter Then CmbParty.Focus() : Exit Sub
        If e.KeyCode = Keys.F1 Then Me.CboStockType = FillComboBoxNormal(CboStockType, "Select StockType Name from StockType where Metal_Code=(select top 1 Metal_Code from MEtal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') Order by Name", MainCon, "ALL")
    End Sub

    Private Sub CmbParty_Enter(sender As System.Object, e As System.EventArgs) Handles CmbParty.Enter
        Call BackColorSk(sender, 1)
    End Sub
 
    Private Sub CmbParty_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        ' Enter goes on to the start date; F1 reloads parties filtered by the metal's first
        ' letter, the same query the metal handlers use.
        If e.KeyCode = Keys.Enter Then DtpFrDate.Focus() : Exit Sub
        If e.KeyCode = Keys.F1 Then Me.CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')='" & Replace(Mid(Trim(CboMetal.Text), 1, 1), "'", "''") & "' Order By B.CusName", TranCon, "ALL", 1) : Exit Sub
    End Sub

    Private Sub CmbParty_Leave(sender As Object, e As System.EventArgs) Handles CmbParty.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboStockType_Layout(sender As Object, e As System.Windows.Forms.LayoutEventArgs) Handles CboStockType.Layout
    End Sub

    Private Sub CboStockType_Leave(sender As Object, e As System.EventArgs) Handles CboStockType.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub Msf_Click(sender As System.Object, e As System.EventArgs) Handles Msf.Click

    End Sub
End Class
