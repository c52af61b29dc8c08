' Sets up an exchange-entry form. On load it fills the metal, branch and cash-counter lists for
' this machine's Node_ID, then clicks the New option, which clears the entry fields, proposes the
' next voucher number and takes the bill date from the latest date session. The Enter key moves
' focus from bill date to party to metal to melting number, and F1 on the party box reloads it
' with exchanger customers. Focused boxes turn aqua through BackColorSk and go back to white when
' focus leaves. Calc derives issue weight, amount and pure weight from the weight, commission and
' purity boxes.
Imports System.Data.SqlClient

Partial Public Class FrmExchanging
    Inherits System.Windows.Forms.Form

    Private r As Integer = 0
    ''' <summary>
    ''' Activated runs after Load when the form first shows, so this 525 by 600 size replaces the
    ''' 1250 by 650 set in Load each time the form is activated.
    ''' </summary>
    Private Sub FrmExchanging_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = 525 : Me.Height = 600
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    Private Sub FrmExchanging_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub
    Private Sub FrmExchanging_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Before this form closes, the main form's picture is shown again and MainForm.ViewSet is
        ' called.
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub
    Private Sub FrmExchanging_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250 : Me.Height = 650
        CboMetal = conset.FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal Order by Name", MainCon, "")
        ' The branch list holds only the active branch tied to this node's active cash counter, so
        ' it normally has one entry, and rows with Active 'N' are left out.
        CboBranch = conset.FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(Node_ID) & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = conset.FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_ID) & "'", MainCon, "")
        ' If a list has any rows, its first entry is preselected so the form opens with a branch
        ' and counter already chosen.
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
        If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0)
        SkTimer.Enabled = True
        ' PerformClick raises the Click event, so RadioNew_Click resets the entry and numbers it
        ' before the user types anything.
        RadioNew.PerformClick()

    End Sub

    Public Sub New()
        InitializeComponent()
        ' Making MainForm the MDI parent opens this form inside the main window, and MainForm is
        ' shown here so that a parent window is there.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    Private Sub VisibleSep()
        For Each frm As Form In Application.OpenForms
            ' Forms are kept open when they are tagged "mainform" or have this form's Name, so
            ' another open instance of this form is also left unminimized.
            If Not (Trim(frm.Tag) = "mainform") And Not (Trim(frm.Name) = Me.Name) Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    Private Sub CboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then TxtMeltingNo.Focus()
    End Sub
    Private Sub CboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged
        ' Changing the metal clears every weight and amount box, so figures entered for the
        ' previous metal are not kept.
        cls()
    End Sub
    Private Sub cls()
        TxtAmount.Text = ""
        TxtCommAmt.Text = ""
        TxtCommPer.Text = ""
        TxtDiff.Text = ""
        TxtExchangedAmount.Text = ""
        TxtAppAmount.Text = ""
        TxtExChangedWt.Text = ""
        TxtIssueWt.Text = ""
        TxtMeltedWt.Text = ""
        TxtMeltingNo.Text = ""
        TxtOldPurity.Text = ""
        TxtPureWt.Text = ""
        TxtPurity.Text = ""
        TxtRate.Text = ""
        TxtMDWt.Text = ""
        TxtMDAmount.Text = ""
    End Sub

    ''' <summary>
    ''' Example: melted 10, diff 0.5, MD weight 0.2, commission amount 200, purity 91.6, commission
    ''' percent 1. The first issue weight is 9.500 and gives an amount of 200 × 9.5 / 1000 = 1.9,
    ''' which is rounded to 2 and shown as 2.00. The issue weight then becomes 10 − 0.7 = 9.300, and
    ''' the pure weight is (91.6 − 1) × 9.3 / 100, shown as 8.426. Steps 1 and 2 must stay before
    ''' step 3, because the amount leaves out the MD weight.
    ''' </summary>
    Private Sub Calc()
        TxtIssueWt.Text = Format((Val(TxtMeltedWt.Text) - Val(TxtDiff.Text)), "0.000")
        TxtAmount.Text = Format(Val(Format(Val(Val(TxtCommAmt.Text) * Val(TxtIssueWt.Text)) / 1000, "0")), "0.00")
        TxtIssueWt.Text = Format((Val(TxtMeltedWt.Text) - Val(Val(TxtDiff.Text) + Val(TxtMDWt.Text))), "0.000")
        TxtPureWt.Text = Format(((Val(TxtPurity.Text) - Val(TxtCommPer.Text)) * Val(TxtIssueWt.Text) / 100), "0.000")

    End Sub
    Private Sub RadioNew_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged

    End Sub

    Private Sub RadioNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        Dim rd As SqlDataReader
        cls()
        DtpBillDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        TxtRecIssNo.Text = 0
        ' The next voucher number is BControl.ExChangingNo plus one. If there is no row or the
        ' value is null, numbering starts at 1.
        rd = SKDATA("Select * from BControl", TranCon)
        If rd.Read Then
            If rd("ExChangingNo") IsNot DBNull.Value Then
                TxtRecIssNo.Text = Val(rd("ExChangingNo"))
            End If
        End If
        ' The reader is closed before the variable is reused for the date-session query.
        If rd.IsClosed = False Then rd.Close()
        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
        ' The bill date starts at ServerDate and is then replaced by the latest project 4 session
        ' date. A message appears when there is no such row or the date is empty.
        rd = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If rd.Read Then
            If Trim(rd("Dates") & "") <> "" Then
                DtpBillDate.Value = Format(rd("Dates"), "dd/MMM/yyyy")
            Else : MsgBox("Date Session Failed")
            End If
        Else : MsgBox("Date Session Failed")
        End If
        MsfShow.Visible = False
        DtpBillDate.Focus()
        ' The KeyDown handler is called directly with E1, so focus moves to CmbParty only if those
        ' arguments carry the Enter key.
        DtpBillDate_KeyDown(DtpBillDate, E1)
    End Sub

    Private Sub DtpBillDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpBillDate.KeyDown
        If e.KeyCode = Keys.Enter Then CmbParty.Focus()
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        Dim Rate As Double
        Dim Sql, Filter As String
        If e.KeyCode = Keys.Enter Then
            Dim Str() As String
            Filter = "" : Sql = ""
            ' Party entries take the form "Name`Code". The customer code is the Val of the text
            ' after the first backtick, so "ABC`125" gives 125. Text without a backtick is
            ' rejected.
            If Val(InStr(Trim(CmbParty.Text), "`")) <= 0 Then MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
            ' Opening balance nets receipts ('R') as positive and issues as negative, for both
            ' amount and pure weight, and skips rows with de 'Y'.
            MainForm.StrSql = New SqlCommand("select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and projectcode=4 and isnull(de,'')<>'Y' ", TranCon)
            ' The shared command's connection is closed if it is open and then reopened, so each
            ' query starts on a fresh open.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.Read Then
            End If
            ' Purchase balance depends on ConvertString. For amount, blank and 'WC' rows count
            ' receipts as positive, while 'WR' rows count issues as positive. For weight, issues
            ' on 'WC', 'WR' and 'CW' rows are divided by Rate and rounded to 3 places. Other codes
            ' add 0.
            MainForm.StrSql = New SqlCommand("select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Rate) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Rate) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Rate) & ",3) END)    else 0 End) Weight  from DPurchase where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "   and isnull(de,'')<>'Y' ", TranCon)
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.Read Then
            End If

            MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "", MainCon)
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            MainForm.RSS.Close()

            CboMetal.Focus()

        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the party list with customers in the EXCHANGER category that are not
            ' deleted in either table, sorted by name. Sending F4 then opens the drop-down.
            CmbParty = conset.FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(B.Category,'') = 'EXCHANGER' Order By B.CusName", TranCon, "", 1)
            SendKeys.Send("{F4}")
        End If
    End Sub

    ''' <summary>
    ''' The property is set late-bound, so any control with a backcolor works: 1 gives aqua for
    ''' focus, 2 gives a peach shade, and any other value gives white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.FromArgb(255, 224, 192)
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMeltingNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMeltingNo.Click

    End Sub

End Class
