' Prepares the internal transfer form for a new entry and handles keyboard and focus events on the
' amount box. CmdAdd_Click clears the per-entry fields and text boxes, loads the branch and cash
' counter lists, works out the next issue number and rebuilds the entry list's columns. Pressing
' Enter in the amount box rebuilds that list, calls calc and checks the running total against the
' balance before moving focus on. BackColorSk highlights whichever box has focus. SkCheck
' normalizes a box's text by pattern and reports whether the text was accepted through the shared
' SkChk flag.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Per-entry values that CmdAdd_Click resets to zero or empty before each new entry.
    ''' </summary>
    Dim ERefNo As Double
    Dim ERecIssNo, EAmount As Double
    Dim EYearControl As String
    Dim ERDate As String
    Dim EBillNo As String
    ''' <summary>
    ''' Set only by SkCheck: it starts False on every call and turns True once the text is accepted,
    ''' so callers must read it straight after calling SkCheck.
    ''' </summary>
    Dim SkChk As Boolean
    Dim EntMode As Integer
    Dim EReceiptNo As Long

    Friend WithEvents TxtTotDr As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotCr As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotBal As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotal As System.Windows.Forms.TextBox
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents DtpChqdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtChqNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents TxtToAmt As System.Windows.Forms.TextBox

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        EntMode = 1 : MsfSpecial.Visible = False
        ' Clears the previous entry's values so nothing carries over into the new entry.
        EAmount = 0 : ERefNo = 0 : EReceiptNo = 0 : ERecIssNo = 0 : EYearControl = "" : ERDate = "" : EBillNo = ""
        TxtTotal.Text = "" : TxtDiscount.Text = "" : TxtTDS.Text = "" : TxtOthers.Text = "" : TxtToAmt.Text = "" : TxtTotBal.Text = "" : TxtTotCr.Text = "" : TxtTotDr.Text = ""
        TxtAmount.Text = "" : TxtBal.Text = "" : TxtChqNo.Text = "" : CboBank.Text = "" : TxtCr.Text = "" : TxtDr.Text = ""
        TxtRemarks.Text = "" : FrameView.Visible = False : CmbParty.Text = ""
        ' When the selected project code is 9, the customer box starts out checked.
        If SeleProjectCodeS = 9 Then CHKCUSTOMER.Checked = True
        ' DateValid is cleared before DateSessionValid runs so that a stale True cannot pass the
        ' check; the form is closed when the date is rejected.
        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy") : DateValid = False : DateSessionValid() : If DateValid = False Then Me.Close()
        DtpChqdate.Value = Now.ToString("dd/MMM/yyyy")
        ' The issue number defaults to 1 and is replaced below only when a stored number is found.
        TxtRecIssNo.Text = 1

        ' cls rebuilds the LstChit columns and empties the amount and cheque number boxes.
        cls()
        Me.Width = 1020 : Me.Height = 730
        Me.KeyPreview = True
        DataBal.DataSource = Nothing : DataBal.Refresh()
        DataProduct.DataSource = Nothing : DataProduct.Refresh()
        DataAll.DataSource = Nothing : DataAll.Refresh()
        Dim TipBox As New ToolTip
        TipBox.SetToolTip(CboCashCounter, "Cash Counter Name")
#Region " Combo Filling "
        ' For this listed set of company codes, the branch list covers every code in the
        ' MULTYBRANCHCODE parameter text, or only the default branch when that text is empty.
        ' Otherwise it holds just the branch linked to this node's active cash counter. Quotes in
        ' Node_ID are doubled before the value goes into the SQL.
        If UCase(Trim(COMPCODE)) = "SRR09" Or UCase(Trim(COMPCODE)) = "SRR15" Or UCase(Trim(COMPCODE)) = "SRR20" Or UCase(Trim(COMPCODE)) = "SRR21" Or UCase(Trim(COMPCODE)) = "SRR22" Or UCase(Trim(COMPCODE)) = "SRR23" Or UCase(Trim(COMPCODE)) = "SRR72" Or UCase(Trim(COMPCODE)) = "SRR18" Then
            CboBranch = FillComboBox1(CboBranch, ("Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") "), MainCon, "", 1)
        Else
            CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_ID), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        End If

        ' The destination branch list is filled only while it is empty, so later Add clicks keep
        ' its existing items.
        If CboBranchTo.Items.Count <= 0 Then
            CboBranchTo = FillComboBox(CboBranchTo, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_ID), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        End If

        Dim cArr As String = ""
        cArr = "select CashCounter Name,CashcounterCode Code,0 Sno from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_ID), "'", "''") & "'"
        ' The cash counter list is loaded only when its text is blank. If the query returns no
        ' rows, the user is told and setup stops, which leaves the branch selection and list
        ' columns below unset.
        If CboCashCounter.Text = "" Then
            CboCashCounter = FillComboBox(CboCashCounter, cArr, MainCon, "") : If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0) Else MsgBox("Cash Counter Name Empty") : Exit Sub
        End If

        Dim Resu As New ADODB.Recordset
        ' For these company codes, the next number is the selected cash counter's own stored value
        ' plus one, read from the code after the backtick in the combo text. All other companies
        ' take the maximum stored value in BControl plus one. For example, a stored 41 gives 42,
        ' while a NULL leaves the default of 1.
        If UCase(Trim(COMPCODE)) = "GIRIS" Or UCase(Trim(COMPCODE)) = "YERCD" Or UCase(Trim(COMPCODE)) = "SRR59" Or UCase(Trim(COMPCODE)) = "SRR60" Or UCase(Trim(COMPCODE)) = "SRR73" Or UCase(Trim(COMPCODE)) = "SRR50" Or UCase(Trim(COMPCODE)) = "SRR75" Or UCase(Trim(COMPCODE)) = "SRR49" Or UCase(Trim(COMPCODE)) = "SRR68" Or UCase(Trim(COMPCODE)) = "HEADS" Then
            Resu = SKDATAADODB("Select * from CashCounter where cashcountercode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "'", ADOMainCon)
            If Resu.BOF = False Then
                If Not IsDBNull(Resu.Fields("OutStandTransferIssueNo").Value) Then TxtRecIssNo.Text = Resu.Fields("OutStandTransferIssueNo").Value + 1
            End If
        Else
            Dim RsTemp As SqlDataReader = SKDATA("Select max(OutStandTransferIssueNo) OutStandTransferIssueNo from " & TRANDB & ".Dbo.BControl", MainCon)
            If RsTemp.Read Then
                If Not IsDBNull(RsTemp("OutStandTransferIssueNo")) Then TxtRecIssNo.Text = RsTemp("OutStandTransferIssueNo") + 1
            End If
        End If

        ' The first listed branch is selected; an empty list stops the setup.
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty") : Exit Sub
        End If
        ' PartyCode, Flag and R/I have zero width, so they hold values for each row without being
        ' shown.
        With LstAdd : .Clear()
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
#End Region
        With Msf : .Clear() : End With

        CboColl.Focus()
    End Sub
    ''' <summary>
    ''' Str is late bound, so any control that has a BackColor works: pattern 1 turns it aqua and
    ''' any other value turns it white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' Pattern 0 requires text and uppercases it. Patterns 1 and 2 format the text to two or three
    ''' decimals and accept zero only if the user answers Yes, where No is the default button.
    ''' Patterns 3 to 7 always accept after formatting or uppercasing. Any other pattern leaves
    ''' SkChk False. For example, "12.5" with pattern 1 becomes "12.50".
    ''' </summary>
    Sub SkCheck(ByVal Str As Object, ByVal Pattern As Integer)
        SkChk = False
        If Pattern = 0 Then
            If Trim(Str.Text) = "" Then
                MsgBox("Don't Allow Empty") : Exit Sub
            Else : Str.text = UCase(Trim(Str.text)) : SkChk = True
            End If
        ElseIf Pattern = 1 Then
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.00")
                If MsgBox("                 Allow Zero", vbYesNo + vbDefaultButton2, "R.Mohan") = vbYes Then SkChk = True
            Else : Str.text = Format(Val(Str.text), "0.00") : SkChk = True
            End If
        ElseIf Pattern = 2 Then
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.000")
                If MsgBox("                 Allow Zero", vbYesNo + vbDefaultButton2, "R.Mohan") = vbYes Then SkChk = True
            Else : Str.text = Format(Val(Str.text), "0.000") : SkChk = True
            End If
        ElseIf Pattern = 3 Then
            Str.text = Format(Val(Str.text), "0") : SkChk = True
        ElseIf Pattern = 4 Then : Str.text = UCase(Trim(Str.text)) : SkChk = True
        ElseIf Pattern = 5 Then : Str.text = Format(Val(Str.text), "0.0") : SkChk = True
        ElseIf Pattern = 6 Then : Str.text = Format(Val(Str.text), "0.00") : SkChk = True
        ElseIf Pattern = 7 Then : Str.text = Format(Val(Str.text), "0.000") : SkChk = True
        End If
    End Sub
    Private Sub TxtAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Clearing the list view also drops its columns, so they are added again each time.
    ''' </summary>
    Sub cls()
        LstChit.Clear() : TxtAmount.Text = "" : TxtChqNo.Text = ""
        With LstChit
            .Clear()
            .Columns.Add("Nos", 35, HorizontalAlignment.Right)
            .Columns.Add("SavNo", 110, HorizontalAlignment.Left)
            .Columns.Add("TotAmt", 90, HorizontalAlignment.Right)
            .Columns.Add("F", 20, HorizontalAlignment.Left)
            .Columns.Add("Bonus", 110, HorizontalAlignment.Left)
            .Columns.Add("Amount", 80, HorizontalAlignment.Left)
            .Columns.Add("Scheme", 75, HorizontalAlignment.Right)
            .Columns.Add("SchemeCode", 75, HorizontalAlignment.Right)
            .Columns.Add("AccCode", 75, HorizontalAlignment.Right)
            .Columns.Add("", 75, HorizontalAlignment.Right)
            .Columns.Add("Flag", 50, HorizontalAlignment.Right)
            .Columns.Add("DiffAmt", 50, HorizontalAlignment.Right)

        End With
    End Sub
    ''' <summary>
    ''' Key code 13 is Enter; for any other key the event is marked handled.
    ''' </summary>
    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        If e.KeyCode = 13 Then
            ' Clearing LstAdd removes its rows and columns, so the columns are rebuilt before calc
            ' refreshes the totals.
            With LstAdd : .Clear()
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
            Call calc()


            ' Asks for confirmation when total plus amount plus balance comes out positive. For
            ' example, a total of 0, an amount of 600 and a balance of -500 give 100, and the
            ' message shows 500. Answering No keeps focus in the amount box.
            If Val(Val(TxtTotal.Text) + Val(TxtAmount.Text)) + Val(TxtTotBal.Text) > 0 Then
                If MsgBox("Amount Not Exceed " & Val(TxtTotBal.Text) * -1 & " Are You Allow", vbYesNo + vbDefaultButton2, "R.Mohan") = vbNo Then Exit Sub
            End If
            CboBranchTo.Focus()
            ' A zero amount sends focus to the Msf grid instead of the destination branch.
            If Val(TxtAmount.Text) = 0 Then Msf.Focus()
        Else
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Every character is marked handled, so typing never changes this box's text.
    ''' </summary>
    Private Sub TxtAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAmount.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Leave
        Call BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' These two handlers have no Handles clause; when called, they give the same focus
    ''' highlighting as the amount box.
    ''' </summary>
    Private Sub TxtBalamount_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtBalamount_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Call BackColorSk(sender, 0)
    End Sub
End Class
