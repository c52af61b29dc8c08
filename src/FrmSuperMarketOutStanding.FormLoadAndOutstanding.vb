' Sets up and resets a supermarket outstanding-receipt entry form. On load it sizes the form,
' turns on key preview and fills the filter, collection-mode, bank, node, project, branch and
' cash-counter lists, with several choices depending on the trimmed, upper-cased company code.
' CmdAdd_Click prepares a new entry: it clears the fields and the shared E* values, reloads the
' party list, checks the date session, works out the next receipt number and rebuilds the grids
' and list columns. DateSessionValid reports through the shared DateValid flag, which CmdAdd_Click
' sets to False before the call and reads right after it. Exit and Ctrl+M only minimize the form
' and refresh the main form's view.
Imports System.Data.SqlClient.SqlException
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' F1 reloads the bank list. Enter moves focus to the next amount box, and which box that is
    ''' depends on the company code.
    ''' </summary>
    Private Sub CboBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBank.KeyDown
        If (e.KeyCode = Keys.F1) Then
            ' Banks whose Active flag is 'N', or whose account code is missing or zero, are left
            ' out. The list is ordered by bank name.
            CboBank = FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster with (nolock) where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 order by BankName", MainCon, "", 1)
        ElseIf (e.KeyCode = Keys.Enter) Then
            ' Companies in this group go to the TDS box. The second group goes to the discount
            ' box, and every other company goes to the others box.
            If UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRR51" Or UCase(Trim(compcode)) = "SRR52" Then
                TxtTDS.Focus()
            ElseIf UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "HEADS" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                TxtDiscount.Focus()
            Else
                TxtOthers.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the main form's view when this form closes, the same refresh that the exit button
    ''' triggers.
    ''' </summary>
    Private Sub FrmSuperMarketOutStanding_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        MainForm.ViewSet()
    End Sub

    Private Sub FrmSuperMarketOutStanding_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Keys.Control is compared for equality, so only Ctrl+M exits. Ctrl+Shift+M carries a
        ' different modifier value and is ignored.
        If e.KeyCode = Keys.M And e.Modifiers = Keys.Control Then
            CmdExit_Click(CmdExit, SKClick)
        End If
    End Sub

    Private Sub FrmSuperMarketOutStanding_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1020
        Me.Height = 730
        ' Key preview lets the form's KeyDown handler see Ctrl+M even while a child control has
        ' focus.
        Me.KeyPreview = True
        SkTimer.Enabled = True
        ' The project code is set to 4, and the project query below lists only projects with that
        ' code.
        SeleProjectCodeS = 4

        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
            DtpTranDate.Enabled = False
        End If
        If UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Then
            CHKCUSTOMER.Checked = False
        End If

        ' Only these companies get this filter list. All other companies keep the filter combo's
        ' existing items.
        If UCase(Trim(compcode)) = "SRR64" Or UCase(Trim(compcode)) = "SRR65" Or UCase(Trim(compcode)) = "SRR77" Or UCase(Trim(compcode)) = "SRR78" Or UCase(Trim(compcode)) = "SRR01" Then
            With CboFilter
                .Items.Clear()
                .Items.Add("NONE")
                .Items.Add("COLLECTED BY")
                .Items.Add("RECEIVED BY")
                .Items.Add("COMPUTERISED BY")
                .Items.Add("RECEIPT BOOK NO")
                .Items.Add("MANUAL RECEIPT NO")
                .Items.Add("FULL PAYMENT")
                .Items.Add("PART PAYMENT")
            End With
        End If
        With CboColl
            .Items.Clear()
            .Items.Add("CASH")
            .Items.Add("CREDITCARD")
            .Items.Add("CHEQUE")
            .Items.Add("CHIT")
            .Items.Add("ONLINE")
            .Items.Add("WORN OUT")
            ' The first item, CASH, is the default collection mode.
            .Text = .Items.Item(0)
        End With
        CboBank = FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster with (nolock) where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 order by BankName", MainCon, "", 1)

        ' The list holds the distinct node IDs from Cashcounter. When it has any items, the first
        ' one is selected.
        CboNode = FillComboBoxNormal(CboNode, "select distinct Node_ID from Cashcounter order by Node_Id", MainCon, "ALL")
        If CboNode.Items.Count > 0 Then
            CboNode.Text = CboNode.Items(0)
        End If
        CboPBranch.Items.Clear()
        Call CboPBranch.Items.Add("ALL")
        CboPBranch.Text = CboPBranch.Items(0)

        ' When no project matches the code, a message is shown but loading goes on.
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project with (nolock) where projectcode=" & SeleProjectCodeS & " Order By ProjectCode", MainCon, "")
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0)
        Else
            MsgBox("Project Name Empty")
        End If

        Dim ToolTip1 As New ToolTip()
        ToolTip1.SetToolTip(CboCashCounter, "Cash Counter Name")
        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRR18" Then
            ' These companies may work with several branches. The MULTYBRANCHCODE parameter text
            ' goes straight into the IN list, so "1,3" gives BranchCode in(1,3). A blank parameter
            ' falls back to Val(DefaultBranch). Other companies get only the branch of this node's
            ' active cash counter.
            CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
        Else
            CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(Node_ID) & "' and isnull(active,'')<>'N')", MainCon, "")
        End If

        ' Only active cash counters registered to this machine's Node_ID are offered.
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_ID) & "'", MainCon, "")
        ' Without a branch, loading stops here, before a cash counter is selected.
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
            Exit Sub
        End If
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
        End If
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private r As Integer = 0

    ''' <summary>
    ''' The form is minimized rather than closed, so its fields keep their values. The main form's
    ''' picture is shown again and its view refreshed.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub OutStanding()

    End Sub

    ''' <summary>
    ''' Reads the latest CurDate for project 4 through TranCon. A valid date sets both the date
    ''' picker and StrDate and marks DateValid True.
    ''' </summary>
    Private Sub DateSessionValid()
        Dim Rs As SqlDataReader
        Rs = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If Rs.Read Then
            ' Max returns one row even when no rows match, with a NULL value. A NULL date
            ' therefore lands in this branch, which sets DateValid to False and closes the form.
            If Trim(Rs!Dates & "") <> "" Then
                DtpTranDate.Value = Format(Rs!Dates, "dd/MMM/yyyy")
                StrDate = Format(Rs!Dates, "dd/MMM/yyyy")
                DateValid = True
            Else
                MsgBox("Date Session Failed")
                DateValid = False
                Me.Close()
            End If
        Else
            MsgBox("Date Session Failed")
            ' In this branch DateValid is left as it was. CmdAdd_Click sets it to False before the
            ' call, so the form is treated as invalid.
            Me.Close()
        End If
        Rs.Close()
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Dim Rs As SqlDataReader
        Dim ToolTip1 As ToolTip
        Dim rsPurchase As ADODB.Recordset
        ' Sets EntMode to 1 and resets the shared E* values and every entry box, so that no figure
        ' from the previous receipt carries over.
        EntMode = 1
        MsfSpecial.Visible = False
        EAmount = 0
        ERefNo = 0
        EReceiptNo = 0
        ERecIssNo = 0
        EYearControl = ""
        ERDate = ""
        EBillNo = ""
        TxtTotal.Text = ""
        TxtDiscount.Text = ""
        TxtTDS.Text = ""
        TxtOthers.Text = ""
        TxtToAmt.Text = ""
        TxtTotBal.Text = ""
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtAmount.Text = ""
        TxtBal.Text = ""
        TxtChqNo.Text = ""
        CboBank.Text = ""
        TxtCr.Text = ""
        TxtDr.Text = ""
        TxtRemarks.Text = ""
        TxtCardDet.Text = ""
        FrameView.Visible = False

        CmbParty.Text = ""
        If SeleProjectCodeS = 9 Then CHKCUSTOMER.Checked = True
        ' A customer is listed when at least one of their bills, with rows marked de='Y' excluded,
        ' has receipts ('R') minus other rows below zero. For example, a 500 issue against a 200
        ' receipt gives -300, so that customer appears.
        CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where Cuscode in(Select distinct CusCode from " & TRANDB & ".Dbo.outstanding where isnull(de,'')<>'Y' group by BillNo,CusCode having  sum(case when reciss='R' then Amount else -Amount End)<0) Order by CusName", MainCon, "", 1)
        ' Today's date is only a placeholder. DateSessionValid replaces it with the session date
        ' when one is found.
        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
        DateValid = False
        DateSessionValid()
        If DateValid = False Then
            Me.Close()
        End If
        DtpChqdate.Value = Now.ToString("dd/MMM/yyyy")

        rsPurchase = New ADODB.Recordset
        ' The receipt number starts at 1 and becomes the stored number plus one when a number
        ' exists. For example, a stored 41 gives 42, while a NULL keeps 1.
        TxtRecIssNo.Text = 1
        If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Then
            ' For these companies the number is kept per cash counter. The counter code is the
            ' text after the backtick in the combo, with single quotes doubled for SQL.
            rsPurchase = SKDATAADODB("Select * from CashCounter where cashcountercode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "'", ADOMainCon)
            ' BOF being false means the cash-counter query returned a row.
            If Not rsPurchase.BOF Then
                If rsPurchase.Fields("OutStandReceiptNo").Value IsNot DBNull.Value Then
                    TxtRecIssNo.Text = rsPurchase.Fields("OutStandReceiptNo").Value + 1
                End If
            End If
        Else
            ' For other companies the number is the highest OutStandReceiptNo across BControl in
            ' the transaction database.
            Rs = SKDATA("Select max(OutStandReceiptNo) OutStandReceiptNo from " & TRANDB & ".Dbo.BControl", MainCon)
            If Rs.Read Then
                If Rs!OutStandReceiptNo IsNot DBNull.Value Then
                    TxtRecIssNo.Text = Rs!OutStandReceiptNo + 1
                End If
            End If
        End If
        cls()
        Me.Width = 1020
        Me.Height = 730
        Me.KeyPreview = True

        ' The three grids are unbound and refreshed so that no rows from the previous entry stay
        ' visible.
        DataBal.DataSource = Nothing
        DataBal.Refresh()
        DataProduct.DataSource = Nothing
        DataProduct.Refresh()
        DataAll.DataSource = Nothing
        DataAll.Refresh()
        ToolTip1 = New ToolTip()
        ToolTip1.SetToolTip(CboCashCounter, "Cash Counter Name")
        ' Uses the same branch rules as on load, so a change to one branch query is also needed in
        ' the other.
        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRR18" Then
            CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
        Else
            CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(Node_ID) & "' and isnull(active,'')<>'N')", MainCon, "")
        End If

        Dim str_cash As String = ""
        str_cash = "select CashCounter Name,CashcounterCode Code,0 Sno from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_ID) & "'"
        ' The cash-counter list is refilled only when the combo is blank, so a counter already
        ' chosen stays selected.
        If CboCashCounter.Text = "" Then
            CboCashCounter = FillComboBox(CboCashCounter, str_cash, MainCon, "")
            If CboCashCounter.Items.Count > 0 Then
                CboCashCounter.Text = CboCashCounter.Items(0)
            Else
                MsgBox("Cash Counter Name Empty")
                Exit Sub
            End If
        End If
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            Exit Sub
        End If
        ' The PartyCode, Flag and R/I columns have zero width. They hold values without being
        ' shown.
        With LstAdd
            .Clear()
            .Columns.Add("Nos", 35, HorizontalAlignment.Right)
            .Columns.Add("PartyCode", 0, HorizontalAlignment.Right)
            .Columns.Add("Amount", 105, HorizontalAlignment.Right)
            .Columns.Add("Flag", 0, HorizontalAlignment.Right)
            .Columns.Add("R/I", 0, HorizontalAlignment.Right)
            .Columns.Add("Name", 100, HorizontalAlignment.Left)
            .Columns.Add("Remarks", 300, HorizontalAlignment.Left)
            .Columns.Add("ChqNo", 100, HorizontalAlignment.Left)
            .Columns.Add("ChqDate", 100, HorizontalAlignment.Left)
        End With
        ' The bill grid is emptied and focus moves to the party list, ready for the next entry.
        Msf.Clear()
        CmbParty.Focus()
    End Sub

End Class
