' Handles keystrokes on the savings receipt entry fields, mainly validating and processing the
' amount typed into TxtAmount. Enter on the amount runs a fixed chain: a hundreds-multiple rule
' for one scheme, a cap and confirmation for negative (reversal) amounts, an optional per-account
' deposit limit read from SKPARAMCONTROL, then a weight conversion for weight schemes. The amount
' is copied into TxtCash, and for listed compcode values the handlers call the next field's
' KeyDown handler directly, so one Enter can pass through cash and remarks to the manual receipt
' step. The amount also relies on form state set elsewhere, such as JoinDate, savCode, SchemeWC,
' SchemeMetal and the rate boxes.
Imports System.Data.SqlClient

Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    Private Sub TxtAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape returns to the savings number without validating or clearing the amount.
            CboSavNo.Focus()
        Else
            If e.KeyCode = Keys.F1 Then
                ' F1 turns the prompted value into a negative amount, so 500 becomes -500 (a
                ' partial close). Val of an empty or cancelled prompt gives 0, which the Enter
                ' branch then rejects with "Please Fill Amount".
                TxtAmount.Text = Val(InputBox("ENTER THE PARTLY CLOSE AMOUNT")) * -1
                ' Passes the negated amount back into this handler with the form's E1 argument, so
                ' it goes through the same checks as a typed amount.
                TxtAmount_KeyDown(TxtAmount, E1)
            End If
            If e.KeyCode = Keys.Enter Then
                CboRecdType.Text = ""
                If Val(TxtAmount.Text) <> 0 Then
                    ' The scheme code is the number after the backtick in CboScheme, so
                    ' "Monthly`3" gives Mid from the character after the backtick, "3", and Val 3.
                    ' For that scheme and this compcode, amounts must be whole hundreds: 1250 Mod
                    ' 100 = 50 is rejected and 1200 passes.
                    If UCase(Trim(compcode)) = "SRR52" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 3 Then
                        If Val(TxtAmount.Text) Mod 100 <> 0 Then
                            MsgBox("This Amount Not Valid Kindly Fill Hundreds Equvation")
                            TxtAmount.Focus()
                            Exit Sub
                        End If
                    End If
                    If Val(TxtAmount.Text) < 0 Then
                        ' A reversal cannot take back more than TxtTotAmount holds. With a total
                        ' of 3000, -3500 is refused and -2000 goes on to the confirmation, which
                        ' defaults to No.
                        If Val(TxtAmount.Text) * -1 > Val(TxtTotAmount.Text) Then
                            MsgBox("Amount Exceed " & TxtTotAmount.Text)
                            Exit Sub
                        ElseIf MsgBox("Do You Want Reverse Entry", vbYesNo Or vbDefaultButton2, "M.Ravi") = vbNo Then
                            Exit Sub
                        End If
                    End If

                    Dim LimitAmount As Double
                    LimitAmount = SKPARAMCONTROL("SAVINGSAMTRESTRICTVALUE", "ParamDouble")
                    Dim LimitDays As Long
                    Dim LimitDate As Date
                    Dim DtStr As String = ""
                    ' The deposit limit applies only when the limit parameter is positive and
                    ' RestrictAmountTF is set. The days parameter only has to be positive; its
                    ' value is not used in the calculation.
                    If Val(LimitAmount) > 0 And RestrictAmountTF Then
                        LimitDays = SKPARAMCONTROL("SAVINGSAMTRESTRICTDAYS", "ParamLong")
                        If Val(LimitDays) > 0 Then
                            DtStr = SKPARAMCONTROL("SAVINGSAMTRESTRICTDATE", "ParamDate")
                            ' With no restriction date configured, LimitDate equals JoinDate, so
                            ' the test below fails and every account gets the limit. With a
                            ' configured date, only accounts that joined before it skip the limit.
                            If Trim(DtStr) <> "" Then
                                LimitDate = SKPARAMCONTROL("SAVINGSAMTRESTRICTDATE", "ParamDate")
                            Else
                                LimitDate = JoinDate
                            End If
                            If JoinDate < LimitDate Then
                                'Go Ahead
                            Else
                                ' These compcode values get a cumulative limit: everything paid
                                ' into the account up to the receipt date is checked against the
                                ' monthly limit times the number of months since joining. Other
                                ' values get the monthly check in the Else branch.
                                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "KOVIL" Or _
                                UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "CPRVK" Or _
                                UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Then
                                    Dim AmtStr As String
                                    AmtStr = "select isnull(sum(isnull(Amount,0)),0) Amount,isnull(sum(isnull(Weight,0)),0) Weight,isnull(count(*),0) NoIns from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " where Cuscode=" & savCode & " and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and Recdate <='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' "

                                    Dim DRTran As SqlDataReader
                                    DRTran = SKDATA(AmtStr, TranCon)
                                    If DRTran.Read Then
                                        ' DateDiff counts month boundaries, and the +1 counts the
                                        ' joining month as the first month. For a join on 15 Jan
                                        ' and a receipt on 3 Mar, the count is 2 + 1 = 3, so a
                                        ' 1000 limit becomes 3000. With 2500 already paid, an
                                        ' entry of 600 gives 3100 and the message allows only 500.
                                        LimitAmount = LimitAmount * Val(DateDiff(DateInterval.Month, JoinDate, DtpRecDate.Value) + 1)
                                        If Val(DRTran("Amount") & "") + Val(TxtAmount.Text) > LimitAmount Then
                                            MsgBox("Amount Exceed " & Val(DRTran("Amount") & "") + Val(TxtAmount.Text) & " Allow Only " & Val(LimitAmount) - Val(DRTran("Amount") & ""))
                                            DRTran.Close()
                                            TxtAmount.Focus()
                                            Exit Sub
                                        End If
                                    End If
                                    ' The reader is closed on both paths before the connection is
                                    ' used again. The early exit above closes it itself.
                                    DRTran.Close()
                                Else
                                    ' The first of the receipt month goes into MonthStartDate, and the
                                    ' form-level JoinDate keeps the account's join date.
                                    Dim MonthStartDate As Date = "01" & "/" & Format(DtpRecDate.Value, "MMM") & "/" & Format(DtpRecDate.Value, "yyyy")
                                    Dim MonthEndDate As Date
                                    ' Adding a month and then subtracting one day gives the last
                                    ' day of the receipt month. For example, 01 May minus one day
                                    ' gives 30 April, so the query covers the whole calendar
                                    ' month.
                                    MonthEndDate = DateAdd(DateInterval.Month, 1, MonthStartDate)
                                    MonthEndDate = DateAdd(DateInterval.Day, -1, MonthEndDate)

                                    Dim AmtStr As String
                                    AmtStr = "select isnull(sum(isnull(Amount,0)),0) Amount,isnull(sum(isnull(Weight,0)),0) Weight,isnull(count(*),0) NoIns from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " where Cuscode=" & savCode & " and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and Recdate between '" & Format(MonthStartDate, "dd/MMM/yyyy") & "' and '" & Format(MonthEndDate, "dd/MMM/yyyy") & "' "

                                    Dim DRTran As SqlDataReader
                                    DRTran = SKDATA(AmtStr, TranCon)
                                    If DRTran.Read Then
                                        ' Unlike the cumulative branch, the limit here is not
                                        ' multiplied. Each calendar month's receipts, including
                                        ' this one, must stay within the single parameter value.
                                        If Val(DRTran("Amount") & "") + Val(TxtAmount.Text) > LimitAmount Then
                                            MsgBox("Amount Exceed " & Val(DRTran("Amount") & "") + Val(TxtAmount.Text) & " Allow Only " & Val(LimitAmount) - Val(DRTran("Amount") & ""))
                                            DRTran.Close()
                                            TxtAmount.Focus()
                                            Exit Sub
                                        End If
                                    End If
                                    DRTran.Close()
                                End If
                            End If
                        End If
                    End If

                    ' Weight schemes need the matching metal rate before dividing. The rate checks
                    ' run first, so a zero rate never reaches the division. For example, 5000 at a
                    ' rate of 6250 gives a weight of 0.800.
                    If UCase(Trim(SchemeWC)) = "W" Then
                        If UCase(Trim(SchemeMetal)) = "G" And Val(TxtGRate.Text) <= 0 Then
                            MsgBox("Please GoldRate Fix")
                            Exit Sub
                        End If
                        If UCase(Trim(SchemeMetal)) = "S" And Val(TxtSRate.Text) <= 0 Then
                            MsgBox("Please SilverRate Fix")
                            Exit Sub
                        End If
                        If UCase(Trim(SchemeMetal)) = "S" Then
                            TxtWeight.Text = Format(Val(Val(TxtAmount.Text) / Val(TxtSRate.Text)), "0.000")
                        End If
                        If UCase(Trim(SchemeMetal)) = "G" Then
                            TxtWeight.Text = Format(Val(Val(TxtAmount.Text) / Val(TxtGRate.Text)), "0.000")
                        End If
                    End If
                    ' If no savings number is selected, the amount is accepted but neither copied
                    ' to cash nor moved past.
                    If Trim(CboSavNo.Text) <> "" Then
                        TxtCash.Text = Val(TxtAmount.Text)
                        TxtCash.Focus()
                        ' For these compcode values the cash step is not waited on. Control
                        ' continues as if Enter had been pressed on RadioCash.
                        If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                            RadioCash_KeyDown(RadioCash, E1)
                        End If
                    End If
                Else
                    MsgBox("Please Fill Amount")
                    TxtAmount.Focus()
                End If
            Else
                ' Keys other than Escape, F1 and Enter are marked handled when FixedAmount is "Y".
                ' Otherwise they are left to normal processing.
                If UCase(Trim(FixedAmount)) = "Y" Then
                    e.Handled = True
                Else
                    e.Handled = False
                End If
            End If
        End If

    End Sub

    Private Sub RadioCash_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioCash.Enter

    End Sub

    Private Sub RadioCash_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioCash.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Uses the same compcode list as the amount handler, so for these values the remarks
            ' field is also passed over. TxtRemarks_KeyDown acts only when the argument it
            ' receives carries the Enter key.
            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                TxtRemarks_KeyDown(TxtRemarks, E1)
            Else
                TxtRemarks.Focus()
            End If
        End If
    End Sub

    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Some compcode values always go to the agent name first. Otherwise the manual receipt
            ' number is either focused for typing or, when ManualReceiptNo is off, its handler
            ' gets this same Enter event so that step runs without stopping.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Then
                CboManualAgentName.Focus()
            ElseIf ManualReceiptNo = True Then
                TxtManualRecNo.Focus()
            Else
                TxtManualRecNo_KeyDown(TxtManualRecNo, e)
            End If
        End If
    End Sub

    Private Sub TxtWeight_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWeight.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves on to TxtNo_Ins, and every other key is marked handled.
    ''' </summary>
    Private Sub TxtWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWeight.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtNo_Ins.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub LstAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        Dim X As Integer = 0
        With LstAdd
            ' Only the first selected row is removed, even when several are selected.
            If e.KeyCode = Keys.Delete And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                ' Renumbers the remaining rows so their Text runs 1 to Count. For example,
                ' deleting row 2 of three leaves the rows numbered 1 and 2.
                For X = 1 To .Items.Count
                    .Items(X - 1).Text = X
                Next
            End If
        End With
    End Sub

    Private Sub TxtNo_Ins_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNo_Ins.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
