' Handles the discount box, the collection-mode posting list and cash-counter selection on the
' supermarket outstanding form. Enter or F1 in the discount box totals column 6 of the Msf grid
' into TxtAmount and subtracts the discount. F1 then reads the account code for the chosen
' collection mode from paramcontrol and adds one posting row to LstAdd before calling calc. The
' clear routine resets the form and reloads the project, branch and cash-counter lists, keyed on
' this machine's Node_ID. A timer refreshes the help text and ends the application once the main
' form's from date passes its to date.
Imports System.Data.SqlClient

Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Project code that filters the project list when the form is cleared; it is put into the SQL
    ''' text as a bare number.
    ''' </summary>
    Private SeleProjectCodeS As Integer
    ''' <summary>
    ''' Running total of grid column 6, rebuilt from zero by calc1.
    ''' </summary>
    Private RecTotal As Double

    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents DtpChqdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents DtpTranDate As System.Windows.Forms.DateTimePicker

    ''' <summary>
    ''' Escape hides the lookup grid and returns focus to the main grid.
    ''' </summary>
    Private Sub C1FlexGrid2_KeyDown1(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles C1FlexGrid2.KeyDown
        If e.KeyCode = Keys.Escape Then
            C1FlexGrid2.Visible = False
            Msf.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Sums column 6 of each data row into TxtAmount, starting at row 1 to skip the header; values
    ''' 100, 250 and 50 give 400. Val turns blank or non-numeric cells into 0.
    ''' </summary>
    Private Sub calc2()
        Dim I As Integer = 0
        ' Reset first, so repeated key presses do not add onto an earlier total or an already
        ' discounted figure.
        TxtAmount.Text = 0
        With Msf
            For I = 1 To .Rows.Count - 1
                TxtAmount.Text = Val(TxtAmount.Text) + Val(.Item(I, 6))
            Next
        End With
    End Sub

    ''' <summary>
    ''' Same sum as calc2, but kept in RecTotal instead of being shown in a text box.
    ''' </summary>
    Private Sub calc1()
        Dim I As Integer = 0
        RecTotal = 0
        With Msf
            For I = 1 To .Rows.Count - 1
                RecTotal = RecTotal + Val(.Item(I, 6))
            Next
        End With
    End Sub

    ''' <summary>
    ''' BackColorSk is called with 1 on entering and 0 on leaving (see TxtDiscount_Leave).
    ''' </summary>
    Private Sub TxtDiscount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscount.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDiscount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDiscount.KeyDown
        Dim I As Integer = 0
        Dim ans As Double
        If e.KeyCode = Keys.Enter Then
            calc2()
            ' Net amount is the grid total minus the discount: a total of 400 and a discount of 20
            ' leave 380.
            TxtAmount.Text = Val(TxtAmount.Text) - Val(TxtDiscount.Text)
            ' CHIT collections open the chit frame for a slip number; every other mode moves on to
            ' card details.
            If Trim(CboColl.Text) = "CHIT" Then
                FrameChit.Visible = True
                TxtSlipNo.Focus()
            Else
                TxtCardDet.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 totals the grid first, so the discount comes off the grid total only once.
            calc2()
            TxtAmount.Text = Val(TxtAmount.Text) - Val(TxtDiscount.Text)
            ' Clear on a ListView drops both items and columns, so all nine columns are rebuilt on
            ' each press. The zero-width columns hold the account code, flag and R/I values out of
            ' view.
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
                ' A zero net amount leaves the list with headers but no row.
                If Val(TxtAmount.Text) = 0 Then Exit Sub
                Dim Query As String
                Dim Reader As SqlDataReader
                Query = ""
                ans = 0
                ' Each mode reads its default account from paramcontrol.ParamLong: CASHCODE,
                ' CREDITCARDCODE, or BANKCODE for both CHEQUE and ONLINE. A missing row or null
                ' value leaves ans at 0, which stops with a message and puts focus on TxtBal.
                If Trim(CboColl.Text) = "CASH" Then
                    Query = "select * from paramcontrol where paramcode='CASHCODE'"
                    Reader = SKDATA(Query, MainCon)
                    If Reader.Read = True Then
                        If Not Reader("paramlong") Is DBNull.Value Then
                            ans = Reader("ParamLong")
                        End If
                    End If
                    ' Closed whether or not a row was found, before the zero check can exit.
                    Reader.Close()
                    If Val(ans) = 0 Then
                        MsgBox("Please Fill ParamControl Set Cash Account Code")
                        TxtBal.Focus()
                        Exit Sub
                    End If
                    ' Item text is the 1-based row number. Each SubItems.Add(n) creates a sub-item
                    ' whose text is replaced at once, in column order: account, amount, flag, I,
                    ' mode name, remarks, cheque number, cheque date.
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(ans)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                    ' Flag letters per mode are C cash, R credit card, Q cheque and O online;
                    ' every branch sets R/I to I.
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "C"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    ' Cash rows carry no cheque number or date.
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = ""
                ElseIf Trim(CboColl.Text) = "CREDITCARD" Then
                    ans = 0
                    Query = "select * from paramcontrol where paramcode='CREDITCARDCODE'"
                    Reader = SKDATA(Query, MainCon)
                    If Reader.Read = True Then
                        If Not Reader("paramlong") Is DBNull.Value Then
                            ans = Reader("ParamLong")
                        End If
                    End If
                    Reader.Close()
                    If Val(ans) = 0 Then
                        MsgBox("Please Fill ParamControl Set CREDIT CARD Account Code")
                        TxtBal.Focus()
                        Exit Sub
                    End If
                    .Items.Add(.Items.Count + 1)
                    ' A bank entry of the form name`code replaces the paramcontrol account with
                    ' the number after the backtick, so XYZ`1045 gives 1045. This runs after the
                    ' zero check, and Val gives 0 for text that does not start with a digit.
                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        ans = Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1)))
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(ans)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "R"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Trim(TxtChqNo.Text)
                    ' The cheque date is stored as text in day/abbreviated-month/year form.
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Format(DtpChqdate.Value, "dd/MMM/yyyy")
                ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                    ans = 0
                    Query = "select * from paramcontrol where paramcode='BANKCODE'"
                    Reader = SKDATA(Query, MainCon)
                    If Reader.Read = True Then
                        If Not Reader("paramlong") Is DBNull.Value Then
                            ans = Reader("ParamLong")
                        End If
                    End If
                    Reader.Close()
                    If Val(ans) = 0 Then
                        MsgBox("Please Fill ParamControl Set BANK Account Code")
                        TxtBal.Focus()
                        Exit Sub
                    End If
                    .Items.Add(.Items.Count + 1)
                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        ans = Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1)))
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(ans)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "Q"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Trim(TxtChqNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Format(DtpChqdate.Value, "dd/MMM/yyyy")
                ElseIf Trim(CboColl.Text) = "ONLINE" Then
                    ans = 0
                    Query = "select * from paramcontrol where paramcode='BANKCODE'"
                    Reader = SKDATA(Query, MainCon)
                    If Reader.Read = True Then
                        If Not Reader("paramlong") Is DBNull.Value Then
                            ans = Reader("ParamLong")
                        End If
                    End If
                    Reader.Close()
                    If Val(ans) = 0 Then
                        MsgBox("Please Fill ParamControl Set BANK Account Code")
                        TxtBal.Focus()
                        Exit Sub
                    End If
                    .Items.Add(.Items.Count + 1)
                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        ans = Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1)))
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(ans)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtAmount.Text)
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "O"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(CboColl.Text)
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(TxtRemarks.Text)
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Trim(TxtChqNo.Text)
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Format(DtpChqdate.Value, "dd/MMM/yyyy")
                End If
                ' calc runs once the new row is in the list.
                Call calc()
            End With
            ' Passes E1 back into this same handler; which branch runs then depends on E1's key
            ' code.
            TxtDiscount_KeyDown(TxtDiscount, E1)
        End If
    End Sub

    ''' <summary>
    ''' Runs on every tick: it refreshes the key help, then compares the main form's two dates.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        LblHelp.Text = "[*] Goto Type [Enter] Selection  [S] Show Details [R] Remove All  [F1] Amount "
        If My.Forms.MainForm.DtpFrDate.Value > My.Forms.MainForm.DtpToDate.Value Then
            ' The timer is stopped before the modal message, so later ticks cannot raise the
            ' message again while it is open. End then terminates the whole application.
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub TxtDiscount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDiscount.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDiscount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDiscount.TextChanged
    End Sub

    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        Dim Qus As String
        ' Enter passes the same key event on to the branch box when it already has a value;
        ' otherwise it only moves focus there.
        If e.KeyCode = Keys.Enter Then
            If CboBranch.Text <> "" Then
                CboBranch_KeyDown(CboBranch, e)
            Else
                CboBranch.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            Qus = ""
            ' F1 lists the active counters. Those registered to this Node_ID get Sno 0 and all
            ' others get Sno 1, and ordering by Sno puts the local ones first, so Items(0) is a
            ' local counter whenever one exists. Quotes in Node_ID are doubled for the SQL
            ' literal.
            Qus = "select CashCounter Name,CashcounterCode Code,0 Sno from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_ID), "'", "''") & "'"
            Qus = Qus & " union select CashCounter Name,CashcounterCode Code,1 Sno from CashCounter where isnull(Active,'')<>'N' and isnull(node_id,'') <>'" & Replace(Trim(Node_ID), "'", "''") & "'  Order By Sno"
            ' FillComboBox returns the combo it filled, and that is assigned back to the field.
            CboCashCounter = FillComboBox(CboCashCounter, Qus, MainCon, "")
            If CboCashCounter.Items.Count = 0 Then
                MsgBox("CASH COUNTER INVALID")
            Else
                CboCashCounter.Text = CboCashCounter.Items(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets the form for a new entry: CmdAdd_Click runs first, then the grid is emptied and the
    ''' branch filter is reset to ALL.
    ''' </summary>
    Private Sub LinkLblClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call CmdAdd_Click(CmdAdd, SKClick)
        Msf.Clear()
        CboPBranch.Items.Clear()
        CboPBranch.Items.Add("ALL")
        CboPBranch.Text = CboPBranch.Items(0)
        ' The project list holds only the project whose code is SeleProjectCodeS; nolock reads
        ' without waiting on locks.
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project with (nolock) where projectcode=" & SeleProjectCodeS & " Order By ProjectCode", MainCon, "")
        Dim tool As ToolTip
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0)
        Else
            MsgBox("Project Name Empty")
        End If
        tool = New ToolTip
        tool.SetToolTip(CboCashCounter, "Cash Counter Name")
        ' For these company codes, the branch list comes from the comma list in MULTYBRANCHCODE's
        ' ParamText plus an ALL entry, falling back to DefaultBranch when that text is blank.
        ' Other companies see only the branch of this machine's active cash counter.
        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRR18" Then
            CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "ALL", 1)
        Else
            CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(Node_ID), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        End If
        CboCashCounter = FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(Node_ID), "'", "''") & "'", MainCon, "")
        ' The branch is checked before the cash counter. An empty branch list exits with focus on
        ' CboBranch, which skips the counter text and the move to CmbParty.
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
            Exit Sub
        End If
        ' Ticks the transaction date picker's check box.
        DtpTranDate.Checked = True
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
            Exit Sub
        End If
        ' Focus reaches the party box only when both the branch and counter lists were filled.
        CmbParty.Focus()
    End Sub

End Class
