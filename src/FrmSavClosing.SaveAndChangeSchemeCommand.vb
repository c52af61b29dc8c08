' Drives the change-scheme panel of the savings closing form and a few input helpers. The
' change-scheme button shows the panel and fills CboChangeScheme with schemes, chosen by the
' company code. Pressing Enter in that combo loads the scheme row into the c-prefixed text boxes
' and shared fields such as cSchemeWC, FixedScheme, MaturityDateValid and RestrictInterest. It
' then checks the day's bullion rates for weight schemes and lists the scheme's open savings
' numbers in CmbCSavNo, which takes focus next. Pressing Escape hides the panel and resets
' SaveCloseNew and NewSavings.
Imports System.Data.SqlClient
Partial Public Class FrmSavClosing
    Inherits System.Windows.Forms.Form

    Private Sub txtinterest_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtinterest.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub txtinterest_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtinterest.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Passes the same key event to CboSavNo_KeyDown with CboSavNo as sender, so Enter here
            ' runs that combo's Enter handling.
            CboSavNo_KeyDown(CboSavNo, e)
        End If
    End Sub
    Private Sub TxtGRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtGRate.KeyPress
        ' Setting Handled drops every typed character, so the rate box stays read-only by keyboard
        ' whenever RateAccess is False.
        If RateAccess = False Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Str is late-bound, so any control with a BackColor works. Pattern 1 gives Aqua and any other
    ''' value gives White.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.BackColor = Color.White
        End If
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click


    End Sub
    Private Sub LblSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub


    Private Sub cmdChangeScheme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChangeScheme.Click
        With PanelChange
            .Visible = True
            .Width = 247
            .Height = 194
        End With
        ' All three queries skip schemes whose Active or NewSavAllow is 'N', and isnull lets rows
        ' with nulls through. The codes in this list sort by SchemeCode descending, the next list
        ' also excludes scheme code 10, and all other codes sort by name.
        If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Or UCase(Trim(conset.compcode)) = "SRR99" Or UCase(Trim(conset.compcode)) = "SRRAA" Or UCase(Trim(conset.compcode)) = "SRR09" Or UCase(Trim(conset.compcode)) = "SRR13" Or UCase(Trim(conset.compcode)) = "SRR14" Or UCase(Trim(conset.compcode)) = "SRR15" Or UCase(Trim(conset.compcode)) = "SRR16" Or UCase(Trim(conset.compcode)) = "SRR17" Or UCase(Trim(conset.compcode)) = "SRR18" Or UCase(Trim(conset.compcode)) = "SRR19" Or UCase(Trim(conset.compcode)) = "SRR20" Or UCase(Trim(conset.compcode)) = "SRR21" Or UCase(Trim(conset.compcode)) = "SRR22" Or UCase(Trim(conset.compcode)) = "SRR23" Or UCase(Trim(conset.compcode)) = "SRR72" Or UCase(Trim(conset.compcode)) = "SRRAT" Then
            CboChangeScheme = conset.FillComboBox(CboChangeScheme, "select SchemeName Name,SchemeCode Code from Scheme where isnull(Active,'')<>'N'  and isnull(NewSavAllow,'')<>'N' Order By SchemeCode desc", conset.MainCon, "")
        Else
            If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRR83" Then
                CboChangeScheme = conset.FillComboBox(CboChangeScheme, "select SchemeName Name,SchemeCode Code from Scheme where isnull(Active,'')<>'N'  and isnull(NewSavAllow,'')<>'N' and schemecode not in(10) order by SchemeName", conset.MainCon, "")
            Else
                CboChangeScheme = conset.FillComboBox(CboChangeScheme, "select SchemeName Name,SchemeCode Code from Scheme where isnull(Active,'')<>'N'  and isnull(NewSavAllow,'')<>'N' order by SchemeName", conset.MainCon, "")
            End If
        End If
        ' Preselects the first scheme so Enter works at once; an empty list leaves the text
        ' unchanged.
        If CboChangeScheme.Items.Count >= 1 Then CboChangeScheme.Text = CboChangeScheme.Items(0)
        CboChangeScheme.Focus()
    End Sub
    Private Sub CboChangeScheme_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboChangeScheme.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboChangeScheme_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboChangeScheme.KeyDown
        Dim rr As SqlDataReader
        Dim restrictval As String = ""
        Dim RegOrSInt As Double
        ' Escape abandons the change, clearing SaveCloseNew, setting NewSavings and returning
        ' focus to the button.
        If e.KeyCode = Keys.Escape Then
            PanelChange.Visible = False
            SaveCloseNew = False
            NewSavings = True
            cmdChangeScheme.Focus()
            Exit Sub

        End If

        If e.KeyCode = Keys.Enter Then
            If Trim(CboChangeScheme.Text) <> "" Then
                ' The scheme code is read after the backtick in the combo text, e.g. "Gold`12"
                ' gives InStr 5, Mid from 6 gives "12" and Val gives 12. Without a backtick InStr
                ' is 0, so Val reads the leading number of the whole text.
                rr = conset.SKDATA("select * from Scheme where schemecode=" & Val(Mid(CboChangeScheme.Text, InStr(Trim(CboChangeScheme.Text), "`") + 1)), conset.MainCon)

                ' Clears values from any earlier scheme first, so a null column in the new row
                ' leaves a blank or default rather than a stale value.
                TxtcMonths.Text = ""
                TxtcAmount.Text = ""
                TxtcInterestPer.Text = ""
                TxtcIntAmount.Text = ""

                cSchemeYear = ""
                cSchemeWC = ""
                cSchemeMetal = ""
                FixedScheme = "N"
                MaturityDateValid = True


                RestrictInterest = False
                If rr.Read = True Then
                    If rr("No_Ins") IsNot DBNull.Value Then TxtcMonths.Text = rr("No_Ins")
                    If rr("Interest") IsNot DBNull.Value Then TxtcInterestPer.Text = rr("Interest")
                    If rr("Interest_Amount") IsNot DBNull.Value Then TxtcIntAmount.Text = rr("Interest_Amount")
                    ' The amount comes from the form total, not the scheme, e.g. "1500" becomes
                    ' "1500.00".
                    TxtcAmount.Text = Format(Val(TxtTotalAmt.Text), "0.00")
                    If rr("YearControl") IsNot DBNull.Value Then cSchemeYear = rr("YearControl")
                    If rr("WeightCash") IsNot DBNull.Value Then cSchemeWC = rr("WeightCash")
                    If rr("Metal") IsNot DBNull.Value Then cSchemeMetal = rr("Metal")
                    ' Maturity is the receipt date plus No_Ins months; a blank month count adds
                    ' zero.
                    DtpMaturity.Value = DateAdd(DateInterval.Month, Val(TxtcMonths.Text), DtpRecDate.Value)
                    If rr("RestrictValue") IsNot DBNull.Value Then restrictval = rr("RestrictValue")
                    If rr("FixedScheme") IsNot DBNull.Value Then FixedScheme = UCase(Trim(rr("FixedScheme") & ""))
                Else
                    ' Leaves the cleared fields in place and keeps focus where it was.
                    MsgBox("Invalid Scheme")
                    Exit Sub
                End If

                If rr("RestrictMaturityDate") IsNot DBNull.Value Then
                    If UCase(Trim(rr("RestrictMaturityDate"))) = "N" Then
                        MaturityDateValid = False
                    End If
                End If

                If rr("RestrictInterest") IsNot DBNull.Value Then
                    If UCase(Trim(rr("RestrictInterest"))) = "Y" Then
                        RestrictInterest = True
                    End If
                End If

                ' Only weight schemes ("W", any case) need rates. A zero bullion rate at the
                ' configured purity for the receipt date stops the change until that rate is
                ' entered.
                If UCase(Trim(cSchemeWC)) = "W" Then
                    If Val(conset.bullion(CDate(Format(DtpRecDate.Value, "dd/MMM/yyyy")), Val(conset.SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G")) = 0 Then
                        MsgBox("Fill Gold Rate")
                        Exit Sub
                    End If
                    If Val(conset.bullion(CDate(Format(DtpRecDate.Value, "dd/MMM/yyyy")), Val(conset.SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S")) = 0 Then
                        MsgBox("Fill Silver Rate")
                        Exit Sub
                    End If
                End If


                RegOrSInt = Val(conset.SKPARAMCONTROL("SAVINGSAMTRESTRICTVALUE", "ParamDouble"))
                ' The checkbox is ticked only when the parameter is above zero and the scheme's
                ' RestrictValue is "Y", e.g. 5000 with "y" ticks it, while 0 clears it whatever
                ' the flag.
                If RegOrSInt > 0 And UCase(Trim(restrictval)) = "Y" Then

                    ChkRestrict.Checked = True
                Else
                    ChkRestrict.Checked = False

                End If

                NewSavings = True

                ' Reuses rr for a second query on TranCon, listing savings in this scheme that are
                ' neither closed nor flagged by de = 'Y'.
                rr = conset.SKDATA("select * from SavMaster where schemecode=" & Val(Mid(CboChangeScheme.Text, InStr(Trim(CboChangeScheme.Text), "`") + 1)) & " and isnull(closed,'')<>'Y' and isnull(de,'')<>'Y' order by SavNo", conset.TranCon)
                R = 0
                CmbCSavNo.Items.Clear()
                Do While rr.Read = True
                    If rr("SavNo") IsNot DBNull.Value Then
                        CmbCSavNo.Items.Add(rr("SavNo"))
                        R = R + 1
                    End If
                Loop
                ' R counts only rows with a non-null SavNo; with none the user must pick another
                ' scheme.
                If R = 0 Then
                    MsgBox("No Savings Found")
                    CboChangeScheme.Focus()
                    Exit Sub
                End If

                CmbCSavNo.Focus()
            Else
                MsgBox("Please Fill SchemeName")
                CboChangeScheme.Focus()

            End If
            Exit Sub
        End If

    End Sub


End Class
