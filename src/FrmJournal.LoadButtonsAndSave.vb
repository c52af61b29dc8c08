Partial Public Class FrmJournal
    Inherits System.Windows.Forms.Form

    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' The screen opens for a new voucher: the accounts project (4), the ledgers for the debit
    ''' account and the branches are loaded, then Cls sets the date and the grid.
    ''' </summary>
    Private Sub FrmJournal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.KeyPreview = True
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project with (nolock) where ProjectCode=4", MainCon, "")
        CboBank = FillComboBox1(CboBank, "Select CusName Name,CusCode Code From Customer where CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y' ) and isnull(de,'')<>'Y' order by CusName", MainCon, "", 1)
        CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", MainCon, "")
        ' The voucher's debit account is debited (DEBIT, the default) or credited (CREDIT); a
        ' voucher of a negative total shows as CREDIT when it is read back.
        CboTranType.Items.Clear()
        CboTranType.Items.Add("CREDIT")
        CboTranType.Items.Add("DEBIT")
        RadioNew.Checked = True
        Cls()
    End Sub

    Private Sub RadioNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        MsfShow.Visible = False
        Cls()
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        RadioNew.Checked = True
        RadioNew_Click(RadioNew, e)
    End Sub

    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        RadioShow.Checked = True
        RadioShow_Click(RadioShow, e)
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Enter (and the call from Cls with conset.E1, which stands for Enter) moves on to the
    ''' branch, or the debit account when the branch is set; F1 lists every active counter.
    ''' </summary>
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e Is Nothing OrElse e.KeyCode = Keys.Enter Then
            If CboBranch.Items.Count > 0 And Trim(CboBranch.Text) = "" Then CboBranch.Text = CboBranch.Items(0)
            CboBank.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' order by Name", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0)
        End If
    End Sub

    ''' <summary>
    ''' Saves the checked voucher (Collection rows of entry point JOURNAL, see
    ''' conset.SaveAccountsVoucher); in modify mode the voucher picked in the Show list is replaced.
    ''' </summary>
    Private Sub SAV()
        If MsgBox(IIf(RadioModify.Checked, "Do You Want Modify Changes", "Do You Want Save"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, "T.Anand") <> MsgBoxResult.Yes Then Exit Sub
        If Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) = "" Then MsgBox("Fill CashCounter") : CboCashCounter.Focus() : Exit Sub
        Dim Branch As Integer = CInt(Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
        If Branch = 0 Then Branch = CInt(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))))
        Dim ModifyRow As C1.Win.C1FlexGrid.C1FlexGrid = Nothing
        If RadioModify.Checked And MsfShow.Rows.Count > 1 And MsfShow.Row > 0 Then ModifyRow = MsfShow
        Dim No As Long = SaveAccountsVoucher("JOURNAL", "JOU", Msf, Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1))),
                                             Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), Branch, DtpDate.Value, ModifyRow, CboTranType.Text = CboTranType.Items(0))
        If No = 0 Then Exit Sub
        TxtRecIssNo.Text = No
        MsgBox("Saved Journal No : " & No, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "T.Anand")
        RadioNew.Checked = True
        MsfShow.Visible = False
        Cls()
    End Sub

    ''' <summary>Closes the screen when no date session was found (Cls sets DateValid).</summary>
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If DateValid = False Then Me.Close()
    End Sub

    ''' <summary>
    ''' The account picker (MsfSaProduct, filled by FillAc): Enter puts the highlighted ledger on
    ''' the current line (name in column 1, code in 11) and moves on, to the customer ID for the
    ''' customer account and to the staff otherwise; Escape closes it.
    ''' </summary>
    Private Sub MsfSaProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSaProduct.KeyDown
        If e.KeyCode = Keys.Escape Then MsfSaProduct.Visible = False : Exit Sub
        If e.KeyCode = Keys.Enter Then
            If MsfSaProduct.Row < 1 Then Exit Sub
            Msf.Item(Msf.Row, 1) = MsfSaProduct.Item(MsfSaProduct.Row, 1) & ""
            Msf.Item(Msf.Row, 11) = Val(MsfSaProduct.Item(MsfSaProduct.Row, 3) & "")
            MsfSaProduct.Visible = False
            Msf.Col = IIf(Val(Msf.Item(Msf.Row, 11) & "") = 547.00004, 2, 5)
            Msf.Focus()
        End If
    End Sub

    Private Sub CboSASubName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.Click
        FillAc()
    End Sub

    Private Sub CboSASubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSASubName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfSaProduct.Visible = True Then MsfSaProduct_KeyDown(MsfSaProduct, e)
        ElseIf e.KeyCode = Keys.Down Then
            If MsfSaProduct.Visible = True Then MsfSaProduct.Focus()
        End If
    End Sub

    Private Sub CboSASubName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboSASubName.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(27) Then Exit Sub
        If MsfSaProduct.Visible = False Then FillAc()
    End Sub

    ''' <summary>Typing selects the first ledger whose name starts with the text (any case).</summary>
    Private Sub CboSASubName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.TextChanged
        If Trim(CboSASubName.Text) <> "" And MsfSaProduct.Visible = True Then
            With MsfSaProduct
                For i As Integer = 1 To .Rows.Count - 1
                    If UCase(CboSASubName.Text) = UCase(Mid(Trim(.Item(i, 1) & ""), 1, Len(CboSASubName.Text))) Then .Row = i : .Col = 1 : Exit For
                Next
            End With
        End If
    End Sub
End Class
