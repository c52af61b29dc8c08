' Handles the Enter key in the amount box of a new savings entry. It checks the amount, reads the
' chosen scheme's row and fills the months, maturity days, interest and maturity date fields, then
' fetches gold and silver rates and works out a weight for weight-based schemes before moving
' focus to the cash box. Form-level scheme settings such as FixedScheme, SchemeWC and
' RestrictInterest are rewritten on each pass. For two company and scheme pairs, a zero amount is
' instead derived from a weight, and the code jumps back into the scheme lookup with that amount.
Imports System.Data.SqlClient
Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the Enter key does anything. All other keys fall through untouched.
    ''' </summary>
    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        Dim amtrestrict As Double, restrictvalue As String
        Dim dr As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            ' Val gives 0 for blank or non-numeric text, so empty input takes the Else branch,
            ' where weight-based entry can still apply.
            If Val(TxtAmount.Text) > 0 Then
                ' For the listed company codes, schemes 9, 14 and 16 reject amounts under 25000
                ' before any lookup. Control that re-enters through ReEnter skips this check.
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                    ' The scheme number is the numeric text after the first backtick in the combo
                    ' text, so "Plan`9" gives 9. With no backtick, InStr returns 0 and Val reads
                    ' the whole text from its start.
                    If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 9 Or Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 14 Or Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 16 Then
                        If Val(TxtAmount.Text) < 25000 Then
                            MsgBox("Minimum Amount Rs.25000")
                            Exit Sub
                        End If
                    End If
                End If
                If Not Trim(CboScheme.Text) = "" Then
' Label target for the weight-based branches below. They set TxtAmount first, then jump here to
' redo the scheme lookup.
ReEnter:
                    restrictvalue = ""
                    ' The form-level flags and fields are reset before reading, so a scheme whose
                    ' column is NULL does not keep the previous scheme's value.
                    FixedScheme = "N"
                    dr = SKDATA("select * from Scheme where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), MainCon)
                    Txtmonths.Text = "" : TxtMaturityDays.Text = ""
                    TxtIntAmount.Text = "" : TxtInterestPer.Text = ""
                    SchemeYear = "" : SchemeWC = "" : SchemeMetal = ""
                    MaturityDateValid = True : RestrictInterest = False
                    ' When no row matches the scheme number, the handler stops with a message and
                    ' the cleared fields stay blank.
                    If dr.Read Then
                        If Not dr("No_Ins") Is System.DBNull.Value Then
                            Txtmonths.Text = dr("No_Ins")
                        End If
                        If Not dr("MaturityDays") Is System.DBNull.Value Then
                            TxtMaturityDays.Text = dr("MaturityDays")
                        End If
                        ' When MaturityDays is missing or not positive, a 30-day month is assumed,
                        ' so 11 installments give 330 days.
                        If Val(TxtMaturityDays.Text) <= 0 Then
                            TxtMaturityDays.Text = Val(Txtmonths.Text) * 30
                        End If
                        If Not dr("Interest") Is System.DBNull.Value Then
                            TxtInterestPer.Text = dr("Interest")
                        End If
                        If Not dr("Interest_Amount") Is System.DBNull.Value Then
                            TxtIntAmount.Text = dr("Interest_Amount")
                        End If
                        If Not dr("YearControl") Is System.DBNull.Value Then
                            SchemeYear = dr("YearControl")
                        End If
                        If Not dr("WeightCash") Is System.DBNull.Value Then
                            SchemeWC = dr("WeightCash")
                        End If
                        If Not dr("Metal") Is System.DBNull.Value Then
                            SchemeMetal = dr("Metal")
                        End If
                        If Not dr("RestrictValue") Is System.DBNull.Value Then
                            restrictvalue = dr("RestrictValue")
                        End If
                        If Not dr("FixedScheme") Is System.DBNull.Value Then
                            FixedScheme = UCase(Trim(dr("FixedScheme") & ""))
                        End If
                        ' Only an explicit "N" clears MaturityDateValid. NULL or any other value
                        ' leaves it True.
                        If Not dr("RestrictMaturityDate") Is System.DBNull.Value Then
                            If UCase(Trim(dr("RestrictMaturityDate"))) = "N" Then
                                MaturityDateValid = False
                            End If
                        End If
                        ' Only an explicit "Y" sets RestrictInterest. Anything else leaves it
                        ' False.
                        If Not dr("RestrictInterest") Is System.DBNull.Value Then
                            If UCase(Trim(dr("RestrictInterest"))) = "Y" Then
                                RestrictInterest = True
                            End If
                        End If
                        lblMaturityDates.Text = "Maturity On"
                        ' For this company code, schemes with at most one installment mature 11
                        ' months after the receipt date. In this branch and the ones below, when
                        ' EntMode is 2 the base date is DtpEDate instead.
                        If Val(Txtmonths.Text) <= 1 And UCase(Trim(compcode)) = "SRR52" Then
                            DtpMaturity.Value = DateAdd(DateInterval.Month, 11, DtpRecDate.Value)
                            If EntMode = 2 Then
                                DtpMaturity.Value = DateAdd(DateInterval.Month, 11, DtpEDate.Value)
                            End If
                            lblMaturityDates.Text = "Maturity On" + vbCrLf + Format(DtpMaturity.Value, "dd/MMM/yyyy")
                        ElseIf UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                            If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 2 Then
                                DtpMaturity.Value = DateAdd(DateInterval.Month, 12, DtpRecDate.Value)
                                If EntMode = 2 Then
                                    DtpMaturity.Value = DateAdd(DateInterval.Month, 11, DtpEDate.Value)
                                End If
                                lblMaturityDates.Text = "Maturity On" + vbCrLf + Format(DtpMaturity.Value, "dd/MMM/yyyy")
                            Else
                                DtpMaturity.Value = DateAdd(DateInterval.Month, Val(Txtmonths.Text), DtpRecDate.Value)
                                If EntMode = 2 Then
                                    DtpMaturity.Value = DateAdd(DateInterval.Month, Val(Txtmonths.Text), DtpEDate.Value)
                                End If
                                lblMaturityDates.Text = "Maturity On" + vbCrLf + Format(DtpMaturity.Value, "dd/MMM/yyyy")
                            End If
                        Else
                            ' In the default case, maturity is counted in days, so 330 days after
                            ' 1 Jan gives a date in late November.
                            DtpMaturity.Value = DateAdd(DateInterval.Day, Val(TxtMaturityDays.Text), DtpRecDate.Value)
                            If EntMode = 2 Then
                                DtpMaturity.Value = DateAdd(DateInterval.Day, Val(TxtMaturityDays.Text), DtpEDate.Value)
                            End If
                            lblMaturityDates.Text = "Maturity On" + vbCrLf + Format(DtpMaturity.Value, "dd/MMM/yyyy")
                        End If
                    Else
                        MsgBox("Invalid Scheme")
                        Exit Sub
                    End If
                    ' ChkRestrict is ticked only when the SAVINGSAMTRESTRICTVALUE parameter is
                    ' positive and the scheme's RestrictValue is "Y".
                    amtrestrict = Val(SKPARAMCONTROL("SAVINGSAMTRESTRICTVALUE", "ParamDouble"))
                    If amtrestrict > 0 And UCase(Trim(restrictvalue)) = "Y" Then
                        ChkRestrict.Checked = True
                    Else
                        ChkRestrict.Checked = False
                    End If
                Else
                    MsgBox("Please Fill Scheme")
                    CboScheme.Focus()
                    Exit Sub
                End If

                ' The rates are looked up for the receipt date, with the purity taken from a
                ' parameter for each metal. Both are fetched even for cash schemes.
                TxtGRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G")
                TxtSRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S")
                ' Weight-cash "W" schemes need both rates to be positive, even though only the
                ' rate of the scheme's metal is used for the weight.
                If UCase(Trim(SchemeWC)) = "W" Then
                    If Val(TxtGRate.Text) <= 0 Then
                        MsgBox("Please GoldRate Fix")
                        Exit Sub
                    End If
                    If Val(TxtSRate.Text) <= 0 Then
                        MsgBox("Please SilverRate Fix")
                        Exit Sub
                    End If
                    If UCase(Trim(SchemeMetal)) = "G" Then
                        ' The weight is the amount divided by the rate, to three decimals, so
                        ' 10000 at 5000 per unit gives 2.000.
                        TxtWeight.Text = Format(Val(Val(TxtAmount.Text) / Val(TxtGRate.Text)), "0.000")
                    Else
                        TxtWeight.Text = Format(Val(Val(TxtAmount.Text) / Val(TxtSRate.Text)), "0.000")
                    End If
                Else
                    ' Schemes that are not weight-based carry no weight.
                    TxtWeight.Text = 0
                End If
                TxtBankcharges.Text = ""
                ' The full amount is proposed as cash, and bank charges are cleared so the payment
                ' split starts fresh.
                TxtCash.Text = Val(TxtAmount.Text)
                TxtCash.Focus()
                ' For the listed company codes, RadioCash's KeyDown handler is called directly
                ' with E1 after focus moves to the cash box.
                If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                    RadioCash_KeyDown(RadioCash, E1)
                End If
            Else
                ' For this company with scheme 8, a zero amount is replaced by a weight typed into
                ' a prompt. The amount is then computed from that weight.
                If UCase(Trim(compcode)) = "SRRD9" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 8 Then
                    TxtWeight.Text = Val(InputBox("Enter the Weight", "M.Example"))
                    TxtWeight.Text = Format(Val(TxtWeight.Text), "0.000")
                    If Val(TxtWeight.Text) <= 0 Then
                        MsgBox("Invalid Weight")
                        TxtAmount.Focus()
                    Else
                        TxtGRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G")
                        TxtSRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S")
                        If Val(TxtGRate.Text) <= 0 Then
                            MsgBox("Please GoldRate Fix")
                            Exit Sub
                        End If
                        ' The amount is the weight times the gold rate, rounded to whole units,
                        ' and the weight is then recomputed from that rounded amount. For example,
                        ' 1.234 at 5000 gives 6170 and then 1.234 again.
                        TxtAmount.Text = Format(Val(TxtWeight.Text) * Val(TxtGRate.Text), "0")
                        TxtWeight.Text = Format(Val(Val(TxtAmount.Text) / Val(TxtGRate.Text)), "0.000")
                        ' The jump lands inside the positive-amount branch. When that branch
                        ' finishes, control leaves the outer If, so the "Please Fill Amount"
                        ' message below is not reached.
                        GoTo ReEnter
                    End If
                ElseIf UCase(Trim(compcode)) = "AEJ12" And (Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 16 Or Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 17) Then
                    TxtWeight.Text = 0.5
                    If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 17 Then TxtWeight.Text = 0.25
                    If Val(TxtWeight.Text) <= 0 Then
                        MsgBox("Invalid Weight")
                        TxtAmount.Focus()
                    Else
                        TxtGRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G")
                        TxtSRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S")
                        If Val(TxtGRate.Text) <= 0 Then
                            MsgBox("Please GoldRate Fix")
                            Exit Sub
                        End If
                        TxtAmount.Text = Format(Val(TxtWeight.Text) * Val(TxtGRate.Text), "0")
                        TxtWeight.Text = Format(Val(Val(TxtAmount.Text) / Val(TxtGRate.Text)), "0.000")
                        GoTo ReEnter
                    End If
                End If
                ' This message is reached when the amount is zero and no weight-based path
                ' applied, or when the weight entered was not positive.
                MsgBox("Please Fill Amount")
                TxtAmount.Focus()
            End If '   If Val(TxtAmount.Text) > 0 Then

        End If

    End Sub
End Class
