' Handles keyboard-driven entry of instalment rows into the Msf grid, and the cash and cheque
' split of a savings receipt. Pressing Enter moves focus from the date to the receipt number,
' amount, rate and weight, and then the instalment number. Enter on the instalment number checks
' the row and appends it to the grid. Cls1 then clears the per-row fields, and Calc1 recomputes
' the totals and renumbers the rows. CmdUpDate_Click checks the grid and its totals, then runs the
' main TxtNo_Ins_KeyDown path with SavingsAuto set to True. The cash part derives cash as whatever
' remains of the amount and only moves on once the four payment parts add up to that amount.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Enter on the receipt date starts each row cycle by moving to the receipt number.
    ''' </summary>
    Private Sub DtpRecDateTmp_KeyDown(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles DtpRecDateTmp.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            TxtRecIssNoTmp.Focus()
        End If
    End Sub
    Private Sub DtpRecDateTmp_ValueChanged(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles DtpRecDateTmp.ValueChanged
    End Sub

    ''' <summary>
    ''' Passing 1 to BackColorSk on Enter and 0 on Leave highlights the focused field; most other
    ''' entry fields here use the same pair.
    ''' </summary>
    Private Sub TxtRecIssNoTmp_Enter(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtRecIssNoTmp.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' For a fixed scheme the amount is prefilled from TxtAmount, because the amount and instalment
    ''' handlers reject any other value when FixedScheme is "Y".
    ''' </summary>
    Private Sub TxtRecIssNoTmp_KeyDown(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtRecIssNoTmp.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            If FixedScheme = "Y" Then
                TxtAmountTmp.Text = TxtAmount.Text
            End If
            TxtAmountTmp.Focus()
        End If
    End Sub

    Private Sub TxtRecIssNoTmp_Leave(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtRecIssNoTmp.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRecIssNoTmp_TextChanged(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtRecIssNoTmp.TextChanged

    End Sub

    Private Sub TxtGroupTmp_Enter(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtGroupTmp.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' The group must be non-blank and at most 4 characters after trimming. If either check fails,
    ''' focus stays here.
    ''' </summary>
    Private Sub TxtGroupTmp_KeyDown(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtGroupTmp.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            If Trim(TxtGroupTmp.Text) = "" Then
                MsgBox("Invalid Group")
                Exit Sub
            End If
            If Len(Trim(TxtGroupTmp.Text)) > 4 Then
                MsgBox("Invalid Group. Group Maximum Character 4 Only")
                Exit Sub
            End If
            TxtSavNoTmp.Focus()
        End If
    End Sub

    Private Sub TxtGroupTmp_KeyPress(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtGroupTmp.KeyPress
        ' Each typed character is uppercased as it is entered, so the group is stored in capitals.
        eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub TxtGroupTmp_Leave(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtGroupTmp.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtGroupTmp_TextChanged(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtGroupTmp.TextChanged

    End Sub

    Private Sub TxtSavNoTmp_Enter(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtSavNoTmp.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' The group is checked again here because focus can reach the savings number without passing
    ''' through the group's Enter check.
    ''' </summary>
    Private Sub TxtSavNoTmp_KeyDown(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtSavNoTmp.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            If Trim(TxtSavNoTmp.Text) = "" Then
                MsgBox("Invalid SavingsNo")
                Exit Sub
            End If
            If Trim(TxtGroupTmp.Text) = "" Then
                MsgBox("Invalid Group")
                Exit Sub
            End If
            If Len(Trim(TxtGroupTmp.Text)) > 4 Then
                MsgBox("Invalid Group. Group Maximum Character 4 Only")
                Exit Sub
            End If
            ' Builds the live savings number as number/group-branch, padding the group with "+" to
            ' 4 characters. For example, number "12", group "ab" and branch text "Main`5" give
            ' "12/AB++-5". The branch part is Val of the text after the first backtick; with no
            ' backtick, InStr gives 0 and the whole branch text goes to Val.
            TxtSavNoLive.Text = Val(TxtSavNoTmp.Text) & "/" & UCase(Mid(Trim(TxtGroupTmp.Text) & "++++", 1, 4)) & "-" & Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))
            DtpRecDateTmp.Focus()
        End If
    End Sub

    Private Sub TxtSavNoTmp_KeyPress(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtSavNoTmp.KeyPress
        ' Only digits, backspace (8) and period (46) get through. Any other key is swallowed by
        ' setting Handled.
        If Not IsNumeric(eventArgs.KeyChar) And Not Asc(eventArgs.KeyChar) = 8 And Not Asc(eventArgs.KeyChar) = 46 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub TxtSavNoTmp_Leave(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtSavNoTmp.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtSavNoTmp_TextChanged(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtSavNoTmp.TextChanged

    End Sub

    Private Sub TxtAmountTmp_Enter(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtAmountTmp.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Val gives 0 for blank or non-numeric text, so such amounts are rejected here. Weight schemes
    ''' (SchemeWC "W") go on to rate and weight, while other schemes skip straight to the instalment
    ''' number.
    ''' </summary>
    Private Sub TxtAmountTmp_KeyDown(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtAmountTmp.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            If Val(TxtAmountTmp.Text) = 0 Then
                MsgBox("Invalid Amount")
                Exit Sub
            End If
            If FixedScheme = "Y" Then
                If Val(TxtAmountTmp.Text) <> Val(TxtAmount.Text) Then
                    MsgBox("Amount MisMatch")
                    Exit Sub
                End If
            End If
            If SchemeWC = "W" Then
                TxtRateTmp.Focus()
            Else
                TxtNoInsTmp.Focus()
            End If

        End If
    End Sub

    Private Sub TxtAmountTmp_Leave(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtAmountTmp.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtAmountTmp_TextChanged(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtAmountTmp.TextChanged

    End Sub

    Private Sub TxtRateTmp_Enter(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtRateTmp.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRateTmp_KeyDown(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtRateTmp.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            ' Weight is derived as amount divided by rate, to three decimals. For example, 5000 at
            ' a rate of 2500 gives "2.000". A zero rate skips the division and leaves the weight
            ' blank, so a weight scheme will then fail the weight check on the instalment number.
            If Val(TxtRateTmp.Text) <> 0 Then
                TxtWeightTmp.Text = Format(Val(TxtAmountTmp.Text) / Val(TxtRateTmp.Text), "0.000")
                TxtWeightTmp.Focus()
            Else
                TxtNoInsTmp.Focus()
            End If
        End If
    End Sub

    Private Sub TxtRateTmp_Leave(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtRateTmp.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWeightTmp_Enter(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtWeightTmp.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWeightTmp_KeyDown(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtWeightTmp.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            TxtNoInsTmp.Focus()
        End If
    End Sub

    Private Sub TxtWeightTmp_Leave(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtWeightTmp.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRateTmp_TextChanged(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtRateTmp.TextChanged

    End Sub
    Private Sub TxtWeightTmp_TextChanged(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtWeightTmp.TextChanged

    End Sub

    Private Sub TxtNoInsTmp_Enter(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtNoInsTmp.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter on the instalment number commits the current field values as a new grid row.
    ''' </summary>
    Private Sub TxtNoInsTmp_KeyDown(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtNoInsTmp.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            Dim I As Integer
            ' The amount is checked again because it may have been edited after its own Enter
            ' check passed.
            If FixedScheme = "Y" Then
                If Val(TxtAmountTmp.Text) <> Val(TxtAmount.Text) Then
                    MsgBox("Amount MisMatch")
                    Exit Sub
                End If
            End If
            If SchemeWC = "W" Then
                If Val(TxtWeightTmp.Text) = 0 Then
                    MsgBox("Invalid Weight")
                    Exit Sub
                End If
            End If
            ' Column 7 of every data row is compared with the new instalment number. A duplicate
            ' goes ahead only if the user answers Yes, since No is the default button.
            With Msf
                For I = 1 To .Rows.Count - 1
                    If (Val(TxtNoInsTmp.Text) = Val(.Item(I, 7) & "")) Then
                        If (MsgBox("This Installment No Already Exist." & vbNewLine & "Are You Allow?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "J.Doe") = MsgBoxResult.No) Then Exit Sub
                    End If
                Next
                ' The new row is appended at the end and made current. Column 0 gets the row index
                ' and column 3 is left empty.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = .Row
                .Item(.Row, 1) = Format(DtpRecDateTmp.Value, "dd/MMM/yyyy")
                .Item(.Row, 2) = Val(TxtRecIssNoTmp.Text)
                .Item(.Row, 4) = Val(TxtAmountTmp.Text)
                .Item(.Row, 5) = Format(Val(TxtRateTmp.Text), "0.00")
                .Item(.Row, 6) = Format(Val(TxtWeightTmp.Text), "0.000")
                .Item(.Row, 7) = Val(TxtNoInsTmp.Text)
            End With
            ' Cls1 clears only the per-row fields. Calc1 reads the grid rather than those fields,
            ' so clearing first does not affect the totals.
            Call Cls1()
            Call Calc1()
            ' The instalment number is advanced so the next row defaults to the following
            ' instalment; for example, 3 becomes 4.
            TxtNoInsTmp.Text = Val(TxtNoInsTmp.Text) + 1
            DtpRecDateTmp.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds all totals from the grid on every call, starting at row 1 because row 0 is the
    ''' header. It rewrites column 0 so the row numbers stay continuous after deletions. The count
    ''' total ends as the last row index, so three data rows give 3; with no data rows all three
    ''' totals stay blank, which Val reads as 0.
    ''' </summary>
    Private Sub Calc1()
        Dim I As Integer
        TxtAmountTmpTot.Text = ""
        TxtWeightTmpTot.Text = ""
        TxtNoInsTmpTot.Text = ""
        With Msf
            For I = 1 To .Rows.Count - 1
                TxtNoInsTmpTot.Text = I
                .Item(I, 0) = I
                TxtAmountTmpTot.Text = Val(TxtAmountTmpTot.Text) + Val(.Item(I, 4) & "")
                TxtWeightTmpTot.Text = Val(TxtWeightTmpTot.Text) + Val(.Item(I, 6) & "")
            Next
        End With
    End Sub
    ''' <summary>
    ''' The date, group, savings number and instalment number are kept, so consecutive rows reuse
    ''' them.
    ''' </summary>
    Private Sub Cls1()
        TxtRecIssNoTmp.Text = ""
        TxtAmountTmp.Text = ""
        TxtRateTmp.Text = ""
        TxtWeightTmp.Text = ""
    End Sub
    Private Sub TxtNoInsTmp_Leave(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtNoInsTmp.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtNoInsTmp_TextChanged(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtNoInsTmp.TextChanged

    End Sub

    ''' <summary>
    ''' Every key except Enter is suppressed and KeyPress swallows all characters, so the live
    ''' savings number can only be set by code. Enter returns focus to the receipt date.
    ''' </summary>
    Private Sub TxtSavNoLive_KeyDown(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtSavNoLive.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            DtpRecDateTmp.Focus()
        Else
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub TxtSavNoLive_KeyPress(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtSavNoLive.KeyPress
        eventArgs.Handled = True
    End Sub
    Private Sub TxtSavNoLive_Leave(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtSavNoLive.Leave
    End Sub
    Private Sub Msf_Click(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles Msf.Click

    End Sub

    ''' <summary>
    ''' Recomputes the totals first so that the checks below see the current grid, not totals left
    ''' over from an earlier edit.
    ''' </summary>
    Private Sub CmdUpDate_Click(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles CmdUpDate.Click
        Call Calc1()
        ' For this one company code, the live savings number is regenerated by SavNoGet before the
        ' blank check.
        If UCase(Trim(compcode)) = "SRRD9" Then
            Call SavNoGet()
        End If
        If Trim(TxtSavNoLive.Text) = "" Then
            MsgBox("Invalid Live SavingsNo")
            Exit Sub
        End If
        ' A Rows.Count of 1 means only the header row exists, so there is nothing to post.
        If Msf.Rows.Count <= 1 Then
            MsgBox("Invalid Details")
            Exit Sub
        End If
        If Val(TxtAmountTmpTot.Text) = 0 Then
            MsgBox("Invalid Total Amount")
            Exit Sub
        End If
        If SchemeWC = "W" Then
            If Val(TxtWeightTmpTot.Text) = 0 Then
                MsgBox("Invalid Total Weight")
                Exit Sub
            End If
        End If
        If MsgBox("Are You Confirm UpDate", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "J.Doe") = MsgBoxResult.No Then
            MsgBox("Not UpDate")
            Exit Sub
        End If
        ' SavingsAuto stays True only for the duration of the TxtNo_Ins_KeyDown call below, and is
        ' set back to False afterwards.
        SavingsAuto = True
        ' The receipt date comes from column 1 of the first data row, which was stored as
        ' "dd/MMM/yyyy" text. CDate must be able to parse it back.
        Me.DtpRecDate.Value = CDate(Trim(CStr(Msf.Item(1, 1))))
        TxtNo_Ins.Text = 1
        ' Calls the main instalment-number handler directly, passing E1 as the key event
        ' arguments, with the instalment number set to 1.
        Call TxtNo_Ins_KeyDown(TxtNo_Ins, E1)
        SavingsAuto = False
    End Sub

    ''' <summary>
    ''' Escape offers to clear all data, with No as the default button; Yes turns SavingsAuto off
    ''' and calls CmdAdd_Click. Delete removes the current row, and Calc1 then renumbers the rows
    ''' and recomputes the totals.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            If MsgBox("Are You Clear All Data", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "J.Doe") = MsgBoxResult.Yes Then
                SavingsAuto = False
                Call CmdAdd_Click(CmdAdd, SKClick)
            End If
        ElseIf KeyCode = System.Windows.Forms.Keys.Delete Then
            Msf.RemoveItem(Msf.Row)
            Call Calc1()
        End If
    End Sub

    Private Sub PanelSavMaster_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelSavMaster.Paint

    End Sub
    ''' <summary>
    ''' Cash is whatever remains of the amount after card, cheque and advance, formatted to two
    ''' decimals. For example, 10000 - (2000 + 3000 + 0) gives "5000.00"; the result goes negative
    ''' when the other parts exceed the amount.
    ''' </summary>
    Private Sub CashFill()
        Dim X As Double = 0
        X = Val(TxtAmount.Text) - Val(Val(TxtCreditCard.Text) + Val(TxtCheque.Text) + Val(TxtAdvance.Text))
        TxtCash.Text = X
        TxtCash.Text = Format(Val(TxtCash.Text), "0.00")
    End Sub
    Private Sub TxtCash_Enter(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtCash.Enter
        ' Cash is refilled every time the field gains focus, so a manually typed cash value is
        ' replaced when the user re-enters the field.
        Call CashFill()
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCash_KeyDown(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtCash.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            ' The sum of the four parts and the amount are both rounded to two decimals before
            ' being compared. On a match, the listed company codes go straight to the remarks
            ' handler and all others move to the ID proof field. On a mismatch, focus goes to the
            ' credit card field.
            If Math.Round(Val(Val(TxtCash.Text) + Val(TxtCheque.Text) + Val(TxtCreditCard.Text) + Val(TxtAdvance.Text)), 2) = Math.Round(Val(TxtAmount.Text), 2) Then
                If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                    TxtRemarks_KeyDown(TxtRemarks, E1)
                Else
                    TxtIDProof.Focus()
                End If
            Else
                TxtCreditCard.Focus()
            End If
        End If
    End Sub
    Private Sub TxtCash_Leave(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtCash.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Double-clicking is the way into the bank frame, because typing in the cheque field is
    ''' blocked.
    ''' </summary>
    Private Sub TxtCheque_DoubleClick(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtCheque.DoubleClick
        FrameBank.Visible = True
        CboChequeBank.Focus()
    End Sub

    Private Sub TxtCheque_Enter(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtCheque.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' All keys are suppressed, so the cheque amount cannot be typed and only changes when code
    ''' sets it.
    ''' </summary>
    Private Sub TxtCheque_KeyDown(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtCheque.KeyDown
        eventArgs.Handled = True
    End Sub

    Private Sub TxtCheque_KeyPress(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtCheque.KeyPress
        eventArgs.Handled = True
    End Sub

    Private Sub TxtCheque_Leave(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles TxtCheque.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboChequeBank_Enter(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles CboChequeBank.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to CboBank. F1 reloads the list with the distinct Remarks1 names from Collection
    ''' where Flag is 'Q' and de is not 'Y', then sends F4 to drop the list open.
    ''' </summary>
    Private Sub CboChequeBank_KeyDown(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CboChequeBank.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            CboBank.Focus()
        ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
            CboChequeBank = FillComboBoxNormal(CboChequeBank, "Select Distinct Remarks1 Name from Collection with (nolock) where isnull(de,'')<>'Y' and Flag='Q' Order by Name", TranCon, "")
            System.Windows.Forms.SendKeys.Send("{F4}")
        ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape calls Coll, hides the bank frame, then re-runs the cheque and cash key
            ' handlers so the payment split is checked again.
            Call Coll()
            FrameBank.Visible = False
            Call TxtCheque_KeyDown(TxtCheque, E1)
            ' Focusing TxtCash raises its Enter handler, which refills cash through CashFill
            ' before the balance check in TxtCash_KeyDown runs.
            TxtCash.Focus()
            Call TxtCash_KeyDown(TxtCash, E1)
        End If
    End Sub
    Private Sub CboChequeBank_Leave(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles CboChequeBank.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
