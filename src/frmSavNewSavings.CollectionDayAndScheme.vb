' Drives the scheme and collection-day part of the new savings entry. Choosing a scheme in
' CboScheme loads its Scheme table row into the form fields and form-level flags, then computes
' the maturity date. The collection type and collection day combos set the day range and decide
' where focus moves next. The scheme code and the weekly day number are both read as the number
' after a backtick in the combo text. Several branches depend on compcode, the numeric scheme code
' and EntMode; when EntMode is 2, dates are based on DtpEDate instead of DtpRecDate.
Imports System.Data.SqlClient
Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' On leaving the collection type, TxtAmount and TxtWeight are locked for two cases: company
    ''' code SRR52 with scheme code 4, and SRRAQ, SRRAR or SRRA0 with scheme code 2. Every other
    ''' case re-enables both, so an earlier lock does not persist after the scheme changes.
    ''' </summary>
    Private Sub cbocollectiontype_Leave(sender As Object, e As System.EventArgs) Handles cbocollectiontype.Leave
        BackColorSk(sender, 0)
        ' The scheme code is the number after the backtick. For example, "GOLD`4" gives InStr 5,
        ' Mid from 6 gives "4", and Val gives 4. With no backtick, InStr is 0 and Val reads the
        ' leading digits of the whole text.
        If UCase(Trim(compcode)) = "SRR52" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 4 Then
            TxtAmount.Enabled = False
            TxtWeight.Enabled = False
        ElseIf (UCase(Trim(compcode)) = "SRRAQ" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 2) Or (UCase(Trim(compcode)) = "SRRAR" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 2) Or (UCase(Trim(compcode)) = "SRRA0" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 2) Then
            TxtAmount.Enabled = False
            TxtWeight.Enabled = False
        Else
            TxtAmount.Enabled = True
            TxtWeight.Enabled = True
        End If
    End Sub

    Private Sub cbocollectiontype_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbocollectiontype.SelectedIndexChanged

    End Sub

    Private Sub TxtFromDay_Enter(sender As Object, e As System.EventArgs) Handles TxtFromDay.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtFromDay_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtFromDay.KeyDown
        ' Enter copies the start day into the end day as a default, so a single-day range needs
        ' only one entry.
        If e.KeyCode = Keys.Enter Then
            TxtToDay.Text = TxtFromDay.Text
            TxtToDay.Focus()
        End If
    End Sub

    Private Sub TxtToDay_Enter(sender As Object, e As System.EventArgs) Handles TxtToDay.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtToDay_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtToDay.KeyDown
        If e.KeyCode = Keys.Enter Then CboRecdType.Focus()
    End Sub

    Private Sub CboCollDay_Enter(sender As Object, e As System.EventArgs) Handles CboCollDay.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCollDay_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboCollDay.KeyDown
        ' Enter sets the day range by collection type: MONTHLY starts at day 1 with an empty end
        ' day, DAILY covers 1 to 31, and WEEKLY uses the day number carried by the chosen item.
        ' For MONTHLY and DAILY, these defaults are skipped when EntMode is 2, so the loaded range
        ' is kept.
        If e.KeyCode = Keys.Enter Then
            If Trim(cbocollectiontype.Text) = "MONTHLY" Then
                If EntMode <> 2 Then
                    TxtFromDay.Text = "1"
                    TxtToDay.Text = ""
                End If
                TxtFromDay.Focus()
            ElseIf Trim(cbocollectiontype.Text) = "DAILY" Then
                If EntMode <> 2 Then
                    TxtFromDay.Text = "1"
                    TxtToDay.Text = "31"
                End If
                ' When the gift checkbox is hidden, the collection frame is closed and focus goes
                ' straight to the amount, which is refilled from EAmount when EntMode is 2.
                If ChkGift.Visible = True Then
                    ChkGift.Focus()
                Else
                    FrameColl.Visible = False
                    If EntMode = 2 Then TxtAmount.Text = EAmount
                    TxtAmount.Focus()
                End If
            ElseIf Trim(cbocollectiontype.Text) = "WEEKLY" Then
                ' An item ending in "`3" yields day 3. An item with no numeric suffix yields 0 and
                ' is rejected below, with focus kept on the combo.
                TxtFromDay.Text = Val(Trim(Mid(Trim(CboCollDay.Text), InStr(Trim(CboCollDay.Text), "`") + 1)))
                If Val(TxtFromDay.Text) = 0 Then
                    MsgBox("Invalid Day")
                    CboCollDay.Focus()
                    Exit Sub
                End If
                ' Weekly collection falls on a single day, so the end day equals the start day.
                TxtToDay.Text = Val(TxtFromDay.Text)
                If ChkGift.Visible = True Then
                    ChkGift.Focus()
                Else
                    FrameColl.Visible = False
                    If EntMode = 2 Then TxtAmount.Text = EAmount
                    TxtAmount.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub CboScheme_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CboScheme.SelectedIndexChanged

        If Not Trim(CboScheme.Text) = "" Then
            ' Defaults are reset before reading, so values from a previously chosen scheme never
            ' survive when the new row leaves a column null.
            FixedScheme = "N"
            Dim RstValueSave As String = ""
            Dim rs As SqlDataReader
            ' The query uses the numeric code from the backtick suffix, and Val keeps that value
            ' numeric in the SQL text.
            rs = SKDATA("select * from Scheme" _
                  & " where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), MainCon)
            Txtmonths.Text = ""
            TxtMaturityDays.Text = ""
            TxtAmount.Text = ""
            TxtIntAmount.Text = ""
            TxtInterestPer.Text = ""
            SchemeYear = "" : SchemeWC = "" : SchemeMetal = ""
            TxtRecNo.Text = ""
            MaturityDateValid = True
            RestrictInterest = False
            If rs.Read = True Then
                If Not rs("No_Ins") Is DBNull.Value Then Txtmonths.Text = rs("No_Ins")
                If Not rs("MaturityDays") Is DBNull.Value Then TxtMaturityDays.Text = rs("MaturityDays")
                ' When the row gives no positive maturity days, they are approximated as 30 per
                ' instalment, so 12 instalments give 360 days.
                If Val(TxtMaturityDays.Text) <= 0 Then TxtMaturityDays.Text = Val(Txtmonths.Text) * 30
                If Not rs("Ins_Amount") Is DBNull.Value Then TxtAmount.Text = rs("Ins_Amount")
                If Not rs("Interest") Is DBNull.Value Then TxtInterestPer.Text = rs("Interest")
                If Not rs("Interest_Amount") Is DBNull.Value Then TxtIntAmount.Text = rs("Interest_Amount")
                If Not rs("YearControl") Is DBNull.Value Then SchemeYear = rs("YearControl")
                If Not rs("WeightCash") Is DBNull.Value Then SchemeWC = rs("WeightCash")
                If Not rs("Metal") Is DBNull.Value Then SchemeMetal = rs("Metal")
                If Not rs("RestrictValue") Is DBNull.Value Then RstValueSave = rs("RestrictValue")
                If Not rs("RestrictValue") Is DBNull.Value Then RstValueSave = rs("RestrictValue")

                ' FixedScheme stays "N" unless the row says otherwise. On a new entry (EntMode 1),
                ' a "Y" forces MONTHLY collection, and a HomeColl of "N" sets home collection to
                ' NO.
                If Not rs("FixedScheme") Is DBNull.Value Then FixedScheme = UCase(Trim(rs("FixedScheme") & ""))
                If Not rs("currentno") Is DBNull.Value Then TxtRecNo.Text = rs("currentno")
                If EntMode = 1 Then
                    If UCase(Trim(FixedScheme)) = "Y" Then cbocollectiontype.Text = "MONTHLY"
                    If Not rs("HomeColl") Is DBNull.Value Then
                        If UCase(Trim(rs("HomeColl"))) = "N" Then cbohome.Text = "NO"
                    End If
                End If
                ' MaturityDateValid and RestrictInterest keep their defaults of True and False and
                ' change only on an explicit "N" or "Y" in the row.
                If Not rs("RestrictMaturityDate") Is DBNull.Value Then
                    If UCase(Trim(rs("RestrictMaturityDate"))) = "N" Then MaturityDateValid = False
                End If
                If Not rs("RestrictInterest") Is DBNull.Value Then
                    If UCase(Trim(rs("RestrictInterest"))) = "Y" Then RestrictInterest = True
                End If

                lblMaturityDates.Text = "Maturity On"
                ' SRR52 with at most one instalment matures in 11 months. SRRAQ, SRRAR and SRRA0
                ' mature in 12 months for scheme code 2, and otherwise in their instalment count
                ' in months. All other companies add maturity days, so a 15 Jan record date plus
                ' 360 days gives 10 Jan of the next non-leap year.
                If Val(Txtmonths.Text) <= 1 And UCase(Trim(compcode)) = "SRR52" Then
                    DtpMaturity.Value = DateAdd(DateInterval.Month, 11, DtpRecDate.Value)
                    If EntMode = 2 Then DtpMaturity.Value = DateAdd(DateInterval.Month, 11, DtpEDate.Value)
                    lblMaturityDates.Text = "Maturity On" & vbCrLf & Format(DtpMaturity.Value, "dd/MMM/yyyy")
                ElseIf (UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0") Then
                    If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 2 Then
                        DtpMaturity.Value = DateAdd(DateInterval.Month, 12, DtpRecDate.Value)
                        If EntMode = 2 Then DtpMaturity.Value = DateAdd(DateInterval.Month, 12, DtpEDate.Value)
                        lblMaturityDates.Text = "Maturity On" & vbCrLf & Format(DtpMaturity.Value, "dd/MMM/yyyy")
                    Else
                        DtpMaturity.Value = DateAdd(DateInterval.Month, Val(Txtmonths.Text), DtpRecDate.Value)
                        If EntMode = 2 Then DtpMaturity.Value = DateAdd(DateInterval.Month, Val(Txtmonths.Text), DtpEDate.Value)
                        lblMaturityDates.Text = "Maturity On" & vbCrLf & Format(DtpMaturity.Value, "dd/MMM/yyyy")
                    End If
                Else
                    DtpMaturity.Value = DateAdd(DateInterval.Day, Val(TxtMaturityDays.Text), DtpRecDate.Value)
                    If EntMode = 2 Then DtpMaturity.Value = DateAdd(DateInterval.Day, Val(TxtMaturityDays.Text), DtpEDate.Value)
                    lblMaturityDates.Text = "Maturity On" & vbCrLf & Format(DtpMaturity.Value, "dd/MMM/yyyy")
                End If
            Else
                ' An unknown code leaves the fields cleared and exits before ChkRestrict is
                ' updated, so the checkbox keeps its previous state.
                MsgBox("Invalid Scheme") : Exit Sub
            End If

            ' The amount restriction is ticked only when the SAVINGSAMTRESTRICTVALUE parameter is
            ' positive and the scheme's RestrictValue is "Y". A zero or non-numeric parameter
            ' leaves it unticked for every scheme.
            Dim SaveLimit As Double = Val(SKPARAMCONTROL("SAVINGSAMTRESTRICTVALUE", "ParamDouble"))
            If SaveLimit > 0 And UCase(Trim(RstValueSave)) = "Y" Then
                ChkRestrict.Checked = True
            Else
                ChkRestrict.Checked = False
            End If
        End If


    End Sub

End Class
