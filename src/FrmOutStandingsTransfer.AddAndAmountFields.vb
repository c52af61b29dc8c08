' Handles adding outstanding-transfer entries on this form. The Add command clears the entry state
' and input boxes and checks the session date. It then sets the next transfer issue number, from
' either the cash counter row or the highest number in BControl, fills the branch and cash counter
' lists, and rebuilds the LstAdd and LstChit columns. Typed characters in the amount box are
' suppressed; pressing Enter there rebuilds LstAdd, runs calc and checks the totals against the
' balance before moving focus. SkCheck returns nothing and reports its outcome in SkChk, so
' callers must read that field straight after calling it.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The E-prefixed fields hold values for the entry being edited; CmdAdd_Click resets them all
    ''' to zero or empty strings.
    ''' </summary>
    Dim ERefNo As Double
    Dim ERecIssNo As Double
    Dim EAmount As Double
    Dim EYearControl As String
    Dim ERDate As String
    Dim EBillNo As String
    ''' <summary>
    ''' Output flag of SkCheck, reset to False at the start of each call and set True only when the
    ''' value is accepted.
    ''' </summary>
    Dim SkChk As Boolean
    ''' <summary>
    ''' Set to 1 by CmdAdd_Click to mark the form as being in add mode.
    ''' </summary>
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
        FrameView.Visible = False
        CmbParty.Text = ""
        If SeleProjectCodeS = 9 Then
            CHKCUSTOMER.Checked = True
        End If
        ' The date goes through a day-only string, so the picker gets today at midnight with no
        ' time part.
        DtpTranDate.Value = Now.ToString("dd/MMM/yyyy")
        ' DateValid is cleared first so that only DateSessionValid can set it True; if it stays
        ' False the form closes and nothing below runs.
        DateValid = False
        Call DateSessionValid()
        If DateValid = False Then
            ' Close does not leave this Sub by itself, so Exit Sub follows it.
            Me.Close()
            Exit Sub
        End If
        DtpChqdate.Value = Now.ToString("dd/MMM/yyyy")
        Dim Recor As New ADODB.Recordset
        TxtRecIssNo.Text = 1
        ' These company codes take the next issue number from the selected cash counter's row; all
        ' other companies use the highest number in BControl of the TRANDB database.
        If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Then
            ' The cash counter code is the text after the first backtick in the combo text; with
            ' no backtick InStr gives 0 and the whole text is used. Single quotes are doubled
            ' before the code goes into the SQL.
            Recor = SKDATAADODB("Select * from CashCounter where cashcountercode='" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "'", ADOMainCon)
            ' BOF is False only when the query returned a row. With no row or a null column,
            ' TxtRecIssNo keeps the default of 1 set above.
            If Recor.BOF = False Then
                If IsDBNull(Recor.Fields("OutStandTransferIssueNo").Value) = False Then
                    ' For example, a stored value of 41 shows 42 as the new issue number.
                    TxtRecIssNo.Text = Recor.Fields("OutStandTransferIssueNo").Value + 1
                End If
            End If
        Else
            Dim ResultTrans As SqlDataReader
            ' MAX always returns one row, so Read is True even on an empty table; the null check
            ' below keeps the default of 1 in that case.
            ResultTrans = SKDATA("Select max(OutStandTransferIssueNo) OutStandTransferIssueNo from " & TRANDB & ".Dbo.BControl", MainCon)
            If ResultTrans.Read = True Then
                If IsDBNull(ResultTrans("OutStandTransferIssueNo")) = False Then
                    TxtRecIssNo.Text = ResultTrans("OutStandTransferIssueNo") + 1
                End If
            End If
        End If
        Call cls()
        ' KeyPreview lets the form see key presses before the focused control does.
        Me.Width = 1020 : Me.Height = 730 : Me.KeyPreview = True
        ' Detaching the data sources empties these grids of any earlier results.
        DataBal.DataSource = Nothing : DataBal.Refresh()
        DataProduct.DataSource = Nothing : DataProduct.Refresh()
        DataAll.DataSource = Nothing : DataAll.Refresh()
        Dim ToolTip1 As New ToolTip : ToolTip1.SetToolTip(CboCashCounter, "Cash Counter Name")

        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRR18" Then
            ' These companies may list several branches. When the MULTYBRANCHCODE parameter text
            ' is blank, the IN list holds only Val(DefaultBranch); otherwise the parameter text
            ' goes into the IN list as it is.
            CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
        Else
            CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(Node_ID) & "' and isnull(active,'')<>'N')", MainCon, "")
        End If


        ' The destination branch list is filled only once, so repeated Add clicks keep its items
        ' and the current selection.
        If CboBranchTo.Items.Count <= 0 Then
            CboBranchTo = FillComboBox(CboBranchTo, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Trim(Node_ID) & "' and isnull(active,'')<>'N')", MainCon, "")
        End If

        Dim BrName As String
        BrName = ""
        BrName = "select CashCounter Name,CashcounterCode Code,0 Sno from CashCounter where isnull(Active,'')<>'N' and node_id='" & Trim(Node_ID) & "'"
        ' The cash counter list is loaded and its first entry picked only when nothing is selected
        ' yet. An earlier choice survives Add and also drives the issue-number lookup above.
        If CboCashCounter.Text = "" Then
            CboCashCounter = FillComboBox(CboCashCounter, BrName, MainCon, "")
            If CboCashCounter.Items.Count > 0 Then
                CboCashCounter.Text = CboCashCounter.Items.Item(0)
            Else
                MsgBox("Cash Counter Name Empty")
                ' Leaving here skips the LstAdd column setup and the Msf clear below.
                Exit Sub
            End If
        End If
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items.Item(0)
        Else
            MsgBox("Branch Name Empty")
            Exit Sub
        End If
        ' ListView.Clear removes columns as well as rows, so the layout is rebuilt. Zero-width
        ' columns keep PartyCode, Flag and R/I as hidden sub-item values, so the column order
        ' fixes each value's sub-item index.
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
        Msf.Clear()
        CboColl.Focus()
    End Sub

    ''' <summary>
    ''' Any control with a BackColor property can be passed, since it is accessed late-bound;
    ''' pattern 1 highlights it and any other value restores white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' Pattern picks the rule. 0 requires non-blank text and upper-cases it. 1 and 2 format to two
    ''' and three decimals, and a zero value is accepted only if the user answers Yes, with No as
    ''' the default. 3 to 7 format or upper-case the text and always accept it. Any other pattern
    ''' leaves SkChk False.
    ''' </summary>
    Public Sub SkCheck(ByVal Str As Object, ByVal Pattern As Integer)
        SkChk = False
        If Pattern = 0 Then
            If Trim(Str.Text) = "" Then
                MsgBox("Don't Allow Empty")
            Else
                Str.text = UCase(Trim(Str.text))
                SkChk = True
            End If
        ElseIf Pattern = 1 Then
            ' Val reads the leading number and returns 0 for non-numeric text, so "abc" gets the
            ' zero prompt; "12.5" becomes "12.50" and is accepted.
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.00")
                If MsgBox("                 Allow Zero", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "K.Anand") = MsgBoxResult.Yes Then
                    SkChk = True
                End If
            Else
                Str.text = Format(Val(Str.text), "0.00")
                SkChk = True
            End If
        ElseIf Pattern = 2 Then
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.000")
                If MsgBox("                 Allow Zero", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "K.Anand") = MsgBoxResult.Yes Then
                    SkChk = True
                End If
            Else
                Str.text = Format(Val(Str.text), "0.000")
                SkChk = True
            End If
        ElseIf Pattern = 3 Then
            Str.text = Format(Val(Str.text), "0")
            SkChk = True
        ElseIf Pattern = 4 Then
            Str.text = UCase(Trim(Str.text))
            SkChk = True
        ElseIf Pattern = 5 Then
            Str.text = Format(Val(Str.text), "0.0")
            SkChk = True
        ElseIf Pattern = 6 Then
            Str.text = Format(Val(Str.text), "0.00")
            SkChk = True
        ElseIf Pattern = 7 Then
            Str.text = Format(Val(Str.text), "0.000")
            SkChk = True
        End If
    End Sub

    Private Sub TxtAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Empties the amount and cheque number boxes and rebuilds LstChit with its twelve columns,
    ''' discarding any rows it held.
    ''' </summary>
    Public Sub cls()
        LstChit.Clear()
        TxtAmount.Text = ""
        TxtChqNo.Text = ""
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

    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        ' Any key other than Enter is marked handled; together with the KeyPress handler this
        ' stops typing into the box.
        If e.KeyCode = Keys.Enter Then
            ' Pressing Enter discards every row already in LstAdd before the totals are
            ' recalculated.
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
            Call calc()
            ' The prompt appears when total plus amount plus TxtTotBal is above zero. For example,
            ' total 0, amount 500 and balance -300 give 200, so the message shows a limit of 300;
            ' answering No keeps focus in the box.
            If Val(Val(TxtTotal.Text) + Val(TxtAmount.Text)) + Val(TxtTotBal.Text) > 0 Then
                If MsgBox("Amount Not Exceed " & Val(TxtTotBal.Text) * -1 & " Are You Allow", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "K.Anand") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            CboBranchTo.Focus()
            ' A zero amount sends focus to Msf instead of the destination branch.
            If Val(TxtAmount.Text) = 0 Then
                Msf.Focus()
            End If
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAmount.KeyPress
        ' Swallows every character so none is typed into the box.
        e.Handled = True
    End Sub

    Private Sub TxtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBalamount_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBalamount_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Call BackColorSk(sender, 0)
    End Sub
End Class
