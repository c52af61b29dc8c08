' Handles amount, discount and payment-mode entry on the outstandings transfer form, and resets
' its lookup lists. The grid Msf supplies the amounts: calc2 sums its column 6 into TxtAmount, and
' the discount handler subtracts TxtDiscount from that sum. On F1 the discount handler rebuilds
' LstAdd as a single posting row, with the account taken from paramcontrol or the bank combo and
' chosen by the mode in CboColl. The clear handler reloads the project, branch and cash counter
' lists, and it needs both a branch and a counter before focus moves to the party field. A timer
' refreshes the help line and ends the application when the main form's from date is later than
' its to date.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled by calc1 with the same column-6 total that calc2 writes to TxtAmount, but kept as a
    ''' number in a field.
    ''' </summary>
    Dim RecTotal As Double

    Private Sub C1FlexGrid2_KeyDown1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1FlexGrid2.KeyDown
        ' Escape hides the popup grid and returns focus to the main grid, so the user is back
        ' where the lookup started.
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            C1FlexGrid2.Visible = False
            Msf.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Row 0 is the header row, so the loop starts at 1. Val turns blank or non-numeric cells into
    ''' 0. For example, cells "100" and "250.5" give 350.5.
    ''' </summary>
    Private Sub calc2()
        Dim i As Integer = 0
        TxtAmount.Text = (0)
        For i = 1 To Msf.Rows.Count - 1
            ' The running total goes through the text box on each row, so the sum is kept as text
            ' between rows and read back with Val.
            TxtAmount.Text = Val(TxtAmount.Text) + Val(Msf.Item(i, 6))
        Next i
    End Sub
    Private Sub calc1()
        Dim i As Integer = 0
        RecTotal = 0
        For i = 1 To Msf.Rows.Count - 1
            RecTotal = RecTotal + Val(Msf.Item(i, 6))
        Next i
    End Sub
    ''' <summary>
    ''' Paired with TxtDiscount_Leave, which passes 0 instead of 1.
    ''' </summary>
    Private Sub TxtDiscount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscount.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDiscount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDiscount.KeyDown
        Dim i As Integer = 0
        If e.KeyCode = Keys.Enter Then
            Call calc2()
            ' Net amount = grid total - discount. A grid total of 350.5 with a discount of 50
            ' leaves 300.5.
            TxtAmount.Text = Val(TxtAmount.Text) - Val(TxtDiscount.Text)
            ' The CHIT mode needs slip details, so its frame is shown and focus goes to the slip
            ' number. Every other mode goes to remarks.
            If Trim(CboColl.Text) = ("CHIT") Then
                FrameChit.Visible = True
                TxtSlipNo.Focus()
            Else
                TxtRemarks.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 also recomputes with calc2 first, so the discount comes off the grid total once.
            Call calc2()
            TxtAmount.Text = Val(TxtAmount.Text) - Val(TxtDiscount.Text)
            ' ListView.Clear removes both items and columns, so the columns are added again each
            ' time. The columns of width 0 (PartyCode, Flag, R/I) hold data but stay hidden.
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
                ' With a net amount of zero the list keeps only its headers, and nothing further
                ' runs, including calc and the re-invocation below.
                If Val(TxtAmount.Text) = 0 Then Exit Sub
                Dim Str As String = ""
                Dim AC As Double = 0
                If Trim(CboColl.Text) = ("CASH") Then
                    Str = "select * from paramcontrol where paramcode='CASHCODE'"
                    Dim Rs As SqlDataReader = SKDATA(Str, MainCon)
                    If Rs.Read Then
                        ' A DBNull paramlong leaves AC at 0, and the check below then stops with a
                        ' message.
                        If Rs.Item("paramlong") IsNot DBNull.Value Then
                            AC = Rs.Item("ParamLong")
                        End If
                    End If
                    If Val(AC) = 0 Then
                        MsgBox("Please Fill ParamControl Set Cash Account Code")
                        TxtBal.Focus()
                        Exit Sub
                    End If
                    ' The list was just cleared, so this row is always numbered 1. The argument
                    ' passed to each SubItems.Add is replaced at once by the assigned Text. The
                    ' subitems fill the columns in order: PartyCode, Amount, Flag, R/I, Name,
                    ' Remarks, ChqNo, ChqDate.
                    .Items.Add(.Items.Count + 1)
                    ' Cash takes its account straight from CASHCODE and ignores the bank combo. It
                    ' leaves the cheque number and date blank.
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(AC)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                    ' The flag codes the mode: C cash, R credit card, Q cheque, O online. All four
                    ' modes write "I" in the R/I column.
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "C"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = ""
                ElseIf Trim(CboColl.Text) = ("CREDITCARD") Then
                    AC = 0
                    Str = "select * from paramcontrol where paramcode='CREDITCARDCODE'"
                    Dim Rs As SqlDataReader = SKDATA(Str, MainCon)
                    If Rs.Read Then
                        If Rs.Item("paramlong") IsNot DBNull.Value Then
                            AC = Rs.Item("ParamLong")
                        End If
                    End If
                    ' The paramcontrol code must be non-zero even when the bank combo later
                    ' supplies the account, because this check runs before the override.
                    If Val(AC) = 0 Then
                        MsgBox("Please Fill ParamControl Set CREDIT CARD Account Code")
                        TxtBal.Focus()
                        Exit Sub
                    End If
                    .Items.Add(.Items.Count + 1)
                    ' The bank text may carry an account after a backtick. For example, "MAIN BANK
                    ' ` 1025" gives Mid " 1025", then Trim and Val give 1025. If nothing numeric
                    ' follows the backtick, AC becomes 0 after the check has already passed.
                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        AC = Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1)))
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(AC)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "R"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Trim(TxtChqNo.Text)
                    ' The cheque date is written as day, abbreviated month name and four-digit
                    ' year.
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Format(DtpChqdate.Value, "dd/MMM/yyyy")
                ElseIf Trim(CboColl.Text) = ("CHEQUE") Then
                    AC = 0
                    Str = "select * from paramcontrol where paramcode='BANKCODE'"
                    Dim Rs As SqlDataReader = SKDATA(Str, MainCon)
                    If Rs.Read Then
                        If Rs.Item("paramlong") IsNot DBNull.Value Then
                            AC = Rs.Item("ParamLong")
                        End If
                    End If
                    If Val(AC) = 0 Then
                        MsgBox("Please Fill ParamControl Set BANK Account Code")
                        TxtBal.Focus()
                        Exit Sub
                    End If
                    .Items.Add(.Items.Count + 1)
                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        AC = Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1)))
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(AC)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "Q"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Trim(TxtChqNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Format(DtpChqdate.Value, "dd/MMM/yyyy")

                ElseIf Trim(CboColl.Text) = ("ONLINE") Then
                    AC = 0
                    Str = "select * from paramcontrol where paramcode='BANKCODE'"
                    Dim Rs As SqlDataReader = SKDATA(Str, MainCon)
                    If Rs.Read Then
                        If Rs.Item("paramlong") IsNot DBNull.Value Then
                            AC = Rs.Item("ParamLong")
                        End If
                    End If
                    If Val(AC) = 0 Then
                        MsgBox("Please Fill ParamControl Set BANK Account Code")
                        TxtBal.Focus()
                        Exit Sub
                    End If
                    .Items.Add(.Items.Count + 1)
                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        AC = Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1)))
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(AC)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "O"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Trim(TxtChqNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Format(DtpChqdate.Value, "dd/MMM/yyyy")
                End If

                ' Runs for any mode in CboColl. A mode outside the four listed reaches here with
                ' the column headers only.
                Call calc()
            End With
            TxtDiscount_KeyDown(TxtDiscount, E1)
        End If
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' The help text is written again on every tick.
        LblHelp.Text = "[*] Goto Type [Enter] Selection  [S] Show Details [R] Remove All  [F1] Amount "

        ' If the main form's from date is later than its to date, the timer is stopped first so
        ' the message box is not repeated. End then terminates the whole application.
        If My.Forms.MainForm.DtpFrDate.Value > My.Forms.MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub TxtDiscount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscount.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDiscount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDiscount.TextChanged

    End Sub
    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter hands the same key arguments to the branch handler when a branch is already
            ' chosen. Otherwise it only moves focus there.
            If CboBranch.Text <> "" Then
                Call CboBranch_KeyDown(CboBranch, e)
            Else
                CboBranch.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            Dim str As String = ""
            ' Counters bound to this node get Sno 0 and all others get Sno 1, so ordering by Sno
            ' lists local counters first. Inside each group the order is not fixed. Single quotes
            ' in Node_ID are doubled to keep the literal intact.
            str = "select CashCounter Name,CashcounterCode Code,0 Sno from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_ID), "'", "''") & "'"
            str = str & " union select CashCounter Name,CashcounterCode Code,1 Sno from CashCounter where isnull(Active,'')<>'N' and isnull(node_id,'') <>'" & Replace(Trim(Node_ID), "'", "''") & "'  Order By Sno"
            CboCashCounter = FillComboBox(CboCashCounter, str, MainCon, "")
            If CboCashCounter.Items.Count = 0 Then MsgBox("CASH COUNTER INVALID") : Exit Sub
            ' The first entry, a local counter whenever one exists, becomes the default.
            CboCashCounter.Text = CboCashCounter.Items(0)
        End If
    End Sub

    Private Sub LinkLblClear_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The form is reset through the add handler before the grid and the branch filter are
        ' cleared.
        Call CmdAdd_Click(CmdAdd, SKClick)
        Msf.Clear()
        CboPBranch.Items.Clear()
        CboPBranch.Items.Add("ALL")
        CboPBranch.Text = CboPBranch.Items(0)
        ' Only the selected project is loaded, so the list has at most the projects with that
        ' code.
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project with (nolock) where projectcode=" & SeleProjectCodeS & " Order By ProjectCode", MainCon, "")
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0)
        Else
            MsgBox("Project Name Empty")
        End If
        Dim ToolTip_Neww As New ToolTip()
        ToolTip_Neww.SetToolTip(CboCashCounter, "Cash Counter Name")
        ' For the listed company codes, branches come from the MULTYBRANCHCODE parameter as an IN
        ' list, falling back to DefaultBranch when that text is blank. All other companies get
        ' only the branch of this node's active cash counter.
        If UCase(Trim(compcode)) = ("SRR09") Or UCase(Trim(compcode)) = ("SRR15") Or UCase(Trim(compcode)) = ("SRR20") Or UCase(Trim(compcode)) = ("SRR21") Or UCase(Trim(compcode)) = ("SRR22") Or UCase(Trim(compcode)) = ("SRR23") Or UCase(Trim(compcode)) = ("SRR72") Or UCase(Trim(compcode)) = ("SRR18") Then
            CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "ALL", 1)
        Else
            CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_ID), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        End If
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_ID), "'", "''") & "'", MainCon, "")
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
            Exit Sub
        End If
        ' This is set before the counter check, so it stays checked even when the handler exits
        ' there.
        DtpTranDate.Checked = True

        ' A missing branch or counter stops the handler with focus on the empty combo. Focus
        ' reaches CmbParty only when both lists have entries.
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
            Exit Sub
        End If
        CmbParty.Focus()
    End Sub
End Class
