' Checks one savings instalment entered on the form when Enter is pressed in the instalment-number
' box, then posts it. The checks run in order and any failure shows a message and exits. They
' cover the cash limit, the weight, the session date, per-company staff and one-payment-a-month
' rules, GST setup, amount and date sanity, reversal limits, maturity, PAN, instalment limits and
' ledger codes read through SKPARAMCONTROL. Only after every check passes is a single row built in
' LstView, with one subitem per column, and handed to calc and SaveTran. The grid is then cleared,
' its columns are rebuilt, and focus moves to the next field.
Imports System.Data.SqlClient

Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every key press in TxtNo_Ins but does work only for Enter. It reads form fields and
    ''' the form-level values SchemeWC, FixedAmount, compcode, tcuscode, JoinDate and EntMode, and
    ''' it may change DtpRecDate, lblUserCode, AdvanceCode, AdvanceAdjtChitCode, TxtAmount and
    ''' TxtBankchargesOld along the way.
    ''' </summary>
    Private Sub TxtNo_Ins_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNo_Ins.KeyDown
        ' Reused as a scratch holder for parameter values and account codes read later, not only
        ' for error text.
        Dim ErrMessage As String = ""
        ' A single reader variable is reassigned by each lookup below, and only the PAN lookup
        ' closes it explicitly.
        Dim MDT As SqlDataReader = Nothing

        '*********************************************************
        '*
        '*                      Event TxtNo_Ins_KeyDown
        '*
        '*********************************************************

        If e.KeyCode <> Keys.Enter Then
            ' Any other key leaves at once, so typing digits never triggers the validation below.
            e.Handled = True
            Exit Sub
        End If

        Dim Amount As Double

        Amount = 0
        ' The cash limit comes from the CASHRECEIVEDLIMIT parameter. Zero, blank or a non-numeric
        ' value gives 0, which disables the limit check.
        Amount = Val(Trim(SKPARAMCONTROL("CASHRECEIVEDLIMIT", "PARAMLONG")))

        If Val(Amount) > 0 Then
            ' Example: with a limit of 200000, entering 250000 in TxtCash stops the entry and
            ' shows the limit.
            If Val(TxtCash.Text) > Val(Amount) Then
                MsgBox("Cash Limit " & Val(Amount))
                Exit Sub
            End If
        End If

        ' Weight-based schemes (SchemeWC "W") must carry a non-zero weight. Focus goes back to the
        ' savings number so the customer can be reselected.
        If UCase(Trim(SchemeWC)) = "W" Then
            If Val(TxtWeight.Text) = 0 Then
                MsgBox("Invalid Weight Kindly ReTry")
                CboSavNo.Focus()
                Exit Sub
            End If
        End If

        ' Except when EntMode is 2, the receipt date is forced to the latest session date for
        ' project 1. Later month and year checks and the saved RecDate therefore use the session
        ' date, not the machine date. A null or missing session row closes the whole form.
        If EntMode <> 2 Then
            MDT = SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=1", TranCon)
            If MDT.Read Then
                If Trim(MDT("Dates") & "") <> "" Then
                    ' Formatting to day/month/year text before assigning drops any time part, so
                    ' only the calendar date reaches the picker.
                    DtpRecDate.Value = Format(MDT("Dates"), "dd/MMM/yyyy")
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

        ' For this group of company codes, a staff member and a received type are required, and an
        ' NEFT received type demands the Online radio button.
        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Then


            If Trim(Me.CboStaff.Text) = "" Then
                MsgBox("Invalid Staff")
                Me.CboStaff.Focus()
                Exit Sub
            End If

            If Trim(CboRecdType.Text) = "" Then
                MsgBox("Invalid Received Type")
                CboRecdType.Focus()
                Exit Sub
            End If

            If Trim(CboRecdType.Text) = "NEFT" And RadioOnline.Checked = False Then
                MsgBox("Kindly Select Online Mode")
                Exit Sub
            End If


            ' Single quotes in the staff name are doubled so the name stays inside the SQL string
            ' literal. Operators flagged 'Y' in Retd or de are excluded, and the matching
            ' Oper_Code is shown in lblUserCode.
            MDT = SKDATA("Select * from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and Oper_ShName='" & Replace(Trim(Me.CboStaff.Text), "'", "''") & "'", MainCon)
            If MDT.Read Then
                Me.lblUserCode.Text = Val(MDT("Oper_Code") & "")
            Else
                MsgBox("Invalid Staff")
                Exit Sub
            End If

            Dim SavingsAmount As Double = 0
            ' Sums this customer's receipts for the same savings number and scheme within the
            ' calendar month and year of DtpRecDate. The scheme code is the number after the
            ' backtick in CboScheme, so "Gold`3" gives 3, and text with no backtick gives Val of
            ' the whole text, usually 0. The table name is built from RepTranDB and Node_ID.
            MDT = SKDATA("select max(RecDate) RecDate,isnull(sum(isnull(Amount,0)),0) Amount,isnull(sum(isnull(Weight,0)),0) Weight,isnull(count(*),0) NoIns from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " where Cuscode=" & savCode & " and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and month(Recdate)=" & Val(Format(DtpRecDate.Value, "MM")) & " and Year(RecDate)=" & Val(Format(DtpRecDate.Value, "yyyy")), TranCon)
            If MDT.Read Then
                SavingsAmount = Val(MDT("Amount") & "")

                ' A positive sum means the month is already paid, so a second payment needs OTP
                ' approval. The Messages text is built first with the savings number, customer,
                ' paid and current dates, any remarks and the staff name.
                If Val(SavingsAmount) > 0 Then

                    Messages = "[SAVINGS ALREADY PAID] "
                    Messages = Messages & " SAVINGS NO : " & Trim(Me.CboSavNo.Text)
                    Messages = Messages & " Name : " & Trim(CustomerName)
                    Messages = Messages & " Cell : " & Trim(MobileNo)
                    Messages = Messages & " Paid Date : " & Format(MDT("RecDate"), "dd/MMM/yyyy")
                    Messages = Messages & " Cur Date : " & Format(Me.DtpRecDate.Value, "dd/MMM/yyyy")
                    If Trim(Me.TxtRemarks.Text) <> "" Then
                        Messages = Messages & " Remarks : " & Trim(Me.TxtRemarks.Text)
                    End If
                    Messages = Messages & " by " & Trim(Me.CboStaff.Text)

                    ' OTPPass is cleared before calling OTP so a True left from an earlier entry
                    ' cannot let this one through. Only a True set during this call continues.
                    OTPPass = False
                    OTP()

                    If OTPPass = False Then
                        MsgBox("OTP Failure")
                        Me.TxtAmount.Focus()
                        Exit Sub
                    End If
                End If
            End If

        ElseIf UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
            ' These company codes limit the instalment number to the count of calendar months
            ' since joining, inclusive.
            Dim DateDiffer As Integer = 0
            Dim SysDate As Date
            SysDate = Format(Me.DtpRecDate.Value, "dd/MMM/yyyy")

            ' Example: JoinDate 15 Jan and receipt 10 Mar give a month difference of 2, plus 1
            ' makes 3. Instalment 3 is allowed and instalment 4 is refused.
            DateDiffer = DateDiff(DateInterval.Month, Me.JoinDate, SysDate) + 1
            If Val(DateDiffer) < Val(Me.TxtNo_Ins.Text) Then
                MsgBox("Not Allow Exceed Installment on This Saving No : " & Trim(Me.CboSavNo.Text))
                Exit Sub
            End If

            ' A savings number whose maturity date is on or before the receipt date only produces
            ' a notice here. The entry still continues for these companies.
            MDT = SKDATA("select * from SavMaster where Savno='" & Replace(Trim(Me.CboSavNo.Text), "'", "''") & "' and SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and maturitydate<='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' ", TranCon)
            If MDT.Read Then
                MsgBox("This Savings No " & Trim(Me.CboSavNo.Text) & " Maturity On " & Format(MDT("MaturityDate"), "dd/MMM/yyyy"))
            End If

        End If

        ''080220

        If Me.SavGSTPercentage <> 0 Then
            ' When GST applies to savings, all six CGST, SGST and IGST pay and receive account
            ' codes must be non-zero.
            If Val(Me.SavCGSTPayCode) = 0 Then
                MsgBox("Kindly UpDate SAVCGSTPAYCODE in ParamControl")
                Exit Sub
            End If
            If Val(Me.SavCGSTRecCode) = 0 Then
                MsgBox("Kindly UpDate SAVCGSTRECCODE in ParamControl")
                Exit Sub
            End If
            If Val(Me.SavSGSTPayCode) = 0 Then
                MsgBox("Kindly UpDate SAVSGSTPAYCODE in ParamControl")
                Exit Sub
            End If
            If Val(Me.SavSGSTRecCode) = 0 Then
                MsgBox("Kindly UpDate SAVSGSTRECCODE in ParamControl")
                Exit Sub
            End If
            If Val(Me.SavIGSTPayCode) = 0 Then
                MsgBox("Kindly UpDate SAVIGSTPAYCODE in ParamControl")
                Exit Sub
            End If
            If Val(Me.SavIGSTRecCode) = 0 Then
                MsgBox("Kindly UpDate SAVIGSTRECCODE in ParamControl")
                Exit Sub
            End If


            ' The state and TIN codes are cached on conset. They are read from parameters only
            ' when blank and are kept for later entries once found.
            If Trim(conset.DefaultYourStateCode) = "" Or Trim(conset.DefaultYourTinCode) = "" Then
                conset.DefaultYourStateCode = UCase(Trim(SKPARAMCONTROL("YOURSTATECODE", "ParamText")))
                conset.DefaultYourTinCode = UCase(Trim(SKPARAMCONTROL("YOURTINCODE", "ParamText")))
                If Trim(conset.DefaultYourStateCode) = "" Or Trim(conset.DefaultYourTinCode) = "" Then
                    MsgBox("Kindly UpDate YOURSTATECODE and YOURTINCCODE in ParamControl")
                    Exit Sub
                End If
            End If




            ' The customer's State must match a non-blank State in Params, otherwise the tax split
            ' cannot be determined and the entry stops.
            MDT = SKDATA("select * from Params where isnull(State,'')<>'' and isnull(State,'')=" & "(Select State from Customer where CusCode=" & Val(tcuscode) & ")", MainCon)
            If MDT.Read = False Then
                MsgBox("Customer State Not Maping in Customer Address Kindly Update Customer State in Address Master -> Customer")
                Exit Sub
            End If
        End If



        ' Zero is refused but negative amounts pass, because a negative amount is handled further
        ' down as a reversal entry.
        If Val(Me.TxtAmount.Text) = 0 Then
            MsgBox("Invalid Amount")
            Me.TxtAmount.Focus()
            Exit Sub
        End If


        '''080302
        If UCase(Trim(compcode)) = "SRR52" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 3 Then
            ' For this company, scheme 3 takes only whole hundreds. For example, 1250 Mod 100 is
            ' 50 and is refused, while 1200 is accepted.
            If Val(Me.TxtAmount.Text) Mod 100 <> 0 Then
                MsgBox("This Amount Not Valid Kindly Fill Hundreds Equvation")
                Me.TxtAmount.Focus()
                Exit Sub
            End If

        End If

        ' Only companies outside this list are barred from receipt dates later than the server
        ' date shown on MainForm.
        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Then
            'Chennai RECMACHINE
        Else

            If DtpRecDate.Value > MainForm.DtpServerDate.Value Then
                MsgBox("Not Accept Future Date ")
                Exit Sub
            End If
        End If

        ' Choosing a manual agent requires a non-zero manual receipt number, except for the listed
        ' company codes. For those, the agent alone is recorded further down.
        If Trim(Me.CboManualAgentName.Text) <> "" And Val(Me.TxtManualRecNo.Text) = 0 Then
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Then
                'RECMACHINE
            Else
                MsgBox("Manual Receipt No Not Found")
                TxtManualRecNo.Focus()
                Exit Sub
            End If
        End If

        ' A negative amount reverses earlier collections, so its size may not exceed the running
        ' totals. Example: -500 against a TxtTotAmount of 400 is refused. A positive weight
        ' becomes negative after multiplying by -1 and never trips the weight test.
        If Val(Me.TxtAmount.Text) < 0 Then
            If Val(Me.TxtAmount.Text) * (-1) > Val(Me.TxtTotAmount.Text) Then
                MsgBox("Amount Exceed " & Me.TxtTotAmount.Text)
                Exit Sub
            End If
            If Val(Me.TxtWeight.Text) * (-1) > Val(Me.TxtTotWeight.Text) Then
                MsgBox("Weight Exceed " & Me.TxtTotWeight.Text)
                Exit Sub
            End If
            ' The confirmation defaults to No, so pressing Enter on the dialog cancels the
            ' reversal. All checks in the following Else branch are skipped for reversals.
            If MsgBox("Do You Want Reverse Entry", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "S.Solsatro") = MsgBoxResult.No Then
                Exit Sub
            End If
        Else
            ' Repeats the cash limit test for ordinary receipts using the limit read at the start.
            If CDbl(Amount) > 0 Then
                If Val(Me.TxtCash.Text) > Val(Amount) Then
                    MsgBox("Cash Limit " & Val(Amount))
                    Exit Sub
                End If
            End If

            If Val(Me.TxtCash.Text) < 0 Then
                MsgBox("Invalid Cash Amount")
                Exit Sub
            End If

            ' The payment split must add up exactly to the amount. Converting to Decimal makes
            ' two-decimal sums such as 1000.10 + 200.20 compare exactly with 1200.30, which Double
            ' addition may not.
            If CDec(Val(Me.TxtCash.Text)) + CDec(Val(Me.TxtCheque.Text)) + CDec(Val(Me.TxtCreditCard.Text)) + CDec(Val(Me.TxtAdvance.Text)) <> CDec(Val(Me.TxtAmount.Text)) Then
                MsgBox("Amount : " & Val(Me.TxtAmount.Text) & " Not Tally Collection Amt : " & Val(Val(Me.TxtCash.Text) + Val(Me.TxtCheque.Text) + Val(Me.TxtCreditCard.Text) + Val(Me.TxtAdvance.Text)), MsgBoxStyle.Critical, "S.Solsatro")
                Exit Sub
            End If

            ' For this group, scheme 5 is exempt from the maturity block. Any other matured
            ' savings number is refused.
            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Then
                If Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 5 Then
                    'CPL
                Else
                    ' Matured means SavMaster holds a maturity date on or before the receipt date
                    ' for this savings number and scheme.
                    MDT = SKDATA("select * from SavMaster where Savno='" & Replace(Trim(Me.CboSavNo.Text), "'", "''") & "' and SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and maturitydate<='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' ", TranCon)
                    If MDT.Read Then
                        MsgBox("This Savings No " & Trim(Me.CboSavNo.Text) & " Maturity On " & Format(MDT("MaturityDate"), "dd/MMM/yyyy"))
                        CboSavNo.Focus()
                        Exit Sub
                    End If
                End If
            Else
                '''''01312024
                MDT = SKDATA("select * from SavMaster where Savno='" & Replace(Trim(Me.CboSavNo.Text), "'", "''") & "' and SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and maturitydate<='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' ", TranCon)
                ' Outside that group, a matured savings number is refused, except for the five
                ' codes that only got a notice earlier.
                If MDT.Read Then
                    If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                    Else
                        MsgBox("This Savings No " & Trim(Me.CboSavNo.Text) & " Maturity On " & Format(MDT("MaturityDate"), "dd/MMM/yyyy"))
                        CboSavNo.Focus()
                        Exit Sub
                    End If
                End If
            End If


            Dim PanNoSav As String = ""

            ' The PAN is taken from the customer who owns this savings number, found through
            ' SavMaster, in the main database's Customer table. No row leaves PanNoSav blank.
            MDT = SKDATA("select top 1 PanNo from " & MAINDB & ".Dbo.Customer where CusCode=(Select Top 1 CusCode from SavMaster where Savno='" & Replace(Trim(Me.CboSavNo.Text), "'", "''") & "' and SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " ) ", TranCon)
            If MDT.Read Then
                PanNoSav = Trim(MDT("PanNo") & "")
            End If
            MDT.Close()

            ' Example: a previous total of 175000 plus a new 10000 gives 185000, which is over
            ' 180000, so a blank PAN stops the entry.
            If Val(Val(Me.TxtAmount.Text) + Val(Me.TxtTotAmount.Text)) > 180000 And Trim(PanNoSav) = "" Then
                MsgBox("Amount Exceed 1,80,000 Kindly Get PanNo in Customer Master")
                Exit Sub
            End If


            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                If Val(Me.TxtAmount.Text) > 0 Then
                    ' For these codes, a positive amount cannot carry an instalment number beyond
                    ' Txtmonths. The amount is zeroed so it must be re-entered.
                    If Val(Me.Txtmonths.Text) < Val(Me.TxtNo_Ins.Text) Then
                        MsgBox("Not Allow Exceed Installment")
                        Me.TxtAmount.Text = 0
                        Me.CboSavNo.Focus()
                        Exit Sub

                    End If
                End If
            End If


            ' Fixed-amount schemes normally refuse instalment numbers beyond Txtmonths. One
            ' company may override this with a password.
            If UCase(Trim(FixedAmount)) = "Y" Then
                If Val(Me.Txtmonths.Text) < Val(Me.TxtNo_Ins.Text) Then
                    If UCase(Trim(compcode)) = "SRRB8" Then
                        MsgMessage = "Enter Password for Exceed Installment"
                        MsgTitle = "S.Solsatro"
                        ' The shared FrmMsgBox is switched to masked input and emptied before
                        ' showing, and the mask is removed afterwards so later uses of the dialog
                        ' show plain text. The typed value comes back in MsgReturn.
                        FrmMsgBox.TxtInput.PasswordChar = "*"
                        FrmMsgBox.TxtInput.Text = ""
                        MsgShow = "3"
                        FrmMsgBox.ShowDialog()
                        FrmMsgBox.TxtInput.PasswordChar = ""

                        ' The comparison ignores case on both sides and is made against the
                        ' DUPLICATEPRINTPASSWORD parameter.
                        If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("DUPLICATEPRINTPASSWORD", "PARAMTEXT")) Then
                            MsgBox("Invalid Password")
                            Me.TxtAmount.Text = 0
                            Me.CboSavNo.Focus()
                            Exit Sub
                        End If
                    Else
                        MsgBox("Not Allow Exceed Installment")
                        Me.TxtAmount.Text = 0
                        Me.CboSavNo.Focus()
                        Exit Sub
                    End If
                End If

                'BONUS SCHEME
                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Or UCase(Trim(compcode)) = "SRR52" Then '060

                    'BONUS SCHEME
                    For I As Integer = 0 To Me.LstView.Items.Count - 1
                        ' Subitem 1 holds the savings number, so the same number cannot be queued
                        ' twice in the grid.
                        If Trim(Me.LstView.Items(I).SubItems(1).Text) = Trim(Me.CboSavNo.Text) Then
                            MsgBox("This SavNo Already Exist in Collection Grid")
                            Exit Sub
                        End If
                    Next

                    ' Combines non-deleted receipt dates from SavTran and SavTranL, newest first,
                    ' so the first row read is the last payment.
                    MDT = SKDATA("Select RecDate from SavTran where isnull(de,'')<>'Y' and SavNo='" & Replace(UCase(Trim(Me.CboSavNo.Text)), "'", "''") & "' union Select RecDate from SavTranL where isnull(de,'')<>'Y' and SavNo='" & Replace(UCase(Trim(Me.CboSavNo.Text)), "'", "''") & "' Order by RecDate desc", TranCon)
                    If MDT.Read Then
                        Dim LastPay As Date
                        LastPay = Format(MDT("RecDate"), "dd/MMM/yyyy")
                        ' Counts calendar-month boundaries. For example, a last payment on 28 Feb
                        ' with a receipt on 1 Mar gives 1 and is allowed, while 5 Mar then 20 Mar
                        ' gives 0 and is refused.
                        If DateDiff(DateInterval.Month, LastPay, Me.DtpRecDate.Value) < 1 Then
                            MsgBox("This Savings Already Paid " & Format(LastPay, "dd/MMM/yyyy"))
                            Exit Sub
                        End If
                    End If
                End If
            Else

                ' For non-fixed-amount schemes, only this company limits the instalment number to
                ' Txtmonths.
                If UCase(Trim(compcode)) = "SRR52" Then
                    If Val(Me.Txtmonths.Text) < Val(Me.TxtNo_Ins.Text) Then
                        MsgBox("Not Allow Exceed Installment")
                        Me.TxtAmount.Text = 0
                        Me.CboSavNo.Focus()
                        Exit Sub

                    End If
                End If
            End If


            ' Schemes flagged SeperateRecNo 'Y' need their own receipt number, so they are refused
            ' when the grid already holds a row.
            MDT = SKDATA("Select * from Scheme where SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(SeperateRecNo,'')='Y'", MainCon)
            If MDT.Read Then
                If LstView.Items.Count > 0 Then
                    MsgBox("Savings Receipt No Seperate on this Scheme. So You are not Allow Multy Receipt")
                    Exit Sub
                End If
            Else
                'Here Check Advance Adding Customer
                Dim i As Integer
                With Me.MsfAdvance
                    ' Starts at row 1 and requires column 11 of every advance row to match the
                    ' current customer, so advances from another customer cannot be applied.
                    For i = 1 To .Rows.Count - 1
                        If Val(.Item(i, 11) & "") <> Val(tcuscode) Then
                            MsgBox("Advance Fill Mismatch Customer")
                            Exit Sub
                        End If
                    Next
                End With

                ' Both advance codes are reset on each entry and loaded only when an advance
                ' amount is present, so a value from a previous entry never carries over.
                Me.AdvanceCode = 0
                Me.AdvanceAdjtChitCode = 0
                If Val(Me.TxtAdvance.Text) <> 0 Then
                    ErrMessage = ""
                    ErrMessage = SKPARAMCONTROL("ADVANCECODE", "ParamLong")
                    If Val(ErrMessage) = 0 Then
                        MsgBox("Please Set ADVANCECODE in ParamControl")
                        Exit Sub
                    End If
                    AdvanceCode = Val(ErrMessage)

                    ErrMessage = ""
                    ErrMessage = SKPARAMCONTROL("ADVANCEADJTCHITCODE", "ParamLong")
                    If Val(ErrMessage) = 0 Then
                        MsgBox("Please Set ADVANCEADJTCHITCODE in ParamControl")
                        Exit Sub
                    End If
                    AdvanceAdjtChitCode = Val(ErrMessage)
                End If
            End If
        End If
        With Me.LstView

            ErrMessage = ""
            ' These parameter checks run before any grid row is added, so a missing code leaves
            ' the grid unchanged. SAVCASHCODE falls back to CASHCODE when it is zero.
            ErrMessage = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")

            If Val(ErrMessage) = 0 Then
                MsgBox("Please Set SAVINGSCODE in ParamControl")
                Exit Sub
            End If

            ErrMessage = ""
            ErrMessage = SKPARAMCONTROL("SAVCASHCODE", "ParamLong")
            If Val(ErrMessage) = 0 Then
                ErrMessage = SKPARAMCONTROL("CASHCODE", "ParamLong")
            End If
            If Val(ErrMessage) = 0 Then
                MsgBox("Please Set CASHCODE in ParamControl")
                Exit Sub
            End If


            ErrMessage = ""
            ErrMessage = SKPARAMCONTROL("SAVBANKCODE", "ParamLong")
            If Val(ErrMessage) = 0 Then
                MsgBox("Please Set SAVBANKCODE in ParamControl")
                Exit Sub
            End If

        End With


        If UCase(Trim(compcode)) = "SRRD9" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 8 Then
            Dim F1 As SqlClient.SqlDataReader
            ' For this company's scheme 8, the entered weight must match an active Ins_Amount row
            ' in FixedAmount for the scheme.
            F1 = SKDATA("select * from FixedAmount where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and Ins_Amount=" & Val(Me.TxtWeight.Text) & " and isnull(de,'')<>'Y'", MainCon)
            If F1.Read = False Then
                MsgBox("Please Fix Weight in Scheme Bonus Master")
                Exit Sub
            End If
        End If

        If UCase(Trim(compcode)) = "AEJ12" And (Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 16 Or Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 17) Then
            Dim F1 As SqlClient.SqlDataReader
            ' Applies the same fixed-weight lookup to schemes 16 and 17 of this company.
            F1 = SKDATA("select * from FixedAmount where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and Ins_Amount=" & Val(Me.TxtWeight.Text) & " and isnull(de,'')<>'Y'", MainCon)
            If F1.Read = False Then
                MsgBox("Please Fix Weight in Scheme Bonus Master")
                Exit Sub
            End If
        End If


        With Me.LstView
            ' The item text is the serial number Count + 1, so an empty grid starts at 1. Each
            ' SubItems.Add appends one column in call order, and its argument is replaced at once
            ' by the Text assignment. Add(n) therefore lands at SubItems(n + 1).
            .Items.Add(.Items.Count + 1)
            .Items(.Items.Count - 1).SubItems.Add(0).Text = UCase(Trim(CboSavNo.Text))

            ''080220

            '''080302

            .Items(.Items.Count - 1).SubItems.Add(1).Text = Format(Val(TxtAmount.Text), "0.00")
            ' Weight is stored with three decimals, while the amount column uses two.
            .Items(.Items.Count - 1).SubItems.Add(2).Text = Format(Val(TxtWeight.Text), "0.000")
            ' Subitem 4 holds the instalment number and subitem 5 the remarks.
            .Items(.Items.Count - 1).SubItems.Add(3).Text = Val(TxtNo_Ins.Text)
            .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(TxtRemarks.Text)
            ''May-24
            .Items(.Items.Count - 1).SubItems.Add(5).Text = Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1))     ''May-24

            ' The rate column holds the gold rate for metal "G" weight schemes, the silver rate
            ' for other weight schemes, and 0 for amount schemes.
            If UCase(Trim(SchemeWC)) = "W" Then
                If UCase(Trim(SchemeMetal)) = "G" Then
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtGRate.Text), "0.00")
                Else
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtSRate.Text), "0.00")
                End If
            Else
                .Items(.Items.Count - 1).SubItems.Add(6).Text = 0
            End If

            ' The cash counter code is the text after the backtick in CboCashCounter.
            .Items(.Items.Count - 1).SubItems.Add(7).Text = Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))


            'Savings for Weight Scheme

            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Then '060523
                'metal change
                .Items(.Items.Count - 1).SubItems.Add(8).Text = 2 ''Gold
            ElseIf UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Then
                ' Listed companies store a fixed value in the Branch column. Others use the number
                ' after the backtick in CboBranch.
                .Items(.Items.Count - 1).SubItems.Add(8).Text = 5 ''Silver
            Else
                .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))
            End If


            ' The pay type is a one-letter code from the checked radio button, defaulting to "C"
            ' when none is checked.
            If RadioCash.Checked = True Then
                .Items(.Items.Count - 1).SubItems.Add(9).Text = "C"
            ElseIf RadioCheque.Checked = True Then
                .Items(.Items.Count - 1).SubItems.Add(9).Text = "Q"
            ElseIf RadioCredit.Checked = True Then
                .Items(.Items.Count - 1).SubItems.Add(9).Text = "R"
            ElseIf RadioDD.Checked = True Then
                .Items(.Items.Count - 1).SubItems.Add(9).Text = "D"
            ElseIf RadioMO.Checked = True Then
                .Items(.Items.Count - 1).SubItems.Add(9).Text = "M"
            ElseIf RadioOnline.Checked = True Then
                .Items(.Items.Count - 1).SubItems.Add(9).Text = "O"
            Else
                .Items(.Items.Count - 1).SubItems.Add(9).Text = "C"
            End If

            ' Cash rows leave the cheque/DD date and number blank. Every other pay type records
            ' them from DtpChDate and TxtChDDNo.
            If Me.RadioCash.Checked = True Then
                .Items(.Items.Count - 1).SubItems.Add(10).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(11).Text = ""
            Else
                .Items(.Items.Count - 1).SubItems.Add(10).Text = Me.DtpChDate.Value.ToString("dd/MMM/yyyy")
                .Items(.Items.Count - 1).SubItems.Add(11).Text = Trim(Me.TxtChDDNo.Text)
            End If

            ' NEW CODE START
            ErrMessage = ""
            ' When SAVINGSCODE is missing, the half-built row is removed so the grid never keeps a
            ' partial entry.
            ErrMessage = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
            If Val(ErrMessage) = 0 Then
                MsgBox("Please Set SAVINGSCODE in ParamControl")
                .Items.RemoveAt(.Items.Count - 1)
                Exit Sub
            End If

            ' Subitem 13 is the savings ledger code, shown under the AcctCode column.
            .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(ErrMessage)

            ' Cash, money order or no bank-type radio all post against the cash account, which is
            ' SAVCASHCODE or else CASHCODE.
            If Me.RadioCash.Checked = True Or Me.RadioMO.Checked = True Or Not (Me.RadioCheque.Checked Or Me.RadioDD.Checked Or Me.RadioCredit.Checked Or Me.RadioOnline.Checked) Then
                ErrMessage = ""
                ''''080220
                If Val(Me.TxtAmount.Text) < 0 Then
                    ErrMessage = SKPARAMCONTROL("SAVCASHCODE", "ParamLong")
                    If Val(ErrMessage) = 0 Then
                        ErrMessage = SKPARAMCONTROL("CASHCODE", "ParamLong")
                    End If
                    If Val(ErrMessage) = 0 Then
                        MsgBox("Please Set CASHCODE in ParamControl")
                        Exit Sub
                    End If
                Else
                    ErrMessage = SKPARAMCONTROL("SAVCASHCODE", "ParamLong")
                    If Val(ErrMessage) = 0 Then
                        ErrMessage = SKPARAMCONTROL("CASHCODE", "ParamLong")
                    End If
                    If Val(ErrMessage) = 0 Then
                        MsgBox("Please Set CASHCODE in ParamControl")
                        Exit Sub
                    End If
                End If

                ''080220

                .Items(.Items.Count - 1).SubItems.Add(13).Text = Val(ErrMessage)
                'CASH
            ElseIf Me.RadioCheque.Checked = True Or Me.RadioDD.Checked = True Or Me.RadioCredit.Checked = True Or Me.RadioOnline.Checked = True Then 'NEFT
                ErrMessage = ""
                ' For bank-type payments, the contra account is the number after the backtick in
                ' CboBankOld. When it is absent or zero, SAVBANKCODE is used instead.
                If InStr(Trim(Me.CboBankOld.Text), "`") > 0 Then
                    ErrMessage = Val(Trim(Mid(Trim(Me.CboBankOld.Text), InStr(Trim(Me.CboBankOld.Text), "`") + 1)))
                End If
                If Val(ErrMessage) = 0 Then
                    ErrMessage = ""
                    ErrMessage = SKPARAMCONTROL("SAVBANKCODE", "ParamLong")
                    If Val(ErrMessage) = 0 Then
                        MsgBox("Please Set SAVBANKCODE in ParamControl")
                        Exit Sub
                    End If
                End If
                .Items(.Items.Count - 1).SubItems.Add(13).Text = Val(ErrMessage)
                'CHEQUE
            End If

            ' The customer code, and the mobile number only when SMSSendYN is set, go into the
            ' next columns.
            .Items(.Items.Count - 1).SubItems.Add(14).Text = Val(Me.tcuscode)

            If SMSSendYN = False Then
                .Items(.Items.Count - 1).SubItems.Add(15).Text = ""
            Else
                .Items(.Items.Count - 1).SubItems.Add(15).Text = Trim(MobileNo)
            End If


            .Items(.Items.Count - 1).SubItems.Add(16).Text = Trim(CustomerName)

            ''AXIS cc charges
            If RadioCredit.Checked = True Then

                ErrMessage = ""
                ' The credit card commission account comes from the BankMaster row whose name
                ' (text before the backtick) and account code both match. If several rows match,
                ' the loop keeps the last one.
                If InStr(Trim(CboBankOld.Text), "`") > 0 Then
                    ErrMessage = Val(Trim(Mid(Trim(CboBankOld.Text), InStr(Trim(CboBankOld.Text), "`") + 1)))
                End If

                If Val(ErrMessage) > 0 Then
                    ErrMessage = ""
                    MDT = conset.SKDATA("Select * from BankMaster with (nolock) where BankName='" & Replace(Trim(Mid(Trim(CboBankOld.Text), 1, InStr(Trim(CboBankOld.Text), "`") - 1)), "'", "''") & "' and BankAcCode=" & Val(Trim(Mid(Trim(CboBankOld.Text), InStr(Trim(CboBankOld.Text), "`") + 1))), MainCon)
                    While MDT.Read
                        ErrMessage = MDT("CommissionAcCode") & ""
                    End While
                End If

                ' When no bank commission code is found, the account is read from the
                ' SAVINGSCREDITCARDBANKCHARGESACCODE parameter, and the row is removed if that is
                ' also zero.
                If Val(ErrMessage) = 0 Then

                    ErrMessage = ""

                    ErrMessage = conset.SKPARAMCONTROL("SAVINGSCREDITCARDBANKCHARGESACCODE", "ParamLong")
                    If Val(ErrMessage) = 0 Then
                        MsgBox("Please Set SAVINGSCREDITCARDBANKCHARGESACCODE in ParamControl")
                        .Items.RemoveAt(.Items.Count - 1)
                        Exit Sub
                    End If

                End If

                If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Then
                    ' For these companies, bank charges are recomputed at 1% up to 2000 and 2%
                    ' above, rounded to a whole number. For example, 1500 gives 15 and 3000 gives
                    ' 60.
                    If Val(Me.TxtAmount.Text) <= 2000 Then
                        Me.TxtBankchargesOld.Text = Format(Val(Me.TxtAmount.Text) * 0.01, "0")
                    Else
                        Me.TxtBankchargesOld.Text = Format(Val(Me.TxtAmount.Text) * 0.02, "0")
                    End If
                End If

                ' Card payments store the charge and its account code. Other pay types leave both
                ' columns blank.
                .Items(.Items.Count - 1).SubItems.Add(17).Text = Trim(Me.TxtBankchargesOld.Text)
                .Items(.Items.Count - 1).SubItems.Add(18).Text = Val(ErrMessage)

            Else
                .Items(.Items.Count - 1).SubItems.Add(17).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(18).Text = ""
            End If

            ''220717
            ErrMessage = ""
            ' With no manual receipt number, the receipt number, agent name and agent code stay
            ' blank.
            If Val(Me.TxtManualRecNo.Text) = 0 Then
                .Items(.Items.Count - 1).SubItems.Add(19).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(20).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(21).Text = ""
            Else
                .Items(.Items.Count - 1).SubItems.Add(19).Text = Val(Me.TxtManualRecNo.Text)
                ' The agent name is the text before the backtick. Math.Max keeps the length at 0
                ' when there is no backtick, so "ABC`12" gives "ABC" and code 12, and text without
                ' a backtick gives an empty name.
                .Items(.Items.Count - 1).SubItems.Add(20).Text = Trim(Mid(Me.CboManualAgentName.Text, 1, Math.Max(InStr(Me.CboManualAgentName.Text, "`") - 1, 0)))
                .Items(.Items.Count - 1).SubItems.Add(21).Text = Val(Mid(Me.CboManualAgentName.Text, InStr(Me.CboManualAgentName.Text, "`") + 1))
            End If

            ''080220
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRAZ" Or UCase(Trim(compcode)) = "SRRA1" Then

                ' For these codes, subitems 21 and 22 (the agent name and code added just above)
                ' are filled from the agent combo whenever it carries a positive code. This
                ' records the agent even when no receipt number was entered, matching the
                ' exemption in the manual agent check.
                If Val(Mid(Me.CboManualAgentName.Text, InStr(Me.CboManualAgentName.Text, "`") + 1)) > 0 Then

                    .Items(.Items.Count - 1).SubItems(21).Text = Trim(Mid(Me.CboManualAgentName.Text, 1, Math.Max(InStr(Me.CboManualAgentName.Text, "`") - 1, 0)))
                    .Items(.Items.Count - 1).SubItems(22).Text = Val(Mid(Me.CboManualAgentName.Text, InStr(Me.CboManualAgentName.Text, "`") + 1))


                End If
            End If
            ' The receipt date, the customer email, and the running totals as typed and as
            ' formatted numbers follow.
            .Items(.Items.Count - 1).SubItems.Add(22).Text = Format(DtpRecDate.Value, "dd/MMM/yyyy")
            .Items(.Items.Count - 1).SubItems.Add(23).Text = Trim(CustEmailID)
            .Items(.Items.Count - 1).SubItems.Add(24).Text = Trim(TxtTotAmount.Text)

            .Items(.Items.Count - 1).SubItems.Add(25).Text = Trim(TxtTotWeight.Text)


            .Items(.Items.Count - 1).SubItems.Add(26).Text = Format(Val(Me.TxtGRate.Text), "0.00")
            .Items(.Items.Count - 1).SubItems.Add(27).Text = Format(Val(Me.TxtSRate.Text), "0.00")

            .Items(.Items.Count - 1).SubItems.Add(28).Text = Format(Val(Me.TxtTotAmount.Text), "0.00")
            .Items(.Items.Count - 1).SubItems.Add(29).Text = Format(Val(Me.TxtTotWeight.Text), "0.000")

            ' Positive fixed-amount receipts look up Bonus_Amount for the matching scheme, amount
            ' and instalment number. No match, or any other receipt, stores 0. Subitem 31 is
            ' always 0 here.
            If Val(TxtAmount.Text) > 0 And UCase(Trim(FixedAmount)) = "Y" Then
                MDT = SKDATA("Select * from FixedAmount where SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and Ins_Amount=" & Val(TxtAmount.Text) & " and No_Ins=" & Val(Me.TxtNo_Ins.Text) & " and isnull(de,'')<>'Y'", MainCon)
                If MDT.Read Then
                    .Items(.Items.Count - 1).SubItems.Add(30).Text = Val(MDT("Bonus_Amount") & "")
                    .Items(.Items.Count - 1).SubItems.Add(31).Text = 0
                Else
                    .Items(.Items.Count - 1).SubItems.Add(30).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(31).Text = 0
                End If
            Else
                .Items(.Items.Count - 1).SubItems.Add(30).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(31).Text = 0
            End If

        End With

        ' calc runs before SaveTran, with the new row already in the grid.
        calc()
        SaveTran()

        With Me.LstView
            ' Clear removes the columns as well as the items, so the headers must be re-added for
            ' the next entry. After each save the grid is therefore empty again.
            .Items.Clear()
            .Clear()
            .Columns.Add("Nos", 40, HorizontalAlignment.Right)
            .Columns.Add("Sav_No", 110, HorizontalAlignment.Left)
            .Columns.Add("Amount", 75, HorizontalAlignment.Right)
            .Columns.Add("Weight", 75, HorizontalAlignment.Right)
            .Columns.Add("InsNo", 75, HorizontalAlignment.Right)
            .Columns.Add("Remarks", 155, HorizontalAlignment.Left)
            .Columns.Add("SchemeCode", 35, HorizontalAlignment.Right)
            .Columns.Add("Rate", 75, HorizontalAlignment.Right)
            .Columns.Add("Counter", 75, HorizontalAlignment.Right)
            .Columns.Add("Branch", 100, HorizontalAlignment.Left)
            .Columns.Add("PayType", 65, HorizontalAlignment.Left)
            .Columns.Add("ChDDDate", 65, HorizontalAlignment.Right)
            .Columns.Add("ChDDNo", 65, HorizontalAlignment.Right)
            .Columns.Add("AcctCode", 0, HorizontalAlignment.Right)
            .Columns.Add("Contra", 0, HorizontalAlignment.Right)
            .Columns.Add("TCuscode", 0, HorizontalAlignment.Right)

            .Columns.Add("MobileNo", 65, HorizontalAlignment.Right)
            .Columns.Add("CustomerName", 200, HorizontalAlignment.Left)
            .Columns.Add("BankCharges", 75, HorizontalAlignment.Left)
            .Columns.Add("CreditCardAcCode", 0, HorizontalAlignment.Right)

            '220717
            .Columns.Add("RecNo", 65, HorizontalAlignment.Right)
            .Columns.Add("MachineDetails", 200, HorizontalAlignment.Left)
            .Columns.Add("AgentCode", 65, HorizontalAlignment.Right)


            .Columns.Add("RecDate", 65, HorizontalAlignment.Right)

            .Columns.Add("EmailID", 65, HorizontalAlignment.Right)
        End With
        ''''NEW CODE END

        If UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
            ' Listed companies return to the savings number for the next receipt. The rest move
            ' focus to DataProduct.
            CboSavNo.Focus()
        Else
            Me.DataProduct.Focus()
        End If
    End Sub

End Class
