' Builds a report of repair smith receipts for a date range and shows it in a grid that can be
' printed or exported to Excel. The Enter key moves through the filters in a fixed order: branch,
' metal, party, repair number, dates, summary, metal totals, then OK. Each field turns yellow
' while it has focus. On OK, the matching receipt rows are copied into a table for this
' workstation. A UNION query over that table then adds smith header rows, per-metal totals,
' per-smith totals and a grand total, and the grid colours each row by the Sno and Rno marker
' values that these query branches emit.
Imports System.Data.SqlClient
Imports System.Math

Public Class FrmRepairSmithReceiptReport
    Dim savCode As Double, r As Integer = 0, K As Integer
    Dim cuspurity As Double, EntMode As Integer, SkChk As Boolean, DefaultWt As Double
    Dim StrColumn As String, StrInsert As String, TRANS As SqlClient.SqlTransaction, MAINS As SqlClient.SqlTransaction
    Public g As Short
    Dim CUSNO As Short
    Dim LineCount As Integer, Currow As Integer, PagNo As Integer
    Dim CAmt As Double, CWt As Double, CTotAmt As Double, CTotWt As Double
    Dim DAmt As Double, DWt As Double, DTotAmt As Double, DTotWt As Double
    Dim SkCon, PStrInsert, PStrColumn As String, edno As Double, cuscode As Double, Ecuscode As Double, TCusCode As String, StrPass As Boolean, SchemeYear As String, SchemeWC As String
    ''' <summary>
    ''' ViewState is false while a report is being built and becomes true only after the grid has
    ''' been filled and coloured.
    ''' </summary>
    Dim cond As Integer, b As String, SmithIssue As Boolean, ViewState As Boolean
    ''' <summary>
    ''' Each time the form regains focus it gets its fixed size and normal state back, and other
    ''' windows are minimized.
    ''' </summary>
    Private Sub FrmRepairSmithReceiptReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = 1250
        Me.Height = 600
        Me.WindowState = FormWindowState.Normal
        Call VisibleSep()
    End Sub
    ''' <summary>
    ''' Minimizes every open form except this one and any form whose Tag is "mainform", so only the
    ''' main window and this report stay visible.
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
    ''' Ctrl+M leaves the form the same way the Exit button does. CmdExit_Click does not read its
    ''' sender or event arguments.
    ''' </summary>
    Private Sub FrmRepairSmithReceiptReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.M AndAlso e.Modifiers = Keys.Control Then
            Call CmdExit_Click(CmdExit, SKClick)
        End If
    End Sub
    Private Sub FrmRepairSmithReceiptReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 600
        ' The from date starts at a fixed early date, so unless it is changed the range reaches
        ' back to that date.
        DtpFrDate.Value = "31/Mar/2000"
        ' When the DEFAULTBRANCHCODE parameter is 0 or not numeric, all active branches are listed
        ' by name. Otherwise a UNION tags the default branch with Rno 1 and the others with Rno 2;
        ' for example, parameter 3 puts branch 3 at the top.
        Me.CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        ' Selecting item 0 therefore preselects the default branch whenever one is configured.
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items.Item(0)
        cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        SkTimer.Enabled = True
    End Sub

    Private Sub cboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub cboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call CmbParty.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the metal list from the Metal table, with the same "ALL" argument as on
            ' load.
            cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        End If
    End Sub

    ''' <summary>
    ''' Compares the main form's two date pickers. Once the from date passes the to date, the timer
    ''' stops itself, shows a message, and End terminates the whole application at once.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
    ''' <summary>
    ''' The form becomes an MDI child of MainForm, and MainForm is shown so the child has a visible
    ''' parent.
    ''' </summary>
    Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    ''' <summary>
    ''' Exit only minimizes the form, so this instance stays alive and keeps its grid and filter
    ''' values.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Sets BackColor through late binding, so any control with that property can be passed.
    ''' Pattern 1 gives yellow for the focused field, 2 gives transparent (used for the checkboxes
    ''' on leave), and any other value gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Yellow
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call DtpToDate.Focus()
        End If
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call ChkSummary.Focus()
        End If
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Ctrl+P prints the grid scaled to the page, after showing page setup, print and preview
        ' dialogs. The title carries the selected date range.
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim PrintTit As String = "REPAIR SMITH RECEIPT REPORT - " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            Call Msf.PrintGrid("REPAIRSMITHRECEIPTREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, PrintTit, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim ofd As New SaveFileDialog
            Dim SelectedFile As String = ""
            ofd.Filter = "(*.xls)|*.xls"
            ' If the dialog is cancelled, SelectedFile stays empty and the check below stops with
            ' a message before anything is written.
            If ofd.ShowDialog() = DialogResult.OK Then
                SelectedFile = ofd.FileName
            End If
            ofd.Dispose()
            If Trim(SelectedFile) = "" Then MsgBox("InValid File") : Exit Sub
            ' Fixed cells are included so the column captions are written to the sheet as well.
            Call Msf.SaveExcel(SelectedFile, "REPAIRSMITHRECEIPTREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            ' The file is already saved at this point. StartExcel returning Nothing only prevents
            ' the file from being opened in Excel.
            Dim excelappobj As Object = StartExcel()
            If excelappobj Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            excelappobj.Workbooks.Open(SelectedFile)
            excelappobj.Visible = True
        End If
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim Systr As String = "", EmpList As String = ""
            ' A backtick means the text is already a chosen "name`code" list item, so the search
            ' is skipped and focus moves on.
            If Val(InStr(Trim(CmbParty.Text), "`")) > 0 Then TxtRepairNo.Focus() : Exit Sub
            Dim C As String = Trim(CmbParty.Text)
            If Trim(CmbParty.Text) <> "" Then
                ' First tries an exact DealerSeal match. Quotes in the typed text are doubled to
                ' keep the SQL literal valid.
                CmbParty = FillComboBox1(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'')='" & Replace(Trim(CmbParty.Text), "'", "''") & "' Order By Name", TranCon, "", 1)
                If CmbParty.Items.Count = 1 Then
                    CmbParty.Text = CmbParty.Items.Item(0)
                    ' With exactly one match, the item is taken and the handler runs again. If the
                    ' item text holds a backtick, the check above then moves focus to the repair
                    ' number.
                    Call CmbParty_KeyDown(CmbParty, E1)
                    Exit Sub
                ElseIf CmbParty.Items.Count > 1 Then
                    Call CmbParty.Focus()
                    ' With several matches, F4 opens the drop-down so the user can pick one.
                    Call SendKeys.Send("{F4}")
                Else
                    ' With no exact match, a prefix LIKE search runs instead. For the listed
                    ' company codes, the join also requires an undeleted customer whose category
                    ' is ACCOUNTS; other companies search every undeleted account head.
                    If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Then
                        CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode code from AcHeadMaster  A  with (nolock) INNER JOIN " & MAINDB & ".dbo.customer B  with (nolock) ON B.cuscode =a.cuscode  AND ISNULL(B.CATEGORY,'')='ACCOUNTS' where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.DealerSeal,'') like '" & Replace(C, "'", "''") & "%' Order By B.CusName", TranCon, "", 1)
                    Else
                        CmbParty = FillComboBox1(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'') like '" & Replace(C, "'", "''") & "%' Order By Name", TranCon, "", 1)
                    End If
                    If CmbParty.Items.Count = 1 Then
                        CmbParty.Text = CmbParty.Items.Item(0)
                        Call CmbParty_KeyDown(CmbParty, E1)
                        Exit Sub
                    ElseIf CmbParty.Items.Count > 1 Then
                        Call CmbParty.Focus()
                        Call SendKeys.Send("{F4}")
                    End If
                End If
            Else
                ' An empty party means no party filter, so the search is skipped.
                TxtRepairNo.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 ignores the typed text and lists every undeleted party whose Metals code is one
            ' of the listed letters.
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'') in('G','S','P','O','D') Order By B.CusName", TranCon, "", 1)
        End If
    End Sub
    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call cboMetal.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 rebuilds the list with the same default-first ordering as on load, but passes
            ' "ALL" as the last argument, as the metal list does.
            Me.CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "ALL")
        End If
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRepairNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRepairNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRepairNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRepairNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call DtpFrDate.Focus()
        End If
    End Sub
    Private Sub TxtRepairNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRepairNo.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRepairNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRepairNo.TextChanged
    End Sub

    Private Sub ChkSummary_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSummary.CheckedChanged

    End Sub

    Private Sub ChkSummary_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSummary.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub ChkSummary_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkSummary.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call ChkMetal.Focus()
        End If
    End Sub
    Private Sub ChkSummary_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSummary.Leave
        ' Checkboxes go transparent on leave, not white, matching the leave handler of ChkMetal.
        Call BackColorSk(sender, 2)
    End Sub

    Private Sub cboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.Leave
        Call BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Works in two stages: first a SELECT INTO copies the filtered receipts into a workstation
    ''' table, then a second query over that table adds header and total rows for display.
    ''' </summary>
    Private Sub CmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        Dim SqlCommand As String = ""
        ViewState = False
        SqlCommand = " select "
        ' The names come from TOP 1 subqueries, so a missing customer or product gives NULL
        ' instead of dropping the receipt row.
        SqlCommand = SqlCommand & " (Select top 1 CusName from " & MAINDB & ".dbo.Customer where CusCode=D.CusCode) SmithName,"
        SqlCommand = SqlCommand & " (Select top 1 SubProName from " & MAINDB & ".dbo.SubProduct where SubCode=D.SubCode) SubProName,"
        SqlCommand = SqlCommand & " (select top 1 ProName from " & MAINDB & ".dbo.Product where Procode=(Select top 1 Procode from " & MAINDB & ".dbo.SubProduct where SubCode=D.SubCode)) ProName,"
        ' OrdRepNo is the repair number, which is the RecIssNo of the undeleted JewelOrder row for
        ' this receipt's order.
        SqlCommand = SqlCommand & " RDate,CusCode,RecIssNo,RefNo,YearControl,Branch,OrderNo,(select top 1 RecIssNo from JewelOrder where OrderNo=D.OrderNo and isnull(de,'')<>'Y') OrdRepNo,ProCode,SubCode,Pieces,TagGrsWeight,Wastage,Rate,MakCharge,Others,Amount,Metal "
        ' Suffixing the table name with Node_ID and ComputerID gives each workstation its own
        ' copy. Only undeleted receipts (Reciss 'R') entered from the repair smith receipt screen
        ' are taken.
        SqlCommand = SqlCommand & " into " & RepTranDB & ".Dbo.SKRepairSmithRec" & Trim(Node_ID) & Trim(ComputerID) & " from jewelrepairsmith d where ISNULL(de,'')<>'Y' and Reciss='R' and EntryPoint='REPAIR SMITH RECEIPT' "
        ' Only orders whose number starts with JR are taken.
        SqlCommand = SqlCommand & " and isnull(D.OrderNo,'') Like 'JR%' "
        ' Dates are written with a month name so that SQL Server reads them without day/month
        ' confusion. BETWEEN includes both end dates.
        SqlCommand = SqlCommand & " AND D.Rdate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
        ' A repair number keeps only JR orders whose JewelOrder RecIssNo equals it. A value of 0,
        ' or non-numeric text, adds no filter.
        If Val(TxtRepairNo.Text) > 0 Then SqlCommand = SqlCommand & " and isnull(D.OrderNo,'') in(Select Orderno from JewelOrder where isnull(de,'')<>'Y' and RecIssNo=" & Val(TxtRepairNo.Text) & " and isnull(OrderNo,'') like 'JR%') "
        ' The code is the text after the backtick, so "NAME`105" gives 105. With no backtick,
        ' InStr returns 0 and Mid takes the whole text; Val of a name that doesn't start with a
        ' digit is then 0, which adds no filter.
        If Val(Trim(Mid(CmbParty.Text, (InStr(Trim(CmbParty.Text), "`")) + 1))) > 0 Then SqlCommand = SqlCommand & " and isnull(D.CusCode,0)=" & Val(Trim(Mid(CmbParty.Text, (InStr(Trim(CmbParty.Text), "`")) + 1))) & ""
        ' The branch code is extracted the same way as the party code, and a result of 0 or less
        ' adds no filter.
        If Val(Trim(Mid(CboBranch.Text, (InStr(Trim(CboBranch.Text), "`")) + 1))) > 0 Then SqlCommand = SqlCommand & " and isnull(D.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, (InStr(Trim(CboBranch.Text), "`")) + 1))) & ""
        If Not Trim(cboMetal.Text) = "" And Not Trim(cboMetal.Text) = "ALL" Then
            ' The metal filter applies only to a picked "name`code" item. The code is compared as
            ' text, with quotes doubled.
            If InStr(Trim(cboMetal.Text), "`") > 0 Then SqlCommand = SqlCommand & " and D.Metal='" & Replace(Trim(Mid(cboMetal.Text, (InStr(Trim(cboMetal.Text), "`")) + 1)), "'", "''") & "' "
        End If
        ' SELECT INTO fails if the target table already exists, so SKCLEAR on the same name runs
        ' first.
        Call SKCLEAR("SKRepairSmithRec" & Trim(Node_ID) & Trim(ComputerID), RepTranCon)
        ' If the create fails, the method stops here and the grid keeps its previous contents.
        If Not SKCREATE(SqlCommand, TranCon) Then MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "T.Raman") : Exit Sub
        SqlCommand = ""
        ' In a UNION, column names come from the first SELECT, so later branches only need
        ' matching positions. Their own aliases, such as SmithName in the fifth slot, end up under
        ' Details.
        If ChkSummary.Checked = True Then
            If ChkMetal.Checked = True Then
                ' Summary mode with metal totals gives one row per smith and metal (Sno 10, Rno 1)
                ' and no receipt rows.
                SqlCommand = " select 10 Sno,1 Rno,Null BillDate,Null  BillNo,'TOTAL' Details,Metal,Null RepairNo,Null SubProName,sum(Pieces) Pieces,sum(TagGrsWeight) ExWeight,sum(Wastage) Wastage,"
                SqlCommand = SqlCommand & " sum(ISNULL(TagGrsWeight,0)+ISNULL(Wastage,0)) TotalWt,Null Rate,sum(MakCharge) MakCharge,sum(Amount) Amount,Null RDate,CusCode,SmithName from SKRepairSmithRec" & Trim(Node_ID) & Trim(ComputerID)
                SqlCommand = SqlCommand & " group by SmithName,CusCode,Metal"
                SqlCommand = SqlCommand & " union all"
            End If
            ' Sno 999 marks a smith total; for a smith named NAME, Details reads "NAME [ TOTAL ]".
            SqlCommand = SqlCommand & " select 999 Sno,0 Rno,Null BillDate,Null  BillNo,cast(SmithName as varchar(100)) + ' [ TOTAL ]' Details,Null Metal,Null RepairNo,Null SubProName,sum(Pieces) Pieces,sum(TagGrsWeight) ExWeight,sum(Wastage) Wastage,"
            SqlCommand = SqlCommand & " sum(ISNULL(TagGrsWeight,0)+ISNULL(Wastage,0)) TotalWt,Null Rate,sum(MakCharge) MakCharge,sum(Amount) Amount,Null RDate,CusCode,SmithName from SKRepairSmithRec" & Trim(Node_ID) & Trim(ComputerID)
            SqlCommand = SqlCommand & " group by SmithName,CusCode"
            SqlCommand = SqlCommand & " union all"
            ' The grand total gets a row of Z's as SmithName and a NULL CusCode, so ordering by
            ' SmithName puts it after every smith whose name sorts lower.
            SqlCommand = SqlCommand & " select 9999 Sno,0 Rno,Null RDate,Null  BillNo,'GRAND TOTAL' SmithName,Null Metal,Null RepairNo,Null SubProName,sum(Pieces) Pieces,sum(TagGrsWeight) ExWeight,sum(Wastage) Wastage,"
            SqlCommand = SqlCommand & " sum(ISNULL(TagGrsWeight,0)+ISNULL(Wastage,0)) TotalWt,Null Rate,sum(MakCharge) MakCharge,sum(Amount) Amount,Null RDate,Null CusCode,'ZZZZZZZZZZZZZZZZZZZZZZZ' SmithName from SKRepairSmithRec" & Trim(Node_ID) & Trim(ComputerID)
            ' Within a smith, rows come out as the Sno 0 header, then the Sno 10 rows, then the
            ' Sno 999 total. Because Metal sorts before Rno, each metal's total (Rno 1) follows
            ' that metal's receipts (Rno 0).
            SqlCommand = SqlCommand & " Order by SmithName,CusCode,Sno,Metal,Rno,RDate,BillNo,SubProName"
        Else
            ' Receipt rows are Sno 10, Rno 0, with the date in style 103 (dd/mm/yyyy). TotalWt
            ' adds weight and wastage with NULL read as 0, so 10.5 and 0.8 give 11.3, and 10.5
            ' with NULL wastage gives 10.5.
            SqlCommand = "select 10 Sno,0 Rno,convert(varchar,RDate,103) BillDate,RecIssNo BillNo,SubProName Details,Metal,OrdRepNo RepairNo,SubProName,Pieces,TagGrsWeight ExWeight,Wastage,ISNULL(TagGrsWeight,0)+ISNULL(Wastage,0) TotalWt,Rate,"
            SqlCommand = SqlCommand & " MakCharge,Amount,RDate,CusCode,SmithName from SKRepairSmithRec" & Trim(Node_ID) & Trim(ComputerID)
            SqlCommand = SqlCommand & " union all "
            ' Sno 0 is a header row per smith: the smith name sits in Details and every amount is
            ' NULL.
            SqlCommand = SqlCommand & " select 0 Sno,0 Rno,Null RDate,Null  BillNo,SmithName,Null Metal,Null RepairNo,Null SubProName,Null Pieces,Null ExWeight,Null Wastage,"
            SqlCommand = SqlCommand & " Null  TotalWt,Null Rate,Null MakCharge,Null Amount,Null RDate,CusCode,SmithName from SKRepairSmithRec" & Trim(Node_ID) & Trim(ComputerID)
            SqlCommand = SqlCommand & " group by SmithName,CusCode"
            ' In detail mode, the metal totals are added between the receipt rows and the smith
            ' total only when ChkMetal is ticked.
            If ChkMetal.Checked = True Then
                SqlCommand = SqlCommand & " union all"
                SqlCommand = SqlCommand & " select 10 Sno,1 Rno,Null RDate,Null  BillNo,'TOTAL' SmithName,Metal,Null RepairNo,Null SubProName,sum(Pieces) Pieces,sum(TagGrsWeight) ExWeight,sum(Wastage) Wastage,"
                SqlCommand = SqlCommand & " sum(ISNULL(TagGrsWeight,0)+ISNULL(Wastage,0)) TotalWt,Null Rate,sum(MakCharge) MakCharge,sum(Amount) Amount,Null RDate,CusCode,SmithName from SKRepairSmithRec" & Trim(Node_ID) & Trim(ComputerID)
                SqlCommand = SqlCommand & " group by SmithName,CusCode,Metal"
            End If
            SqlCommand = SqlCommand & " union all"
            SqlCommand = SqlCommand & " select 999 Sno,0 Rno,Null RDate,Null  BillNo,cast(SmithName as varchar(100)) + ' [ TOTAL ]' ,Null Metal,Null RepairNo,Null SubProName,sum(Pieces) Pieces,sum(TagGrsWeight) ExWeight,sum(Wastage) Wastage,"
            SqlCommand = SqlCommand & " sum(ISNULL(TagGrsWeight,0)+ISNULL(Wastage,0)) TotalWt,Null Rate,sum(MakCharge) MakCharge,sum(Amount) Amount,Null RDate,CusCode,SmithName from SKRepairSmithRec" & Trim(Node_ID) & Trim(ComputerID)
            SqlCommand = SqlCommand & " group by SmithName,CusCode"
            SqlCommand = SqlCommand & " union all"
            SqlCommand = SqlCommand & " select 9999 Sno,0 Rno,Null RDate,Null  BillNo,'GRAND TOTAL' SmithName,Null Metal,Null RepairNo,Null SubProName,sum(Pieces) Pieces,sum(TagGrsWeight) ExWeight,sum(Wastage) Wastage,"
            SqlCommand = SqlCommand & " sum(ISNULL(TagGrsWeight,0)+ISNULL(Wastage,0)) TotalWt,Null Rate,sum(MakCharge) MakCharge,sum(Amount) Amount,Null RDate,Null CusCode,'ZZZZZZZZZZZZZZZZZZZZZZZ' SmithName from SKRepairSmithRec" & Trim(Node_ID) & Trim(ComputerID)
            SqlCommand = SqlCommand & " Order by SmithName,CusCode,Sno,Metal,Rno,RDate,BillNo,SubProName"
        End If
        Dim SqlConnection As New SqlClient.SqlConnection
        SqlConnection.ConnectionString = RepTranStr
        SqlConnection.Open()
        Dim DataAdapter As New SqlClient.SqlDataAdapter(SqlCommand, SqlConnection)
        Dim aDataSet As New DataSet()
        ' Finally disposes the adapter and connection even when Fill throws; the exception still
        ' propagates, leaving ViewState false.
        Try
            DataAdapter.Fill(aDataSet, "SKORepView" & Node_ID)
        Finally
            DataAdapter.Dispose()
            SqlConnection.Dispose()
        End Try
        With Msf
            .DataSource = Nothing
            .DataSource = aDataSet.Tables("SKORepView" & Node_ID)
            ' The indices follow the result's column order: 0 Sno, 1 Rno, 7 SubProName, 15 RDate,
            ' 16 CusCode, 17 SmithName. Reordering the SELECT lists shifts which columns get
            ' hidden.
            .Cols(0).Visible = False
            .Cols(1).Visible = False
            .Cols(7).Visible = False
            .Cols(15).Visible = False
            .Cols(16).Visible = False
            .Cols(17).Visible = False
            .AutoSizeCols()
            Dim NormalFont10 As New Font("Times New Roman", 12, FontStyle.Regular)
            Dim BoldFont10 As New Font("Times New Roman", 12, FontStyle.Bold)
            Dim NormalFont14 As New Font("Times New Roman", 14, FontStyle.Bold)
            Dim style10Nf, style10R, style10Rf, style10Cf, style10L, style10Lf As C1.Win.C1FlexGrid.CellStyle
            style10Lf = Nothing
            style10Lf = .Styles.Add("Font1")
            style10Lf.Font = BoldFont10
            style10Lf.ForeColor = Color.Black
            style10Rf = Nothing
            style10Rf = .Styles.Add("CRight1")
            style10Rf.Font = BoldFont10
            style10Rf.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            style10Cf = Nothing
            style10Cf = .Styles.Add("CLeft1")
            style10Cf.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            style10Cf.Font = BoldFont10
            style10Lf.ForeColor = Color.Black
            style10Nf = Nothing
            style10Nf = .Styles.Add("Font2")
            style10Nf.Font = BoldFont10
            style10L = Nothing
            style10L = .Styles.Add("CLeft")
            style10L.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            style10Lf = Nothing
            style10Lf = .Styles.Add("CCenter")
            style10Lf.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            style10R = Nothing
            style10R = .Styles.Add("CRight")
            style10R.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            Dim scph As C1.Win.C1FlexGrid.CellStyle
            scph = Nothing
            scph = .Styles.Add("Yellow")
            scph.BackColor = Color.Yellow
            Dim style10Ny As C1.Win.C1FlexGrid.CellStyle
            style10Ny = Nothing
            style10Ny = .Styles.Add("Cyan")
            style10Ny.BackColor = Color.Cyan
            Dim style10Nw As C1.Win.C1FlexGrid.CellStyle
            style10Nw = Nothing
            style10Nw = .Styles.Add("White")
            style10Nw.BackColor = Color.White
            Dim style10Nb As C1.Win.C1FlexGrid.CellStyle
            style10Nb = Nothing
            style10Nb = .Styles.Add("Blue")
            style10Nb.BackColor = Color.MediumPurple
            Dim style10Ng As C1.Win.C1FlexGrid.CellStyle
            style10Ng = Nothing
            style10Ng = .Styles.Add("Green")
            style10Ng.BackColor = Color.LimeGreen
            Dim style10Nr As C1.Win.C1FlexGrid.CellStyle
            style10Nr = Nothing
            style10Nr = .Styles.Add("Rose")
            style10Nr.BackColor = Color.LightPink
            Dim style10Ns As C1.Win.C1FlexGrid.CellStyle
            style10Ns = Nothing
            style10Ns = .Styles.Add("Gray")
            style10Ns.BackColor = Color.LightGray
            Dim stylett As C1.Win.C1FlexGrid.CellStyle
            stylett = Nothing
            stylett = .Styles.Add("Orange")
            stylett.BackColor = Color.Red
            Dim i As Integer, j As Integer, col As Integer
            ' Starts at 1 to skip the caption row. Each row is coloured from its Sno (column 0)
            ' and Rno (column 1) markers, and plain receipt rows (Sno 10, Rno 0) keep the default
            ' style.
            For i = 1 To .Rows.Count - 1
                ' Smith header rows (Sno 0) are coloured green across every column.
                If Trim(.Item(i, 0) & "") = "0" Then
                    For col = 0 To .Cols.Count - 1
                        .SetCellStyle(i, col, style10Ng)
                    Next col
                ElseIf Trim(.Item(i, 0) & "") = "10" And Trim(.Item(i, 1) & "") = "1" Then
                    For col = 0 To .Cols.Count - 1
                        .SetCellStyle(i, col, style10Nr)
                    Next col
                ElseIf Trim(.Item(i, 0) & "") = "9999" Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, style10Ny)
                    Next j
                ElseIf Trim(.Item(i, 0) & "") = "999" Then
                    For j = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, scph)
                    Next j
                End If
            Next i
        End With
        ' Reached only after binding and styling have finished, so ViewState marks a completed
        ' report.
        ViewState = True
        Msf.Focus()
        MsgBox("Process Finished")
    End Sub

    Private Sub ChkMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkMetal.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub ChkMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkMetal.KeyDown
        ' ChkMetal is the last filter, so Enter here moves straight to the OK button.
        If e.KeyCode = Keys.Enter Then
            Call CmdOK.Focus()
        End If
    End Sub
    Private Sub ChkMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkMetal.Leave
        Call BackColorSk(sender, 2)
    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub
End Class
