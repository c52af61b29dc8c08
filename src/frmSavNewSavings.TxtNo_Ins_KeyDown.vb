' Validates a new-savings entry when Enter is pressed in the installment box, then takes one of
' two paths. In edit mode (EntMode 2) it checks one or two passwords and hands off to SavingsEdit.
' Otherwise it saves the master through SaveMaster and builds transaction rows in the LstAdd list
' view for SaveTran. Every check exits early with a message, so nothing is written until all of
' them pass. Form-level state links the steps: SavingsAuto, EntMode, SavingsSave,
' GiftAmount/GiftAcCode, AdvanceCode/AdvanceAdjtChitCode and tcuscode. SaveMaster must report
' success before any rows are built, and cls plus CmdAdd_Click reset the form afterwards.
Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the Enter key starts validation and saving; any other key just has e.Handled set at the
    ''' end. The checks run in a fixed order, and the first one that fails stops the handler with
    ''' Exit Sub.
    ''' </summary>
    Private Sub TxtNo_Ins_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNo_Ins.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim sm As Integer
            Dim RsTemp As System.Data.SqlClient.SqlDataReader = Nothing
            ' Cash is selected right after Coll runs, so unless the selection changes later, the
            ' pay-type chains below produce "C" and take the cash-account path.
            Call Coll()
            RadioCash.Checked = True
            ' For manual entries, the collection split must tally the amount. Cash, cheque, card,
            ' advance and GTotal are summed and rounded to 2 places, then compared with TxtAmount
            ' rounded the same way. Example: cash 1000 + cheque 500 with amount 1500 passes;
            ' amount 1500.004 rounds to 1500.00 and also passes. Auto entries skip both this check
            ' and the negative-cash check.
            If SavingsAuto = False Then
                If Val(TxtCash.Text) < 0 Then
                    MsgBox("Invalid Cash Amount")
                    Exit Sub
                End If
                If Math.Round(Val(Val(TxtCash.Text) + Val(TxtCheque.Text) + Val(TxtCreditCard.Text) + Val(TxtAdvance.Text) + Val(TxtGTotal.Text)), 2) <> Math.Round(Val(TxtAmount.Text), 2) Then
                    MsgBox("Amount : " & Val(TxtAmount.Text) & " Not Tally Collection Amt : " & Val(Val(TxtCash.Text) + Val(TxtCheque.Text) + Val(TxtCreditCard.Text) + Val(TxtAdvance.Text) + Val(TxtGTotal.Text)), MsgBoxStyle.Critical, "P.Anand")
                    Exit Sub
                End If
            End If
            Dim xCashReceivedLimit As Double = 0
            ' The limit comes from ParamControl as text and is passed through Val. A blank or zero
            ' value switches the check off, and it is skipped when cash is zero. Example: limit
            ' 20000 with cash 25000 is rejected; limit 0 lets any cash amount through.
            xCashReceivedLimit = Val(Trim(SKPARAMCONTROL("CASHRECEIVEDLIMIT", "PARAMLONG")))
            If Val(xCashReceivedLimit) > 0 And Val(TxtCash.Text) <> 0 Then
                If Val(TxtCash.Text) > Val(xCashReceivedLimit) Then
                    MsgBox("Cash Limit " & Val(xCashReceivedLimit))
                    Exit Sub
                End If
            End If
            ' The scheme code is whatever follows the backtick in the combo text, read with Val.
            ' Example: "Gold`2" gives 2. With no backtick, InStr returns 0, so Mid starts at
            ' position 1 and Val reads from the start of the text. The same parse is repeated
            ' everywhere the scheme code is needed below.
            If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 2 Then
                    If Val(TxtAmount.Text) < 5000 Then
                        MsgBox("Amount Less than 5000")
                        Exit Sub
                    End If
                End If
            End If
            ' For these company codes a staff short name is required. An empty box only moves
            ' focus, with no message. The name must match an operator not flagged Retd or de. Its
            ' Oper_Code is stored in lblUserCode, and quotes are doubled so the name stays a valid
            ' SQL literal.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Then
                If Trim(CboStaff.Text) = "" Then
                    CboStaff.Focus()
                    Exit Sub
                End If
                RsTemp = SKDATA("Select * from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and Oper_ShName='" & Replace(Trim(CboStaff.Text), "'", "''") & "'", MainCon)
                If RsTemp.Read Then
                    lblUserCode.Text = Val(RsTemp("Oper_Code") & "")
                Else
                    MsgBox("Invalid Staff")
                    Exit Sub
                End If
            End If
            ' A nominee type is required only when a nominee name has been entered.
            If Trim(TxtNominee.Text) <> "" And Trim(CboNomineeType.Text) = "" Then
                MsgBox("Invalid Nomoniee Type")
                Exit Sub
            End If

            ' For these company codes, ID proof, ID number, nominee and nominee type are all
            ' mandatory; each failure puts focus on the missing field. Schemes 9, 14 and 16 also
            ' need an amount of at least 25000, so 24999 is rejected.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                If Trim(TxtIDProof.Text) = "" Then
                    MsgBox("Please Fill IDProof")
                    TxtIDProof.Focus()
                    Exit Sub
                End If
                If Trim(TxtIDDetails.Text) = "" Then
                    MsgBox("Please Fill ID NO")
                    TxtIDDetails.Focus()
                    Exit Sub
                End If
                If Trim(TxtNominee.Text) = "" Then
                    MsgBox("Please Fill Nominee")
                    TxtNominee.Focus()
                    Exit Sub
                End If
                If Trim(CboNomineeType.Text) = "" Then
                    MsgBox("Please Fill Nominee Type")
                    CboNomineeType.Focus()
                    Exit Sub
                End If

                If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 9 Or Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 14 Or Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 16 Then
                    If Val(TxtAmount.Text) < 25000 Then
                        MsgBox("Minimum Amount Rs.25000")
                        Exit Sub
                    End If
                End If
            End If
            ' New manual entries take the receipt date from the latest DateSession CurDate for
            ' project 1. Max without GROUP BY returns one row even on an empty table, so an empty
            ' table reaches the blank-value Else and closes the form. Assigning the formatted text
            ' drops any time portion.
            If EntMode <> 2 And SavingsAuto = False Then
                RsTemp = SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=1", TranCon)
                If RsTemp.Read Then
                    If Trim(RsTemp("Dates") & "") <> "" Then
                        DtpRecDate.Value = Format(RsTemp("Dates"), "dd/MMM/yyyy")
                    Else
                        MsgBox("Date Session Failed")
                        Me.Close()
                        Exit Sub
                    End If
                Else
                    MsgBox("Date Session Failed")
                    Me.Close()
                    Exit Sub
                End If
            End If
            ' GST ledger codes are checked only when a GST percentage is set. All six pay/receive
            ' codes must be nonzero; they are checked in order and the first missing one is
            ' reported.
            If SavGSTPercentage <> 0 Then
                If Val(SavCGSTPayCode) = 0 Then
                    MsgBox("Kindly UpDate SAVCGSTPAYCODE in ParamControl")
                    Exit Sub
                End If
                If Val(SavCGSTRecCode) = 0 Then
                    MsgBox("Kindly UpDate SAVCGSTRECCODE in ParamControl")
                    Exit Sub
                End If
                If Val(SavSGSTPayCode) = 0 Then
                    MsgBox("Kindly UpDate SAVSGSTPAYCODE in ParamControl")
                    Exit Sub
                End If
                If Val(SavSGSTRecCode) = 0 Then
                    MsgBox("Kindly UpDate SAVSGSTRECCODE in ParamControl")
                    Exit Sub
                End If
                If Val(SavIGSTPayCode) = 0 Then
                    MsgBox("Kindly UpDate SAVIGSTPAYCODE in ParamControl")
                    Exit Sub
                End If
                If Val(SavIGSTRecCode) = 0 Then
                    MsgBox("Kindly UpDate SAVIGSTRECCODE in ParamControl")
                    Exit Sub
                End If
                ' The state and TIN codes are kept in shared variables and reloaded from
                ' ParamControl only when either one is blank. Both must be non-blank after
                ' reloading.
                If Trim(DefaultYourStateCode) = "" Or Trim(DefaultYourTinCode) = "" Then
                    DefaultYourStateCode = UCase(Trim(SKPARAMCONTROL("YOURSTATECODE", "ParamText")))
                    DefaultYourTinCode = UCase(Trim(SKPARAMCONTROL("YOURTINCODE", "ParamText")))
                    If Trim(DefaultYourStateCode) = "" Or Trim(DefaultYourTinCode) = "" Then
                        MsgBox("Kindly UpDate YOURSTATECODE and YOURTINCCODE in ParamControl")
                        Exit Sub
                    End If
                End If
                ' The customer code is the text after the backtick in the first selected LstAll
                ' item, so at least one item must be selected. The check passes only if Params has
                ' a row whose non-empty State equals that customer's State.
                RsTemp = SKDATA("select * from Params where isnull(State,'')<>'' and isnull(State,'')=(Select State from Customer where CusCode=" & Val(Trim(Mid(LstAll.SelectedItems(0).Text, InStr(Trim(LstAll.SelectedItems(0).Text), "`") + 1))) & ")", MainCon)
                If Not RsTemp.Read Then
                    MsgBox("Customer State Not Maping in Customer Address Kindly Update Customer State in Address Master -> Customer")
                    Exit Sub
                End If
            End If

            Dim Rs As System.Data.SqlClient.SqlDataReader
            ' The edit path resets EAmount and always ends with Exit Sub, so none of the
            ' new-savings code below runs in edit mode.
            If EntMode = 2 Then
                EAmount = 0

                ' If any undeleted transaction rows exist for this savings number, a separate
                ' previous-year password is needed first. FrmMsgBox is driven through the shared
                ' Msg* variables. PasswordChar is cleared after the dialog so later uses of the
                ' shared form show plain text. The entered text is trimmed and compared
                ' case-insensitively.
                RsTemp = SKDATA("select * from SavTranL where isnull(de,'')<>'Y' and SavNo='" & Replace(Trim(cboDubSavNo.Text), "'", "''") & "' ", TranCon)

                If RsTemp.Read Then
                    MsgReturn = ""
                    MsgMessage = "Previous Year Savings Change Password"
                    MsgTitle = "P.Anand"
                    My.Forms.FrmMsgBox.TxtInput.PasswordChar = "*"
                    My.Forms.FrmMsgBox.TxtInput.Text = ""
                    MsgShow = "3"
                    My.Forms.FrmMsgBox.ShowDialog()
                    My.Forms.FrmMsgBox.TxtInput.PasswordChar = ""
                    If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("SAVPREVYEAREDITPASSWORD", "PARAMTEXT")) Then

                    Else
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                End If

                ' The savings record must exist, must not be deleted or closed, and must belong to
                ' the branch chosen in CboBranch. Its stored Amount and JDate fill EAmount and
                ' DtpEDate, and the maturity calculation below works from that join date.
                RsTemp = SKDATA("select * from SavMaster where isnull(de,'')<>'Y' and SavNo='" & Replace(Trim(cboDubSavNo.Text), "'", "''") & "' and isnull(Closed,'')<>'Y'", TranCon)
                If RsTemp.Read Then
                    If Val(RsTemp("Branch") & "") <> Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)) Then
                        MsgBox("Other Branch Savings Not Allow for Edit")
                        Exit Sub
                    End If
                    EAmount = Val(RsTemp("Amount") & "")
                    DtpEDate.Value = Format(RsTemp("JDate"), "dd/MMM/yyyy")
                Else
                    MsgBox("Invalid Savings No")
                    Exit Sub
                End If

                ' A second password, SAVEDITPASSWORD, is required for every edit, whether or not
                ' the previous-year prompt appeared.
                MsgReturn = ""
                MsgMessage = "Enter Password"
                MsgTitle = "P.Anand"
                My.Forms.FrmMsgBox.TxtInput.PasswordChar = "*"
                My.Forms.FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                My.Forms.FrmMsgBox.ShowDialog()
                My.Forms.FrmMsgBox.TxtInput.PasswordChar = ""
                If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("SAVEDITPASSWORD", "PARAMTEXT")) Then
                    lblMaturityDates.Text = "Maturity On"
                    ' Maturity is counted from the join date. SRR52 with at most one month gets 11
                    ' months. SRRAQ/SRRAR/SRRA0 get 12 months for scheme 2, otherwise Txtmonths
                    ' months. Every other company adds TxtMaturityDays days; for example, 330 days
                    ' lands 330 days after the join date.
                    If Val(Txtmonths.Text) <= 1 And UCase(Trim(compcode)) = "SRR52" Then
                        DtpMaturity.Value = DateAdd(DateInterval.Month, 11, DtpEDate.Value)
                        lblMaturityDates.Text = "Maturity On" & vbCrLf & Format(DtpMaturity.Value, "dd/MMM/yyyy")
                    ElseIf UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Then
                        If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 2 Then
                            DtpMaturity.Value = DateAdd(DateInterval.Month, 12, DtpEDate.Value)
                            lblMaturityDates.Text = "Maturity On" & vbCrLf & Format(DtpMaturity.Value, "dd/MMM/yyyy")
                        Else
                            DtpMaturity.Value = DateAdd(DateInterval.Month, Val(Txtmonths.Text), DtpEDate.Value)
                            lblMaturityDates.Text = "Maturity On" & vbCrLf & Format(DtpMaturity.Value, "dd/MMM/yyyy")
                        End If
                    Else
                        DtpMaturity.Value = DateAdd(DateInterval.Day, Val(TxtMaturityDays.Text), DtpEDate.Value)
                        lblMaturityDates.Text = "Maturity On" & vbCrLf & Format(DtpMaturity.Value, "dd/MMM/yyyy")
                    End If
                    ' The amount is set back to the stored value before SavingsEdit runs. The gift
                    ' settings get the same check as the new path, so a gift amount without a gift
                    ' account stops the edit.
                    TxtAmount.Text = EAmount
                    GiftAmount = Val(SKPARAMCONTROL("SAVGIFTAMOUNT", "ParamLong"))
                    GiftAcCode = Val(SKPARAMCONTROL("SAVGIFTACCODE", "ParamLong"))
                    If Val(GiftAmount) <> 0 And Val(GiftAcCode) = 0 Then
                        MsgBox("Fill SAVGIFTACCODE in ParamControl")
                        Exit Sub
                    End If
                    SavingsEdit()
                Else
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
                Exit Sub
            End If

            ' The scheme must not be marked inactive or closed to new savings; if no row comes
            ' back, the entry is blocked. The reader is closed on both outcomes before Rs is
            ' reused.
            Rs = SKDATA("select * from Scheme where  isnull(Active,'')<>'N'  and isnull(NewSavAllow,'')<>'N' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), MainCon)

            If Rs.Read Then
            Else
                Rs.Close()
                MsgBox("This Scheme Not Allow New Savings")
                Exit Sub
            End If
            Rs.Close()
            ' Auto entries compute maturity from the receipt date plus TxtMaturityDays days,
            ' instead of the join date used when editing.
            If SavingsAuto = True Then
                DtpMaturity.Value = DateAdd(DateInterval.Day, Val(TxtMaturityDays.Text), DtpRecDate.Value)
                lblMaturityDates.Text = "Maturity On" & vbCrLf & Format(DtpMaturity.Value, "dd/MMM/yyyy")
            End If

            ' Lst refers to the LstAdd view, where the transaction rows are built. The three
            ' ParamControl reads that follow only confirm that the savings, cash (SAVCASHCODE,
            ' then CASHCODE) and bank codes exist before anything is built. The values are read
            ' again for each row later.
            Dim Lst As System.Windows.Forms.ListView
            Lst = LstAdd
            Dim SavAcCode As String = ""
            SavAcCode = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
            If Val(SavAcCode) = 0 Then
                MsgBox("Please Set SAVINGSCODE in ParamControl")
                Exit Sub
            End If
            'CASH CODE
            SavAcCode = ""
            SavAcCode = SKPARAMCONTROL("SAVCASHCODE", "ParamLong")
            If Val(SavAcCode) = 0 Then
                SavAcCode = SKPARAMCONTROL("CASHCODE", "ParamLong")
            End If
            If Val(SavAcCode) = 0 Then
                MsgBox("Please Set CASHCODE in ParamControl")
                Exit Sub
            End If
            'BANK CODE
            SavAcCode = ""
            SavAcCode = SKPARAMCONTROL("SAVBANKCODE", "ParamLong")
            If Val(SavAcCode) = 0 Then
                MsgBox("Please Set SAVBANKCODE in ParamControl")
                Exit Sub
            End If
            ' Clear removes both columns and items, and the 25 headers are then rebuilt. In the
            ' row-building code, the number passed to SubItems.Add is only its starting text,
            ' which is overwritten at once. Position comes from the order of adding: Add(k) lands
            ' at subitem index k+1, with the item's own text at index 0.
            Lst.Clear()
            Lst.Columns.Add("Nos", 35, HorizontalAlignment.Right)
            Lst.Columns.Add("Sav_No", 35, HorizontalAlignment.Right)
            Lst.Columns.Add("Amount", 45, HorizontalAlignment.Right)
            Lst.Columns.Add("Weight", 45, HorizontalAlignment.Right)
            Lst.Columns.Add("InsNo", 75, HorizontalAlignment.Right)
            Lst.Columns.Add("Remarks", 55, HorizontalAlignment.Right)
            Lst.Columns.Add("SchemeCode", 75, HorizontalAlignment.Right)
            Lst.Columns.Add("Rate", 45, HorizontalAlignment.Right)
            Lst.Columns.Add("Counter", 75, HorizontalAlignment.Right)
            Lst.Columns.Add("Branch", 100, HorizontalAlignment.Right)
            Lst.Columns.Add("PayType", 65, HorizontalAlignment.Right)
            Lst.Columns.Add("ChDDDate", 65, HorizontalAlignment.Right)
            Lst.Columns.Add("ChDDNo", 65, HorizontalAlignment.Right)
            Lst.Columns.Add("AcctCode", 65, HorizontalAlignment.Right)
            Lst.Columns.Add("Contra", 65, HorizontalAlignment.Right)
            Lst.Columns.Add("TCuscode", 65, HorizontalAlignment.Right)
            Lst.Columns.Add("MobileNo", 65, HorizontalAlignment.Right)
            Lst.Columns.Add("CusName", 65, HorizontalAlignment.Right)
            Lst.Columns.Add("BankCharges", 65, HorizontalAlignment.Right)
            Lst.Columns.Add("CreditCardAcCode", 65, HorizontalAlignment.Right)
            Lst.Columns.Add("GRate", 65, HorizontalAlignment.Right)
            Lst.Columns.Add("SRate", 65, HorizontalAlignment.Right)
            Lst.Columns.Add("AgentCode", 65, HorizontalAlignment.Right)
            Lst.Columns.Add("RecDate", 65, HorizontalAlignment.Right)
            Lst.Columns.Add("EmailID", 65, HorizontalAlignment.Right)

            'SRR52
            If UCase(Trim(compcode)) = "SRR52" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 4 And Val(TxtWeight.Text) < 1 Then
                MsgBox("Not Allow Weight Less than 1 Gm")
                Exit Sub
            End If
            If (UCase(Trim(compcode)) = "SRRAQ" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 2) Or (UCase(Trim(compcode)) = "SRRAR" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 2) Or (UCase(Trim(compcode)) = "SRRA0" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 2) Then
                If Val(TxtWeight.Text) < 1 Then
                    MsgBox("Not Allow Weight Less than 1 Gm")
                    Exit Sub
                End If
            End If

            ' The gift amount and gift account are stored in form-level fields for later save
            ' code. A nonzero gift with a zero account blocks saving.
            GiftAmount = Val(SKPARAMCONTROL("SAVGIFTAMOUNT", "ParamLong"))
            GiftAcCode = Val(SKPARAMCONTROL("SAVGIFTACCODE", "ParamLong"))
            If Val(GiftAmount) <> 0 And Val(GiftAcCode) = 0 Then
                MsgBox("Fill SAVGIFTACCODE in ParamControl")
                Exit Sub
            End If
            ' For these company codes, an agent (code after the backtick), a received type and a
            ' remainder are all required. FrameColl is shown before focus moves, so the empty
            ' field is visible. For other companies an agent is needed only when the home combo
            ' says YES.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Then
                If Val(Mid(cboAgent.Text, InStr(Trim(cboAgent.Text), "`") + 1)) = 0 Then
                    MsgBox("Invalid AgentName")
                    cboAgent.Focus()
                    Exit Sub
                End If
                If Trim(CboRecdType.Text) = "" Then
                    FrameColl.Visible = True
                    MsgBox("Fill Received Type")
                    CboRecdType.Focus()
                    Exit Sub
                End If
                If Trim(CboRemain.Text) = "" Then
                    FrameColl.Visible = True
                    MsgBox("Fill Remainder")
                    CboRemain.Focus()
                    Exit Sub
                End If
            ElseIf UCase(Trim(cbohome.Text)) = "YES" And Val(Mid(cboAgent.Text, InStr(Trim(cboAgent.Text), "`") + 1)) = 0 Then
                MsgBox("Invalid AgentName")
                cboAgent.Focus()
                Exit Sub
            End If

            ' Each advance grid row from 1 onward must belong to the selected customer, compared
            ' on column 11. A grid with only row 0 skips the loop.
            For sm = 1 To MsfAdvance.Rows.Count - 1
                If Val(MsfAdvance.Item(sm, 11) & "") <> Val(Trim(Mid(LstAll.SelectedItems(0).Text, InStr(Trim(LstAll.SelectedItems(0).Text), "`") + 1))) Then
                    MsgBox("Advance Fill Mismatch Customer")
                    Exit Sub
                End If
            Next sm
            ' Both advance codes are reset so earlier values don't carry over. They are filled
            ' only when an advance amount is entered, and then both must be configured.
            AdvanceCode = 0
            AdvanceAdjtChitCode = 0
            If Val(TxtAdvance.Text) <> 0 Then
                SavAcCode = ""
                SavAcCode = SKPARAMCONTROL("ADVANCECODE", "ParamLong")
                If Val(SavAcCode) = 0 Then
                    MsgBox("Please Set ADVANCECODE in ParamControl")
                    Exit Sub
                End If
                AdvanceCode = Val(SavAcCode)

                SavAcCode = ""
                SavAcCode = SKPARAMCONTROL("ADVANCEADJTCHITCODE", "ParamLong")
                If Val(SavAcCode) = 0 Then
                    MsgBox("Please Set ADVANCEADJTCHITCODE in ParamControl")
                    Exit Sub
                End If
                AdvanceAdjtChitCode = Val(SavAcCode)
            End If

            ' For SRRD9 scheme 8 and AEJ12 schemes 16 and 17, the weight must equal an Ins_Amount
            ' in an undeleted FixedAmount row for that scheme.
            If UCase(Trim(compcode)) = "SRRD9" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 8 Then
                Dim Rs1 As System.Data.SqlClient.SqlDataReader
                Rs1 = SKDATA("select * from FixedAmount where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and Ins_Amount=" & Val(TxtWeight.Text) & " and isnull(de,'')<>'Y'", MainCon)
                If Not Rs1.Read Then
                    MsgBox("Please Fix Weight in Scheme Bonus Master")
                    Exit Sub
                End If
            Else
                If (UCase(Trim(compcode)) = "AEJ12" And (Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 16 Or Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 17)) Then
                    Dim Rs1 As System.Data.SqlClient.SqlDataReader
                    Rs1 = SKDATA("select * from FixedAmount where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and Ins_Amount=" & Val(TxtWeight.Text) & " and isnull(de,'')<>'Y'", MainCon)
                    If Not Rs1.Read Then
                        MsgBox("Please Fix Weight in Scheme Bonus Master")
                        Exit Sub
                    End If
                End If
            End If

            ' SaveMaster writes the master record and sets SavingsSave. If it reports False, no
            ' transaction rows are built.
            SaveMaster()
            If SavingsSave = False Then
                MsgBox("Savings is Not Save")
                Exit Sub
            End If

            ' When CboMacSavNo has text, only the master is saved: the form is reset and reopened
            ' for a new entry without building rows or calling SaveTran.
            If Trim(CboMacSavNo.Text) <> "" Then
                Call cls()
                Call CmdAdd_Click(CmdAdd, e)
                Exit Sub
            End If
            'SavTran
            If SavingsAuto = True Then
                Dim j As Integer
                For j = 1 To Msf.Rows.Count - 1
                    RadioCash.Checked = True
                    ' The item text is a running row number (1, 2, …) because it uses the count
                    ' before the add.
                    Lst.Items.Add(Lst.Items.Count + 1)
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(0).Text = UCase(Trim(CboSavNo.Text))
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(1).Text = Format(Val(Msf.Item(j, 4) & ""), "0.00")
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(2).Text = Format(Val(Msf.Item(j, 6) & ""), "0.000")
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(3).Text = Val(Msf.Item(j, 7) & "")
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(4).Text = "Auto Convertion"
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(5).Text = Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1))
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(6).Text = Format(Val(Msf.Item(j, 5) & ""), "0.00")

                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(7).Text = Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(8).Text = Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))
                    ' Cash is set at the top of each pass, so this chain yields "C", and the next
                    ' block leaves the cheque date and number empty.
                    If RadioCash.Checked = True Then
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(9).Text = "C"
                    ElseIf RadioCheque.Checked = True Then
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(9).Text = "Q"
                    ElseIf RadioCredit.Checked = True Then
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(9).Text = "R"
                    ElseIf RadioDD.Checked = True Then
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(9).Text = "D"
                    ElseIf RadioMO.Checked = True Then
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(9).Text = "M"
                    ElseIf RadioOnline.Checked = True Then
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(9).Text = "O"
                    Else
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(9).Text = "C"
                    End If
                    If RadioCash.Checked = True Then
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(10).Text = ""
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(11).Text = ""
                    Else
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(10).Text = Trim(Msf.Item(j, 1) & "")
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(11).Text = Trim(TxtChDDNo.Text)
                    End If
                    ' The savings account code is read again for each row. If it is missing, the
                    ' list is cleared so SaveTran never gets partial rows.
                    SavAcCode = ""
                    SavAcCode = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
                    If Val(SavAcCode) = 0 Then
                        MsgBox("Please Set SAVINGSCODE in ParamControl")
                        Lst.Clear()
                        Exit Sub
                    End If
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(12).Text = Val(SavAcCode)
                    ' Cash and money-order rows take the cash code, falling back from SAVCASHCODE
                    ' to CASHCODE. Other modes use the bank code after the backtick in CboBank,
                    ' falling back to SAVBANKCODE when there is no backtick or the value is zero.
                    If RadioCash.Checked = True Or RadioMO.Checked Then
                        'CASH CODE
                        SavAcCode = ""
                        SavAcCode = SKPARAMCONTROL("SAVCASHCODE", "ParamLong")
                        If Val(SavAcCode) = 0 Then
                            SavAcCode = SKPARAMCONTROL("CASHCODE", "ParamLong")
                        End If
                        If Val(SavAcCode) = 0 Then
                            MsgBox("Please Set CASHCODE in ParamControl")
                            Exit Sub
                        End If
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(13).Text = Val(SavAcCode)
                    ElseIf RadioCheque.Checked = True Or RadioDD.Checked = True Or RadioCredit.Checked = True Or RadioOnline.Checked Then
                        'BANK CODE
                        SavAcCode = ""
                        If InStr(Trim(CboBank.Text), "`") > 0 Then
                            SavAcCode = Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1)))
                        End If
                        If Val(SavAcCode) = 0 Then
                            SavAcCode = SKPARAMCONTROL("SAVBANKCODE", "ParamLong")
                            If Val(SavAcCode) = 0 Then
                                MsgBox("Please Set SAVBANKCODE in ParamControl")
                                Exit Sub
                            End If
                        End If
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(13).Text = Val(SavAcCode)
                    End If
                    ' The customer code is also kept in the shared tcuscode field, besides being
                    ' written to the row.
                    tcuscode = Val(Trim(Mid(LstAll.SelectedItems(0).Text, InStr(Trim(LstAll.SelectedItems(0).Text), "`") + 1)))
                    '                               CusCo
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(14).Text = Val(tcuscode)
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(15).Text = Trim(MobileNo)
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(16).Text = Trim(CustomerName)
                    ' Card payments need the bank-charges account. For the listed companies,
                    ' charges are recalculated: 1% up to 2000, otherwise 2%, rounded by the "0"
                    ' format. Example: 2000 gives 20 and 2500 gives 50. Other companies keep
                    ' whatever TxtBankcharges already holds.
                    If RadioCredit.Checked = True Then
                        SavAcCode = ""
                        SavAcCode = SKPARAMCONTROL("SAVINGSCREDITCARDBANKCHARGESACCODE", "ParamLong")
                        If Val(SavAcCode) = 0 Then
                            MsgBox("Please Set SAVINGSCREDITCARDBANKCHARGESACCODE in ParamControl")
                            Lst.Clear()
                            Exit Sub
                        End If
                        If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Then
                            If Val(TxtAmount.Text) <= 2000 Then
                                TxtBankcharges.Text = Format(Val(Val(TxtAmount.Text) * 0.01), "0")
                            Else
                                TxtBankcharges.Text = Format(Val(Val(TxtAmount.Text) * 0.02), "0")
                            End If
                        End If
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(17).Text = Trim(TxtBankcharges.Text)
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(18).Text = Val(SavAcCode)
                    Else
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(17).Text = ""
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(18).Text = ""
                    End If

                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(19).Text = Format(Val(TxtGRate.Text), "0.00")
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(20).Text = Format(Val(TxtSRate.Text), "0.00")
                    SavAcCode = ""
                    ' Bonus applies only to fixed schemes with a positive amount. It is taken from
                    ' the FixedAmount row matching scheme, amount and installment number; with no
                    ' match, or a non-fixed scheme, it is 0.
                    If Val(Msf.Item(j, 4) & "") > 0 And UCase(Trim(FixedScheme)) = "Y" Then
                        Rs = SKDATA("Select * from FixedAmount where SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and Ins_Amount=" & Val(Msf.Item(j, 4) & "") & " and No_Ins=" & Val(Msf.Item(j, 7) & "") & " and isnull(de,'')<>'Y'", MainCon)
                        If Rs.Read Then
                            Lst.Items(Lst.Items.Count - 1).SubItems.Add(21).Text = Val(Rs("Bonus_Amount") & "")
                            Lst.Items(Lst.Items.Count - 1).SubItems.Add(22).Text = 0
                        Else
                            Lst.Items(Lst.Items.Count - 1).SubItems.Add(21).Text = 0
                            Lst.Items(Lst.Items.Count - 1).SubItems.Add(22).Text = 0
                        End If
                    Else
                        '                                 Bounosam
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(21).Text = 0
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(22).Text = 0
                    End If

                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(23).Text = Trim(Msf.Item(j, 1) & "")

                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(24).Text = Val(Msf.Item(j, 2) & "")
                Next j
            Else
                ' Manual entries build a single row. Its amount is the scheme's First_Ins_Amount
                ' when that is above zero, otherwise TxtAmount. Example: First_Ins_Amount 500 with
                ' TxtAmount 1000 stores 500.
                Lst.Items.Add(Lst.Items.Count + 1)
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(0).Text = UCase(Trim(CboSavNo.Text))
                Rs = SKDATA("select * from Scheme where isnull(First_Ins_Amount,0)>0 and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), MainCon)
                If Rs.Read Then
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(1).Text = Format(Val(Rs("First_Ins_Amount") & ""), "0.00")
                Else
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(1).Text = Format(Val(TxtAmount.Text), "0.00")
                End If
                Rs.Close()
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(2).Text = Format(Val(TxtWeight.Text), "0.000")
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(3).Text = Val(TxtNo_Ins.Text)
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(4).Text = Trim(TxtRemarks.Text)
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(5).Text = Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1))
                ' The rate column holds the gold rate when SchemeMetal is "G" and the TxtSRate
                ' value for any other metal.
                If UCase(Trim(SchemeMetal)) = "G" Then
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtGRate.Text), "0.00")
                Else
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtSRate.Text), "0.00")
                End If

                Lst.Items(Lst.Items.Count - 1).SubItems.Add(7).Text = Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(8).Text = Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))
                ' For these company codes with schemes 10, 15 or 17, the pay type is "WO". The
                ' date comes from C1FlexGrid3 row 1 column 13 and the number from column 10. All
                ' other cases use the radio-button chain, with a blank date and number for cash.
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                    If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 10 Or Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 15 Or Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 17 Then
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(9).Text = "WO"

                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(10).Text = Trim(C1FlexGrid3.Item(1, 13) & "")
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(11).Text = Val(C1FlexGrid3.Item(1, 10) & "")

                    Else
                        If RadioCash.Checked = True Then
                            Lst.Items(Lst.Items.Count - 1).SubItems.Add(9).Text = "C"
                        ElseIf RadioCheque.Checked = True Then
                            Lst.Items(Lst.Items.Count - 1).SubItems.Add(9).Text = "Q"
                        ElseIf RadioCredit.Checked = True Then
                            Lst.Items(Lst.Items.Count - 1).SubItems.Add(9).Text = "R"
                        ElseIf RadioDD.Checked = True Then
                            Lst.Items(Lst.Items.Count - 1).SubItems.Add(9).Text = "D"
                        ElseIf RadioMO.Checked = True Then
                            Lst.Items(Lst.Items.Count - 1).SubItems.Add(9).Text = "M"
                        ElseIf RadioOnline.Checked = True Then
                            Lst.Items(Lst.Items.Count - 1).SubItems.Add(9).Text = "O"
                        Else
                            Lst.Items(Lst.Items.Count - 1).SubItems.Add(9).Text = "C"
                        End If
                        If RadioCash.Checked = True Then
                            Lst.Items(Lst.Items.Count - 1).SubItems.Add(10).Text = ""
                            Lst.Items(Lst.Items.Count - 1).SubItems.Add(11).Text = ""
                        Else
                            Lst.Items(Lst.Items.Count - 1).SubItems.Add(10).Text = DtpChDate.Value.ToString("dd/MMM/yyyy")
                            Lst.Items(Lst.Items.Count - 1).SubItems.Add(11).Text = Trim(TxtChDDNo.Text)
                        End If
                    End If
                Else
                    If RadioCash.Checked = True Then
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(9).Text = "C"
                    ElseIf RadioCheque.Checked = True Then
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(9).Text = "Q"
                    ElseIf RadioCredit.Checked = True Then
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(9).Text = "R"
                    ElseIf RadioDD.Checked = True Then
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(9).Text = "D"
                    ElseIf RadioMO.Checked = True Then
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(9).Text = "M"
                    ElseIf RadioOnline.Checked = True Then
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(9).Text = "O"
                    Else
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(9).Text = "C"
                    End If
                    If RadioCash.Checked = True Then
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(10).Text = ""
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(11).Text = ""
                    Else
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(10).Text = DtpChDate.Value.ToString("dd/MMM/yyyy")
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(11).Text = Trim(TxtChDDNo.Text)
                    End If
                End If
                SavAcCode = ""
                SavAcCode = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
                If Val(SavAcCode) = 0 Then
                    MsgBox("Please Set SAVINGSCODE in ParamControl")
                    Lst.Clear()
                    Exit Sub
                End If
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(12).Text = Val(SavAcCode)
                If RadioCash.Checked = True Or RadioMO.Checked Then
                    'CASH CODE
                    SavAcCode = ""
                    SavAcCode = SKPARAMCONTROL("SAVCASHCODE", "ParamLong")
                    If Val(SavAcCode) = 0 Then
                        SavAcCode = SKPARAMCONTROL("CASHCODE", "ParamLong")
                    End If
                    If Val(SavAcCode) = 0 Then
                        MsgBox("Please Set CASHCODE in ParamControl")
                        Exit Sub
                    End If
                    ' For the same company and scheme combination paid in cash, the contra code is
                    ' set to a fixed literal instead of the configured cash code.
                    If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                        If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 10 Or Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 15 Or Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 17 Then
                            SavAcCode = 55780.00001
                        End If
                    End If
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(13).Text = Val(SavAcCode)
                ElseIf RadioCheque.Checked = True Or RadioDD.Checked = True Or RadioCredit.Checked = True Or RadioOnline.Checked Then
                    'BANK CODE
                    SavAcCode = ""
                    If InStr(Trim(CboBank.Text), "`") > 0 Then
                        SavAcCode = Val(Trim(Mid(Trim(CboBank.Text), InStr(Trim(CboBank.Text), "`") + 1)))
                    End If
                    If Val(SavAcCode) = 0 Then
                        SavAcCode = SKPARAMCONTROL("SAVBANKCODE", "ParamLong")
                        If Val(SavAcCode) = 0 Then
                            MsgBox("Please Set SAVBANKCODE in ParamControl")
                            Exit Sub
                        End If
                    End If
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(13).Text = Val(SavAcCode)
                End If
                tcuscode = Val(Trim(Mid(LstAll.SelectedItems(0).Text, InStr(Trim(LstAll.SelectedItems(0).Text), "`") + 1)))

                Lst.Items(Lst.Items.Count - 1).SubItems.Add(14).Text = Val(tcuscode)
                '                               Mobileno
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(15).Text = Trim(MobileNo)
                '                               Cusname
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(16).Text = Trim(CustomerName)
                ' This uses the same card-charge rule as the auto path: for the listed companies,
                ' 1% up to 2000 and 2% above, so 1500 gives 15.
                If RadioCredit.Checked = True Then
                    SavAcCode = ""
                    SavAcCode = SKPARAMCONTROL("SAVINGSCREDITCARDBANKCHARGESACCODE", "ParamLong")
                    If Val(SavAcCode) = 0 Then
                        MsgBox("Please Set SAVINGSCREDITCARDBANKCHARGESACCODE in ParamControl")
                        Lst.Clear()
                        Exit Sub
                    End If
                    If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Then
                        If Val(TxtAmount.Text) <= 2000 Then
                            TxtBankcharges.Text = Format(Val(Val(TxtAmount.Text) * 0.01), "0")
                        Else
                            TxtBankcharges.Text = Format(Val(Val(TxtAmount.Text) * 0.02), "0")
                        End If
                    End If
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(17).Text = Trim(TxtBankcharges.Text)
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(18).Text = Val(SavAcCode)
                Else
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(17).Text = ""
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(18).Text = ""
                End If

                Lst.Items(Lst.Items.Count - 1).SubItems.Add(19).Text = Format(Val(TxtGRate.Text), "0.00")
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(20).Text = Format(Val(TxtSRate.Text), "0.00")
                SavAcCode = ""
                ' The bonus lookup matches TxtAmount and TxtNo_Ins against FixedAmount; when there
                ' is no matching row or the scheme isn't fixed, 0 is stored.
                If Val(TxtAmount.Text) > 0 And UCase(Trim(FixedScheme)) = "Y" Then

                    Rs = SKDATA("Select * from FixedAmount where SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and Ins_Amount=" & Val(TxtAmount.Text) & " and No_Ins=" & Val(TxtNo_Ins.Text) & " and isnull(de,'')<>'Y'", MainCon)
                    If Rs.Read Then
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(21).Text = Val(Rs("Bonus_Amount") & "")
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(22).Text = 0
                    Else
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(21).Text = 0
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(22).Text = 0
                    End If
                Else
                    '                           Bouosam
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(21).Text = 0
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(22).Text = 0
                End If
                '                               Recdate
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(23).Text = Format(DtpRecDate.Value, "dd/MMM/yyyy")
                '                                Emailid
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(24).Text = 0
            End If
            ' SaveTran processes the rows in LstAdd. SavingsAuto is then cleared, so the next
            ' entry is checked as manual unless it is set again. The form is reset, CmdAdd_Click
            ' prepares a new entry, and focus returns to the customer list.
            SaveTran()
            SavingsAuto = False
            Call cls()
            Call CmdAdd_Click(CmdAdd, e)
            LstAll.Focus()

            Lst = Nothing
        Else
            ' Keys other than Enter are marked handled.
            e.Handled = True
        End If
    End Sub
End Class
