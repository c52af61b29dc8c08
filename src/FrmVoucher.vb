Imports System.Data.SqlClient
' The accounts vouchers that the menu opens: cash and bank
' receipts and payments, advances, credit and debit notes, the GST journal and the outstanding
' payment and general receipt. Each is this screen with its own types, accounts and entry
' points (FrmReceipts, FrmPayments, ...). A voucher takes one account (cash, bank, party or
' ledger) against lines of ledgers and saves them into Collection through
' conset.SaveAccountsVoucher, as the contra and journal do; lines with a party also write the
' party's OutStanding row (conset.SaveVoucherOutstanding), which the outstanding screens read.
Partial Public Class FrmVoucher
    Inherits System.Windows.Forms.Form

    ' Set by each voucher screen: per type (CboType item) its entry point, bill number prefix,
    ' whether the lines are debited (the account credited) and the OutStanding RecIss of its
    ' party lines.
    Protected Types As String() = {""}
    Protected Entries As String() = {""}
    Protected Prefixes As String() = {""}
    Protected Reverses As Boolean() = {False}
    Protected OutRecIss As String() = {""}
    Protected Flag As String = "C"
    ' The lists: the voucher's account and the lines' ledgers (Name, Code), and whether a line
    ' carries a party (customer) and one of its pending bills; OutFlag is the party rows' Flag.
    Protected AccountSql As String = ""
    Protected LedgerSql As String = Heads("")
    Protected PartyLines As Boolean = False
    Protected BillLines As Boolean = False
    Protected OutFlag As String = ""
    Protected TaxAccount As Double = 0

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmVoucher_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        LblHead.Text = Me.Text
        CboType.Items.Clear()
        CboType.Items.AddRange(Types)
        CboType.Text = Types(0)
        CboType.Enabled = Types.Length > 1
        CboCashCounter = SKFillCombo(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id=@Node", MainCon, "", "@Node", Trim(Node_ID))
        If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0)
        Dim Codes As New List(Of Object)
        Dim InList As String = SKInList(Codes, "B", Array.ConvertAll(Split(IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))), ","), Function(B) Val(B)))
        CboBranch = SKFillCombo(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and BranchCode in(" & InList & ")", MainCon, "", Codes.ToArray)
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
        CboAccount = FillComboBox1(CboAccount, AccountSql, MainCon, "", 1)
        If CboAccount.Items.Count = 1 Then CboAccount.Text = CboAccount.Items(0)
        CboLedger = FillComboBox1(CboLedger, LedgerSql, MainCon, "", 1)
        LblParty.Visible = PartyLines : CboParty.Visible = PartyLines : CboBill.Visible = BillLines
        LblTaxPer.Visible = TaxAccount <> 0 : TxtTaxPer.Visible = TaxAccount <> 0
        DtpDate.Value = ServerDate
        Dim Day As DataTable = SKTable("select max(CurDate) from DateSession where ProjectCode=4", TranStr)
        If Not IsDBNull(Day.Rows(0)(0)) Then DtpDate.Value = CDate(Day.Rows(0)(0))
        Clear()
    End Sub

    ''' <summary>
    ''' The account heads (Name, Code) whose sub group is like Group ("" for all), as the contra
    ''' lists its cash and bank accounts.
    ''' </summary>
    Protected Shared Function Heads(ByVal Group As String) As String
        Return "Select CusName Name,CusCode Code From Customer where CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y'" &
            IIf(Group = "", "", " and (" & Group & ")") & ") and isnull(de,'')<>'Y' order by CusName"
    End Function

    ''' <summary>The code after the backtick of a list's text (0 when there is none).</summary>
    Protected Shared Function CodeOf(ByVal Box As ComboBox) As Double
        If InStr(Box.Text, "`") = 0 Then Return 0
        Return Val(Trim(Mid(Box.Text, InStr(Box.Text, "`") + 1)))
    End Function

    Private Sub Clear()
        With Msf
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 16
            .Item(0, 1) = "LEDGER" : .Item(0, 2) = "PARTY" : .Item(0, 6) = "REMARKS" : .Item(0, 7) = "AMOUNT" : .Item(0, 9) = "CHQ NO" : .Item(0, 10) = "CHQ DATE" : .Item(0, 15) = "BILL NO"
            For I As Integer = 0 To .Cols.Count - 1
                .Cols(I).Width = IIf(I = 1 Or I = 6, 220, IIf(I = 7 Or I = 9 Or I = 10 Or (I = 2 And PartyLines) Or (I = 15 And BillLines), 100, 0))
            Next
        End With
        TxtAmount.Text = "" : TxtRemarks.Text = "" : TxtChqNo.Text = "" : TxtTaxPer.Text = "" : TxtTotal.Text = ""
    End Sub

    ''' <summary>A party's pending bills: those whose receipts and issues do not cancel out.</summary>
    Protected Sub CboParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboParty.SelectedIndexChanged, CboParty.Leave
        If Not BillLines Then Exit Sub
        CboBill.Items.Clear()
        Using Con As New SqlConnection(TranStr)
            Con.Open()
            Dim Cmd As New SqlCommand("select BillNo from OutStanding where isnull(de,'')<>'Y' and CusCode=@Party group by BillNo having sum(case when RecIss='R' then Amount else -Amount end)<>0 order by BillNo", Con)
            Cmd.Parameters.AddWithValue("@Party", CodeOf(CboParty))
            Dim Rd As SqlDataReader = Cmd.ExecuteReader()
            While Rd.Read
                CboBill.Items.Add(Trim(Rd("BillNo") & ""))
            End While
            Rd.Close()
        End Using
        If CboBill.Items.Count > 0 Then CboBill.Text = CboBill.Items(0)
    End Sub

    ''' <summary>
    ''' A line as the voucher save reads it: ledger (1, code 11), party (2, code 12), remarks (6),
    ''' amount (7), cheque number and date (9, 10), the user as staff (13) and the bill (15). With
    ''' a GST rate, a second line carries the tax on the tax account.
    ''' </summary>
    Protected Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        If CodeOf(CboLedger) <= 0 Then MsgBox("Invalid Ledger") : CboLedger.Focus() : Exit Sub
        If Val(TxtAmount.Text) <= 0 Then MsgBox("Invalid Amount") : TxtAmount.Focus() : Exit Sub
        If PartyLines And CodeOf(CboParty) <= 0 Then MsgBox("Invalid Party") : CboParty.Focus() : Exit Sub
        If BillLines And Trim(CboBill.Text) = "" Then MsgBox("Invalid Bill") : CboBill.Focus() : Exit Sub
        AddLine(Trim(Mid(CboLedger.Text, 1, InStr(CboLedger.Text, "`") - 1)), CodeOf(CboLedger), Val(TxtAmount.Text))
        If Val(TxtTaxPer.Text) > 0 Then AddLine("GST " & Val(TxtTaxPer.Text) & "%", TaxAccount, Math.Round(Val(TxtAmount.Text) * Val(TxtTaxPer.Text) / 100, 2))
        TxtAmount.Text = "" : TxtRemarks.Text = "" : TxtChqNo.Text = "" : TxtTaxPer.Text = ""
        CboLedger.Focus()
    End Sub

    Private Sub AddLine(ByVal Name As String, ByVal Code As Double, ByVal Amount As Double)
        With Msf
            .Rows.Count = .Rows.Count + 1
            Dim R As Integer = .Rows.Count - 1
            .Item(R, 0) = R : .Item(R, 1) = Name : .Item(R, 11) = Code : .Item(R, 7) = Format(Amount, "0.00")
            .Item(R, 6) = Trim(TxtRemarks.Text) : .Item(R, 13) = Val(frmSKSUNMAIN.lblusercode.Text)
            If Trim(TxtChqNo.Text) <> "" Then .Item(R, 9) = Trim(TxtChqNo.Text) : .Item(R, 10) = Format(DtpChqDate.Value, "dd/MM/yyyy")
            If PartyLines Then .Item(R, 2) = Trim(Mid(CboParty.Text, 1, InStr(CboParty.Text, "`") - 1)) : .Item(R, 12) = CodeOf(CboParty)
            If BillLines Then .Item(R, 15) = Trim(CboBill.Text)
            Dim Total As Double = 0
            For I As Integer = 1 To .Rows.Count - 1
                Total += Val(.Item(I, 7) & "")
            Next
            TxtTotal.Text = Format(Total, "0.00")
        End With
    End Sub

    Protected Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim T As Integer = Math.Max(0, CboType.SelectedIndex)
        If CodeOf(CboAccount) <= 0 Then MsgBox("Invalid Account") : CboAccount.Focus() : Exit Sub
        If Val(TxtTotal.Text) <= 0 Then MsgBox("Invalid Amount") : CboLedger.Focus() : Exit Sub
        If CodeOf(CboBranch) <= 0 Then MsgBox("Invalid Branch") : Exit Sub
        For I As Integer = 1 To Msf.Rows.Count - 1
            If Val(Msf.Item(I, 11) & "") = CodeOf(CboAccount) Then MsgBox("Debit And Credit Account Same") : Exit Sub
        Next
        If DtpDate.Value.Date > MainForm.DtpFinancialYearToDate.Value.Date Or DtpDate.Value.Date < MainForm.DtpFinancialYearFrDate.Value.Date Then MsgBox("Mis Matching Financial Year") : Exit Sub
        If MsgBox("Do You Want Save " & TxtTotal.Text, MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        Dim No As Long = SaveAccountsVoucher(Entries(T), Prefixes(T), Msf, CodeOf(CboAccount), Trim(Mid(CboCashCounter.Text, InStr(CboCashCounter.Text, "`") + 1)),
                                             CInt(CodeOf(CboBranch)), DtpDate.Value, Nothing, Reverses(T), Flag)
        If No = 0 Then Exit Sub
        If PartyLines Then
            For I As Integer = 1 To Msf.Rows.Count - 1
                If Val(Msf.Item(I, 12) & "") > 0 Then SaveVoucherOutstanding(Entries(T), No, Msf.Item(I, 15) & "", Val(Msf.Item(I, 12) & ""), Val(Msf.Item(I, 11) & ""), Val(Msf.Item(I, 7) & ""), OutRecIss(T), OutFlag, Msf.Item(I, 6) & "")
            Next
        ElseIf OutRecIss(T) <> "" Then
            ' A note's party is the voucher's account, whose own ledger carries the note: one row of the whole amount.
            SaveVoucherOutstanding(Entries(T), No, "", CodeOf(CboAccount), CodeOf(CboAccount), Val(TxtTotal.Text), OutRecIss(T), OutFlag, Msf.Item(1, 6) & "")
        End If
        MsgBox("Voucher No : " & No)
        Clear()
    End Sub

    Protected Sub CmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClear.Click
        Clear()
    End Sub

    Protected Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub FrmVoucher_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
    End Sub

    ''' <summary>Enter moves on to the next field; F1 lists the ledgers or parties again.</summary>
    Protected Sub Field_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpDate.KeyDown, CboCashCounter.KeyDown, CboBranch.KeyDown, CboType.KeyDown, CboAccount.KeyDown, CboLedger.KeyDown, CboParty.KeyDown, CboBill.KeyDown, TxtAmount.KeyDown, TxtTaxPer.KeyDown, TxtRemarks.KeyDown, TxtChqNo.KeyDown, DtpChqDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        ElseIf e.KeyCode = Keys.F1 And sender Is CboLedger Then
            CboLedger = FillComboBox1(CboLedger, LedgerSql, MainCon, "", 1)
        ElseIf e.KeyCode = Keys.F1 And sender Is CboParty Then
            CboParty = FillComboBox1(CboParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' order by CusName", MainCon, "", 1)
        End If
    End Sub

    Private Sub Field_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter, CboBranch.Enter, CboType.Enter, CboAccount.Enter, CboLedger.Enter, CboParty.Enter, CboBill.Enter, TxtAmount.Enter, TxtTaxPer.Enter, TxtRemarks.Enter, TxtChqNo.Enter
        CType(sender, Control).BackColor = Color.Aqua
    End Sub

    Private Sub Field_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Leave, CboBranch.Leave, CboType.Leave, CboAccount.Leave, CboLedger.Leave, CboParty.Leave, CboBill.Leave, TxtAmount.Leave, TxtTaxPer.Leave, TxtRemarks.Leave, TxtChqNo.Leave
        CType(sender, Control).BackColor = Color.White
    End Sub
End Class
