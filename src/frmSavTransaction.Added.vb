Imports System.Data.SqlClient
Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A new entry: the branch, this workstation's counters and the schemes, the session date and
    ''' its rates, an empty queue and the operator of the main window (as the new-savings screen
    ''' starts an entry).
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        EntMode = 1
        Msf.Visible = False
        DataGrid.Visible = False
        CboBranch = SKFillCombo(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode=@CompCode)", MainCon, "", "@CompCode", Trim(compcode))
        CboCashCounter = SKFillCombo(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id=@Node_ID", MainCon, "", "@Node_ID", Trim(Node_ID))
        CboScheme = FillComboBox(CboScheme, "select SchemeName Name,SchemeCode Code from Scheme where isnull(Active,'')<>'N' order by isnull(SchemeOrder,0),SchemeName", MainCon, "")
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
        If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0)
        Dim Rs As SqlDataReader = SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=1", TranCon)
        If Rs.Read AndAlso Trim(Rs("Dates") & "") <> "" Then
            DtpRecDate.Value = Format(Rs("Dates"), "dd/MMM/yyyy")
        Else
            MsgBox("Date Session Failed")
        End If
        Rs.Close()
        TxtGRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G")
        TxtSRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S")
        LstView.Items.Clear()
        LstAdd.Items.Clear()
        emp1()
        cls()
        lblUserName.Text = frmSKSUNMAIN.LBLUSERNAME.Text
        lblUserCode.Text = frmSKSUNMAIN.lblusercode.Text
        PanelSavMast.Enabled = Val(lblUserCode.Text) <> 0
        DtpRecDate.Enabled = SKAccess("SK2", Val(lblUserCode.Text))
        If PanelSavMast.Enabled Then CboCashCounter.Focus() Else TxtOper_Pass.Focus()
    End Sub

    ''' <summary>Empties the receipt fields and the account shown, for the next savings number.</summary>
    Private Sub cls()
        CboSavNo.Text = "" : TxtAmount.Text = "" : TxtWeight.Text = "" : TxtNo_Ins.Text = "" : TxtRemarks.Text = ""
        TxtChDDNo.Text = "" : TxtCash.Text = "" : TxtManualRecNo.Text = "" : Txtmonths.Text = ""
        TxtTotIns.Text = "" : TxtTotAmount.Text = "" : TxtTotWeight.Text = ""
        lblMaturityDates.Text = "" : lblgiftIssueDates.Text = ""
        tcuscode = 0 : CustomerName = "" : MobileNo = ""
        cusflx.Clear()
        DataProduct.DataSource = Nothing
        RadioCash.Checked = True
    End Sub

    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) = "" Then MsgBox("Please Fill CashCounter") : Exit Sub
            If SchemeSelect Then CboScheme.Focus() Else CboSavNo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' With schemes picked by hand (SCHEMESELECT), Enter lists the scheme's open accounts of the
    ''' branch, as the gift issue lists them.
    ''' </summary>
    Private Sub CboScheme_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboScheme.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        If Trim(CboScheme.Text) = "" Then MsgBox("Please Fill Scheme") : Exit Sub
        Dim Rs As SqlDataReader = SKReader("select SavNo from SavMaster where schemecode=@SchemeCode and Branch=@Branch and isnull(closed,'')<>'Y' and isnull(de,'')<>'Y' order by SavNo", TranCon, "@SchemeCode", Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), "@Branch", Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        CboSavNo.Items.Clear()
        While Rs.Read
            CboSavNo.Items.Add(Trim(Rs("SavNo") & ""))
        End While
        Rs.Close()
        If CboSavNo.Items.Count = 0 Then MsgBox("No Savings Found") : Exit Sub
        CboSavNo.Focus()
    End Sub

    Private Sub cmdPwdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPwdClear.Click
        TxtOper_Pass.Text = ""
        lblUserName.Text = ""
        lblUserCode.Text = ""
        DtpRecDate.Enabled = False
        PanelSavMast.Enabled = False
    End Sub

    ''' <summary>
    ''' The receipts of the branch between the dates (savings code rows), in the grid that the
    ''' print (D), delete and Excel keys and the double click read by column name.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        savCode = Val(SKPARAMCONTROL("SAVINGSCODE", "ParamLong"))
        If savCode = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Sub
        Dim Da As New SqlDataAdapter("select D.SavNo,D.RecDate,D.RecIssNo,D.No_Ins,D.Amount,D.Weight,D.Rate,D.Flag,D.Remarks," &
            "(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) CusName,D.CashCounterCode,D.RefNo,D.YearControl,D.Branch" &
            " from SavTran D where isnull(D.de,'')<>'Y' and D.RecIss='R' and D.CusCode=@SavCode and D.Branch=@Branch and D.RecDate between @FrDate and @ToDate order by D.RecDate,D.RecIssNo", TranStr)
        Da.SelectCommand.Parameters.AddWithValue("@SavCode", savCode)
        Da.SelectCommand.Parameters.AddWithValue("@Branch", CInt(Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
        Da.SelectCommand.Parameters.AddWithValue("@FrDate", DtpFrDate.Value.Date)
        Da.SelectCommand.Parameters.AddWithValue("@ToDate", DtpToDate.Value.Date)
        Dim Dt As New DataTable
        Da.Fill(Dt)
        If Dt.Rows.Count = 0 Then MsgBox("No Records Found") : Exit Sub
        EntMode = 3
        With Msf
            .DataSource = Dt
            .Visible = True
            .BringToFront()
            .Focus()
        End With
    End Sub

    ''' <summary>The queued receipts (LstView), then a new entry.</summary>
    Private Sub SaveTran()
        Dim RecIssNo As Long = SaveSavingsReceipts(LstView, 23, 27, 28, 31, 20, Val(Mid(CboManualAgentName.Text, InStr(CboManualAgentName.Text, "`") + 1)), Val(lblUserCode.Text))
        If RecIssNo = 0 Then Exit Sub
        MsgBox("Receipt No : " & RecIssNo)
        cls()
        CboSavNo.Focus()
    End Sub

    ' The 80-column receipt print: empty, as the closing screen's is.
    Private Sub Print()
    End Sub

    ' ---- The handlers the screen's controls had lost ----

    Private Sub Field_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter, CboCashCounter.Enter, CboScheme.Enter, DataProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOper_Pass_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>A list drops open as soon as it has the focus.</summary>
    Private Sub Field_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.GotFocus, CboCashCounter.GotFocus, CboScheme.GotFocus
        SendKeys.Send("{f4}")
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboBranch.Text) = "" Then MsgBox("Please Fill BranchName") Else CboCashCounter.Focus()
        End If
    End Sub

    ''' <summary>Escape on the account's instalments goes back to the savings number.</summary>
    Private Sub DataProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataProduct.KeyDown
        If e.KeyCode = Keys.Escape Then CboSavNo.Focus()
    End Sub

    ''' <summary>The printer's test line (F3 on the bank charges), else the passbook's instalment lines.</summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        If TestPrint Then
            e.Graphics.DrawString("TEST PRINT " & Format(Now, "dd/MMM/yyyy HH:mm"), New Font("Courier New", 10), Brushes.Black, e.MarginBounds.Left, e.MarginBounds.Top)
        Else
            Currow = SavingsPassbookLines(e, DataProduct, Currow, StrTotAmt, StrTotWt)
        End If
    End Sub

End Class
