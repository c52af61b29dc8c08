Imports OBVITO.conset

Partial Public Class FrmSavClosing
    Inherits System.Windows.Forms.Form

    Private Sub CboChangeScheme_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboChangeScheme.Leave
        Call BackColorSk(sender, 0)
        Dim Amount As Double
        If Trim(CboChangeScheme.Text) <> "" Then

            Dim Rrate As String = ""
            Dim rs As SqlClient.SqlDataReader

            rs = SKDATA("select * from Scheme where schemecode=" & Val(Mid(CboChangeScheme.Text, InStr(Trim(CboChangeScheme.Text), "`") + 1)) & "", MainCon)
            TxtcMonths.Text = ""
            TxtcAmount.Text = ""
            TxtcInterestPer.Text = ""
            TxtcIntAmount.Text = ""
            ' Reset before the lookup so values from a previously chosen scheme do not carry over
            ' when this scheme's columns are null.
            cSchemeYear = ""
            cSchemeWC = ""
            cSchemeMetal = ""
            FixedScheme = "N"
            MaturityDateValid = True
            RestrictInterest = False
            If rs.Read Then
                If Not rs("No_Ins") Is DBNull.Value Then TxtcMonths.Text = rs("No_Ins")
                If Not rs("Interest") Is DBNull.Value Then TxtcInterestPer.Text = rs("Interest")
                If Not rs("Interest_Amount") Is DBNull.Value Then TxtcIntAmount.Text = rs("Interest_Amount")
                TxtcAmount.Text = Format(Val(TxtTotalAmt.Text), "0.00")
                If Not rs("YearControl") Is DBNull.Value Then cSchemeYear = rs("YearControl")
                If Not rs("WeightCash") Is DBNull.Value Then cSchemeWC = rs("WeightCash")
                If Not rs("Metal") Is DBNull.Value Then cSchemeMetal = rs("Metal")
                ' Maturity is the receipt date plus No_Ins months. For example, 11 instalments
                ' from 15 Jan gives 15 Dec. DateAdd clamps to the month end, so 31 Jan plus 1
                ' month gives 28 or 29 Feb.
                DtpMaturity.Value = DateAdd("m", Val(TxtcMonths.Text), DtpRecDate.Value)
                If Not rs("RestrictValue") Is DBNull.Value Then Rrate = rs("RestrictValue")
                If Not rs("FixedScheme") Is DBNull.Value Then FixedScheme = UCase(Trim(rs("FixedScheme") & ""))
            Else
                MsgBox("Invalid Scheme")
                Exit Sub
            End If
            ' Runs only after a scheme row was read, since a missing row exits above. Only an
            ' explicit "N" turns the maturity-date check off; null or any other value keeps it on.
            If Not rs("RestrictMaturityDate") Is DBNull.Value Then
                If UCase(Trim(rs("RestrictMaturityDate"))) = "N" Then
                    MaturityDateValid = False
                End If
            End If
            If Not rs("RestrictInterest") Is DBNull.Value Then
                If UCase(Trim(rs("RestrictInterest"))) = "Y" Then
                    RestrictInterest = True
                End If
            End If
            If UCase(Trim(cSchemeWC)) = "W" Then
                ' Weight schemes need both the gold and silver rates for the receipt date, at the
                ' purities set in parameters. A zero rate stops the change.
                If Val(bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G")) = 0 Then
                    MsgBox("Fill Gold Rate") : Exit Sub
                End If
                If Val(bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S")) = 0 Then
                    MsgBox("Fill Silver Rate") : Exit Sub
                End If
            End If
            Amount = Val(SKPARAMCONTROL("SAVINGSAMTRESTRICTVALUE", "ParamDouble"))
            ' Restriction applies only when the parameter amount is positive and the scheme's
            ' RestrictValue is "Y".
            If Amount > 0 And UCase(Trim(Rrate)) = "Y" Then
                ChkRestrict.Checked = True
            Else
                ChkRestrict.Checked = False
            End If
            NewSavings = True
            ' Lists only open, not deleted accounts of the target scheme, in SavNo order, as
            ' candidates for linking.
            rs = SKDATA("select * from SavMaster where schemecode=" & Val(Mid(CboChangeScheme.Text, InStr(Trim(CboChangeScheme.Text), "`") + 1)) & _
                        " and isnull(closed,'')<>'Y' and isnull(de,'')<>'Y' order by SavNo", TranCon)
            R = 0 : CmbCSavNo.Items.Clear()
            Do While rs.Read

                If Not rs("SavNo") Is DBNull.Value Then
                    CmbCSavNo.Items.Add(rs("SavNo"))
                    R = R + 1
                End If
            Loop
            ' R counts only non-null SavNo rows. With none, focus goes back to the scheme so
            ' another can be picked.
            If R = 0 Then
                MsgBox("No Savings Found") : CboChangeScheme.Focus() : Exit Sub
            End If
            CmbCSavNo.Focus()
        Else
            MsgBox("Please Fill SchemeName") : CboChangeScheme.Focus()
        End If

    End Sub

    Private Sub CboChangeScheme_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboChangeScheme.SelectedIndexChanged

    End Sub

    Private Sub lblSchemeChange_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TxtCRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCRemarks.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Saving requires the SK8 right for the logged-in user.
            If SKAccess("SK8", Val(MainForm.lblUserCode.Text)) = False Then
                MsgBox("Access Not Allow") : Exit Sub
            End If
            SaveCloseNew = True : ClosingMem = False
            ' For these company codes a staff member is mandatory. It must match an operator short
            ' name that is neither retired nor deleted, and that operator's code and name are
            ' shown for the save.
            If Trim(UCase(compcode)) = "SRR69" Or Trim(UCase(compcode)) = "SRR70" _
            Or Trim(UCase(compcode)) = "SRR87" Or Trim(UCase(compcode)) = "SRR88" _
            Or Trim(UCase(compcode)) = "SRRAX" Or Trim(UCase(compcode)) = "SRRAY" Then
                If Trim(CboStaff.Text) = "" Then
                    MsgBox("Invalid Staff") : Exit Sub
                End If
                Dim rsOp As SqlClient.SqlDataReader = Nothing
                rsOp = SKDATA("Select * from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and Oper_ShName='" & _
                                Replace(Trim(CboStaff.Text), "'", "''") & "'", MainCon)
                If rsOp.Read Then
                    lblUserCode.Text = Val(rsOp("Oper_Code") & "")
                    lblUserName.Text = Trim(rsOp("OperName") & "")
                Else
                    MsgBox("Invalid Staff") : Exit Sub
                End If
            End If
            If Trim(UCase(compcode)) = "SRRA4" Or Trim(UCase(compcode)) = "SRRE8" Or Trim(UCase(compcode)) = "SRRH0" _
             Or Trim(UCase(compcode)) = "SRRI0" Or Trim(UCase(compcode)) = "SRRC8" Then
                ' For these company codes, scheme code 9 needs the carried amount plus the
                ' difference to reach at least 25000.
                If Val(Mid(CboChangeScheme.Text, InStr(Trim(CboChangeScheme.Text), "`") + 1)) = 9 Then
                    If (Val(TxtcAmount.Text) + Val(TxtDiff.Text)) < 25000 Then
                        MsgBox("Minimum Amount Rs.25000") : Exit Sub
                    End If
                End If
            End If
            If Trim(CboChangeScheme.Text) <> "" Then
                Dim rs As SqlClient.SqlDataReader
                ' FixedScheme is read again here instead of trusting the value set when the scheme
                ' was left.
                FixedScheme = "N"
                rs = SKDATA("select * from Scheme where schemecode=" & Val(Mid(CboChangeScheme.Text, InStr(Trim(CboChangeScheme.Text), "`") + 1)) & "", MainCon)
                If rs.Read Then
                    If Not rs("FixedScheme") Is DBNull.Value Then
                        FixedScheme = UCase(Trim(rs("FixedScheme") & ""))
                    End If
                Else
                    MsgBox("Invalid Scheme")
                    Exit Sub
                End If
                If FixedScheme = "Y" Then
                    ' A fixed scheme accepts only an instalment that exactly equals the carried
                    ' amount plus the difference and exists as a live FixedAmount row.
                    rs = SKDATA("select * from FixedAmount where schemecode=" & Val(Mid(CboChangeScheme.Text, InStr(Trim(CboChangeScheme.Text), "`") + 1)) & _
                    " and Ins_Amount=" & Val(Val(TxtcAmount.Text) + Val(TxtDiff.Text)) & " and isnull(de,'')<>'Y'", MainCon)
                    If rs.Read Then
                    Else
                        MsgBox("This Amount Not Fix in Bonus Master") : TxtCRemarks.Focus() : Exit Sub
                    End If
                End If
            Else
                MsgBox("Please Fill Scheme")
                CboChangeScheme.Focus()
                Exit Sub
            End If
            '''This For Change Gold And Silver Rate
            TxtGRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G")
            TxtSRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S")
            '''Till Here
            If UCase(Trim(SchemeWC)) = "W" Or UCase(Trim(cSchemeWC)) = "W" Then
                If Val(TxtGRate.Text) <= 0 Then MsgBox("Please GoldRate Fix") : Exit Sub
                If Val(TxtSRate.Text) <= 0 Then
                    MsgBox("Please SilverRate Fix") : Exit Sub
                End If
            End If
            ' The change is always saved as cash.
            ChkCash.Checked = True : ChkCash.Refresh()

            ' ClosingMem is the success flag between steps. It is cleared before SaveMaster and
            ' SaveTran, so each step must set it again for the next one to run. Otherwise "Not
            ' Save" is shown and the panel stays open.
            SaveClose()
            If ClosingMem Then
                If NewSavings Then
                    ClosingMem = False
                    SaveMaster()
                Else
                    ' When an existing account was chosen, no new master is created and the chosen
                    ' number is used for the transaction.
                    CbocSavNo = Trim(CmbCSavNo.Text)
                End If
            End If
            If ClosingMem Then : ClosingMem = False : SaveTran() : End If
            If Not ClosingMem Then MsgBox("Not Save") : Exit Sub
            SaveCloseNew = False
            ' Defaults back to a new account for the next change.
            NewSavings = True
            CmbCSavNo.Text = "" : PanelChange.Visible = False : CboSavNo.Focus()
        End If
    End Sub

    Private Sub cbohome_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbohome.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub cbohome_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbohome.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtCRemarks.Focus()
        End If
    End Sub

    Private Sub TxtSRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSRate.Enter
        Call BackColorSk(sender, 1)
    End Sub

End Class
