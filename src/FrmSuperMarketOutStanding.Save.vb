' Saves an outstanding-receipt entry. It first checks the entered amounts, dates, party, accounts
' and grid rows. Then, inside one SqlTransaction on TranCon, it takes the next RefNo and receipt
' number and writes Collection rows for the payment lines, discount, TDS and other charges. It
' also writes one OutStanding row plus one matching Collection row for each grid bill being
' settled. In edit mode the earlier rows of the same receipt are first marked deleted and the old
' receipt number is reused. BControl serves as both lock and counter: Lok is 'Y' while a new entry
' is written and 'N' at the end. For a fixed set of company codes the receipt counter lives in
' CashCounter on a separate ADO connection with its own transaction, committed or rolled back
' alongside the main one. The ErrHand block is reached both by falling through after the last
' write and by any runtime error, and Err.Description decides whether it commits or rolls back.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments. It reads everything from the form controls and from shared state such as
    ''' EntMode, ERecIssNo, ERefNo, EYearControl, ERDate, EAmount, compcode, TranCon and MainCon.
    ''' Each validation failure shows a message and leaves before any write. A save starts only
    ''' after the user confirms the final amount.
    ''' </summary>
    Private Sub SAVE()
        Dim ACCREDIT As Double
        Dim vRow As Integer = 0
        Dim rsCreditors As New ADODB.Recordset
        Dim vCashLimit As Double
        ' SaveOk follows the transaction: 0 before BeginTransaction, 1 while it is open and 2
        ' after commit. ErrHand rolls back only at 1 and retries only when it is not 2.
        Dim SaveOk As Integer
        Dim TOTWEIGHT As Double
        ' RecIssNo is the receipt number shown to the user and built into the bill number. RefNo
        ' is the BControl running reference stamped on every row written by one save.
        Dim RecIssNo As Long
        Dim RefNo As Double
        Dim rsParam As SqlDataReader
        Dim MyResponse As String
        Dim MODIFYREASON As String = ""
        Dim vCommandB As SqlCommand
        ' BYEAR holds BControl.YearControl. It is written into every row and into the bill number.
        Dim BYEAR As String
        Dim rsOpenDate As SqlDataReader
        Dim rsOpenDateP As SqlDataReader
        Dim rsPro As SqlDataReader
        Dim vTotAmount As Double
        Dim BRECCOUNT As Integer
        Dim RecCount As Integer
        Dim ACDISCOUNT As Double
        Dim vCount As Integer
        Dim ResponseS As String
        Dim ACCHQTDS As Double
        Dim BCRBillNoStr As String
        Dim TotDisc As Double
        Dim TotDiscPer As Double
        Dim TotOth As Double
        Dim TotOthPer As Double
        Dim TotTDS As Double
        Dim TotTDSPer As Double

        ' TxtTotal is amount plus discount, the gross value that must match the grid. A negative
        ' total, such as amount 100 with discount -150, is rejected.
        TxtTotal.Text = Val(TxtAmount.Text) + Val(TxtDiscount.Text)
        If Val(TxtTotal.Text) < 0 Then
            MsgBox("Amount Not Tally")
            Exit Sub
        End If

        ' For chit receipts the gross total must equal the chit card total exactly. For example,
        ' amount 5000 with no discount against a chit total of 4990 stops the save.
        If CboColl.Text = "CHIT" Then
            If Not (Val(TxtTotal.Text) = Val(TxtChitCard.Text)) Then
                MsgBox("Chit Amount Not Tally")
                Exit Sub
            End If
        End If


        Dim WBillNo As String
        Dim WornOutAmt As Double = 0
        Dim WYearControl As String = ""
        ' These hold the earlier sale's bill number and the RefNo and YearControl of its worn-out
        ' collection. They are filled only for WORN OUT receipts and are used later to mark that
        ' sale adjusted.
        Dim rsWornOutDet As SqlDataReader

        Dim WornOutDetStr As String

        WBillNo = ""
        WornOutDetStr = ""
        ' For worn-out receipts the first LstAdd item identifies an earlier sale: column 7 is its
        ' RecIssNo and column 8 its RDate. The branch comes from the code after the backtick in
        ' CboBranch.
        If Trim(CboColl.Text) = "WORN OUT" Then
            ' The inner union finds the bill number in Sales or SalesStone that is neither deleted
            ' nor already adjusted. The outer query sums that bill's non-deleted Collection rows
            ' flagged 'WO', counting 'R' rows as positive and the rest as negative, grouped per
            ' RefNo and YearControl. Quotes in the date text are doubled before embedding.
            WornOutDetStr = "Select sum(Case when RecIss='R' then Amount else -Amount end) Amount,RecIssNo,RefNo,YearControl,BillNo from Collection where isnull(Flag,'')='WO' and isnull(de,'')<>'Y' and BillNo=" & _
            "(select top 1 BillNo from Sales where isnull(de,'')<>'Y' and isnull(Adjt,'')<>'Y' and isnull(EntryPoint,'') in('SALES','ORDER DELIVERY')" & _
            " and RecIssNo=" & Val(Trim(LstAdd.Items(0).SubItems(7).Text)) & " and RDate='" & Replace(Trim(LstAdd.Items(0).SubItems(8).Text), "'", "''") & "' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & _
            " union select top 1 BillNo from SalesStone where isnull(de,'')<>'Y' and isnull(Adjt,'')<>'Y' and isnull(EntryPoint,'') in('SALES','ORDER DELIVERY')" & _
            " and RecIssNo=" & Val(Trim(LstAdd.Items(0).SubItems(7).Text)) & " and RDate='" & Replace(Trim(LstAdd.Items(0).SubItems(8).Text), "'", "''") & "' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ") " & _
            " and isnull(EntryPoint,'') in('SALES','ORDER DELIVERY') and RecIssNo=" & Val(Trim(LstAdd.Items(0).SubItems(7).Text)) & " and RDate='" & Replace(Trim(LstAdd.Items(0).SubItems(8).Text), "'", "''") & "' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " group by RecIssNo,RefNo,YearControl,BillNo "

            rsWornOutDet = SKDATA(WornOutDetStr, TranCon)
            ' Only the first grouped row is read, and its summed amount must equal the gross
            ' total. For example, receipts of 3000 and an issue of 500 sum to 2500, so a total of
            ' 2500 passes and 2600 fails.
            If rsWornOutDet.Read Then
                If Not (Val(rsWornOutDet("Amount") & "") = Val(TxtTotal.Text)) Then
                    MsgBox("Worn Out Amount Not Tally")
                    ' The reader is closed before each exit so TranCon can run the next query.
                    If Not rsWornOutDet.IsClosed Then rsWornOutDet.Close()
                    Exit Sub
                End If

                ' WornOutAmt receives the RefNo of the matched Collection group, not an amount.
                ' Together with WBillNo and WYearControl it later selects the Sales and SalesStone
                ' rows to mark adjusted.
                WornOutAmt = Val(rsWornOutDet("RefNo") & "")

                WBillNo = Trim(rsWornOutDet("BillNo") & "")
                WYearControl = Trim(rsWornOutDet("YearControl") & "")
            End If
            If Not rsWornOutDet.IsClosed Then rsWornOutDet.Close()

            ' When no group was found these values keep their defaults. The three checks below
            ' therefore also reject a sale that has no worn-out collection.
            If Val(WornOutAmt) = 0 Then
                MsgBox("Invalid Worn Out RefNo")
                Exit Sub
            End If

            If Trim(WBillNo) = "" Then
                MsgBox("Invalid Worn Out BillNo")
                Exit Sub
            End If

            If Trim(WYearControl) = "" Then
                MsgBox("Invalid Worn Out YearControl")
                Exit Sub
            End If

        End If


        ' For the listed company codes, edits (EntMode 2) are gated. The transaction date is
        ' compared with the latest CurDate in DateSession for project code 1, and a subset of
        ' those codes must then enter a password held in ParamControl.
        If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Then
            If EntMode = 2 Then

                Dim DateSes As String = ""

                ' A missing or null Max(CurDate) refuses the edit. The reader is closed on every
                ' exit path because TranCon is reused for later readers and for the transaction.
                rsOpenDate = SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=1", TranCon)
                If rsOpenDate.Read Then
                    If Not Trim(rsOpenDate!Dates & "") = "" Then
                        DateSes = Format(rsOpenDate!Dates, "dd/MMM/yyyy")
                    Else
                        MsgBox("Date Session Failed")
                        If Not rsOpenDate.IsClosed Then rsOpenDate.Close()
                        Return
                    End If
                Else
                    MsgBox("Date Session Failed")
                    If Not rsOpenDate.IsClosed Then rsOpenDate.Close()
                    Return
                End If
                If Not rsOpenDate.IsClosed Then rsOpenDate.Close()

                ' Both sides are formatted as dd/MMM/yyyy, so only the calendar day is compared. A
                ' different day asks for the previous-date delete password; the same day asks for
                ' the ordinary edit password.
                If Not Format(DtpTranDate.Value, "dd/MMM/yyyy") = DateSes Then

                    If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                        MsgMessage = "Enter the Password for Previous Date Delete"
                        MsgTitle = "R.Mohan"
                        ' FrmMsgBox is shown modally with masked input, and the code then compares
                        ' MsgReturn, trimmed and upper-cased, with the parameter text.
                        ' PasswordChar is cleared afterwards so later uses of the same form show
                        ' plain text.
                        FrmMsgBox.TxtInput.PasswordChar = "*"
                        FrmMsgBox.TxtInput.Text = ""
                        MsgShow = "3"
                        FrmMsgBox.ShowDialog()
                        FrmMsgBox.TxtInput.PasswordChar = ""
                        If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("PREVDATEDELETEPASSWORD", "PARAMTEXT")) Then
                            MsgBox("Invalid Password")
                            Exit Sub
                        End If
                    End If

                Else

                    If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then

                        MsgMessage = "Enter the Password for Edit"
                        MsgTitle = "R.Mohan"
                        FrmMsgBox.TxtInput.PasswordChar = "*"
                        FrmMsgBox.TxtInput.Text = ""
                        MsgShow = "3"
                        FrmMsgBox.ShowDialog()
                        FrmMsgBox.TxtInput.PasswordChar = ""
                        If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("OUTSTANDINGEDITPASSWORD", "PARAMTEXT")) Then
                            MsgBox("Invalid Password")
                            Exit Sub
                        End If

                    End If

                End If


                ' Moving the receipt amount away from the stored EAmount needs an explicit Yes,
                ' with No as the default button, and then a third password. MsgReturn is cleared
                ' first so an earlier answer cannot match.
                If Not (Val(TxtAmount.Text) = Val(EAmount)) Then
                    If MsgBox("Not Allow to Amount Edit, Are You Allow", vbCritical + vbYesNo + vbDefaultButton2, "R.Mohan") = vbNo Then
                        Exit Sub
                    Else

                        MsgReturn = ""
                        MsgMessage = "Enter Password"
                        MsgTitle = "R.Mohan"
                        FrmMsgBox.TxtInput.PasswordChar = "*"
                        FrmMsgBox.TxtInput.Text = ""
                        MsgShow = "3"
                        FrmMsgBox.ShowDialog()
                        FrmMsgBox.TxtInput.PasswordChar = ""
                        ' The empty Then branch means a correct password simply lets execution
                        ' continue.
                        If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("OUTSTANDINGAMOUNTEDITPASSWORD", "PARAMTEXT")) Then


                        Else
                            MsgBox("Invalid Password")
                            Exit Sub
                        End If

                    End If
                End If

            End If

        End If

        ' New entries take their date from the latest CurDate in DateSession for project code 4,
        ' replacing whatever the picker held. Without a session the form is closed and nothing is
        ' saved. DateValid is set True or False to record the outcome.
        If EntMode = 1 Then
            rsOpenDateP = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
            If rsOpenDateP.Read Then
                If Not Trim(rsOpenDateP!Dates & "") = "" Then
                    DtpTranDate.Value = Format(rsOpenDateP!Dates, "dd/MMM/yyyy")
                    DateValid = True
                    If Not rsOpenDateP.IsClosed Then rsOpenDateP.Close()
                Else
                    MsgBox("Date Session Failed")
                    DateValid = False
                    If Not rsOpenDateP.IsClosed Then rsOpenDateP.Close()
                    Me.Close()
                    Exit Sub
                End If

            Else
                MsgBox("Date Session Failed")
                If Not rsOpenDateP.IsClosed Then rsOpenDateP.Close()
                Me.Close()
                Exit Sub
            End If

            ' The listed company codes skip the server-date check. For all other codes, a date
            ' that differs from ServerDate needs a confirmation, with No as the default button.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Then

            Else
                If Not DtpTranDate.Value = ServerDate Then

                    If MsgBox("Mis Matching Date " & vbCrLf & "Server Date : " & Format(ServerDate, "dd/MMM/yyyy") & vbCrLf & "Bill  Date : " & Format(DtpTranDate.Value, "dd/MMM/yyyy") & vbCrLf & "Are You Allow", vbDefaultButton2 + vbYesNo) = vbNo Then Exit Sub

                End If
            End If


        End If

        ' The transaction date must lie inside the financial year range held on MainForm, with
        ' both bounds inclusive. Focus returns to the date picker so the date can be corrected.
        If DtpTranDate.Value > MainForm.DtpFinancialYearToDate.Value Then
            MsgBox("Mis Matching Financial Year")
            DtpTranDate.Focus()
            Exit Sub
        End If
        If DtpTranDate.Value < MainForm.DtpFinancialYearFrDate.Value Then
            MsgBox("Mis Matching Financial Year")
            DtpTranDate.Focus()
            Exit Sub
        End If

        ' Combo texts hold a name and a code separated by a backtick, and Val of the part after it
        ' gives the code; "Party`1042" gives 1042. Without a backtick InStr returns 0, so the
        ' whole text is parsed, and a plain name yields 0, which is rejected here.
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Party Name")
            Exit Sub
        End If


        ' An other-charges account is required only when an other-charges amount is entered.
        If (Not Val(TxtOthers.Text) = 0) And Val(Trim(Mid(CboOthers.Text, InStr(Trim(CboOthers.Text), "`") + 1))) = 0 Then
            MsgBox("Invlid Other A/C Name")
            Exit Sub
        End If

        TOTWEIGHT = 0
        ' Grid rows are scanned from index 1. Column 6 is the amount applied to a bill and may not
        ' exceed the negated column 5. With column 5 at -1500, an entry of 2000 is refused and
        ' 1500 passes.
        With Msf

            For vRow = 1 To .Rows.Count - 1
                If Val(.Item(vRow, 6)) > Val(Val(.Item(vRow, 5)) * -1) And Not Val(.Item(vRow, 6)) = 0 Then
                    MsgBox("Amount Not Tally")
                    Msf.Row = vRow

                    Msf.Focus()
                    Exit Sub
                Else
                    ' Each applied amount is rounded to two decimals before it is added, and the
                    ' running sum is rounded again, so the comparison below works on two-decimal
                    ' values.
                    TOTWEIGHT = Format(Val(TOTWEIGHT) + Val(Format(Val(.Item(vRow, 6)), "0.00")), "0.00")
                End If
            Next
        End With

        ' The applied amounts must add up to amount plus discount. Rows of 1000 and 500 match an
        ' amount of 1450 with a discount of 50.
        If Not (TOTWEIGHT = Val(Val(TxtAmount.Text) + Val(TxtDiscount.Text))) Then
            MsgBox("Amount Not Tally")
            Exit Sub
        End If

        With Msf
            For vRow = 1 To .Rows.Count - 1
                If Not Val(.Item(vRow, 6)) = 0 Then
                    ' Every row with an applied amount must belong to the project chosen in
                    ' cboProject, whose code is in column 9. The message names both projects when
                    ' the grid's project code exists in Project.
                    If Not Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) = Val(.Item(vRow, 9)) Then
                        rsPro = SKDATA("Select * from Project with (nolock) where ProjectCode=" & Val(.Item(vRow, 9)), MainCon)
                        If rsPro.Read Then
                            ' Math.Max keeps the Mid length at least 0 when the combo text has no
                            ' backtick.
                            MsgBox("Project Name Mismatch " & Trim(Mid(cboProject.Text, 1, Math.Max(0, InStr(Trim(cboProject.Text), "`") - 1))) & " - " & Trim(rsPro!ProjectName & ""))
                            If Not rsPro.IsClosed Then rsPro.Close()
                            Exit Sub
                        Else
                            MsgBox("Project Name Mismatch")
                            If Not rsPro.IsClosed Then rsPro.Close()
                            Exit Sub
                        End If
                    End If
                End If
            Next
            ' Column 10 holds the bill date. When the transaction date picker is checked, every
            ' applied row must have one; when it is unchecked, none may. Rows with zero applied
            ' amount are not checked.
            For vRow = 1 To .Rows.Count - 1
                If DtpTranDate.Checked Then
                    If Not Val(.Item(vRow, 6)) = 0 Then
                        If Trim(.Item(vRow, 10)) = "" Then
                            MsgBox("Bill Date Mismatch")
                            Exit Sub
                        End If
                    End If
                Else
                    If Not Val(.Item(vRow, 6)) = 0 Then
                        If Not Trim(.Item(vRow, 10)) = "" Then
                            MsgBox("Bill Date Mismatch")
                            Exit Sub
                        End If
                    End If
                End If
            Next
            ' If no row has an applied amount, the routine returns silently. Otherwise execution
            ' jumps past the With block to ValueAvail.
            For vRow = 1 To .Rows.Count - 1
                If Not Val(.Item(vRow, 6)) = 0 Then
                    GoTo ValueAvail
                End If
            Next
            Exit Sub
        End With

ValueAvail:
        TxtTotal.Text = Val(TxtAmount.Text) + Val(TxtDiscount.Text)


        If Val(TxtTotal.Text) < 0 Then
            MsgBox("Amount Not Tally")
            Exit Sub
        End If

        vCashLimit = 0
        ' A CASHRECEIVEDLIMIT of 0 disables the check. For CASH in any case, or PETTYCASH in exact
        ' case, the net cash (amount less TDS and others) must not exceed the limit. With a limit
        ' of 200000, amount 210000 and TDS 5000, the net of 205000 is refused.
        vCashLimit = Val(Trim(SKPARAMCONTROL("CASHRECEIVEDLIMIT", "PARAMLONG")))
        If Val(vCashLimit) > 0 And (UCase(Trim(CboColl.Text)) = "CASH" Or Trim(CboColl.Text) = "PETTYCASH") Then
            If Val(Val(TxtAmount.Text) - (Val(TxtTDS.Text) + Val(TxtOthers.Text))) > Val(vCashLimit) Then
                MsgBox("Cash Limit " & Val(vCashLimit))
                Exit Sub
            End If
        End If

        If EntMode = 2 Then
            ' Edits need a non-blank reason, which is later stored as DelReason on the rows being
            ' replaced.
            MODIFYREASON = InputBox("Enter the Modify Reason")
            If Trim(MODIFYREASON) = "" Then
                MsgBox("Invalid Modify Reason")
                Exit Sub
            End If
        End If

        ' The confirmation shows the net amount, which is amount minus TDS and others. Amount
        ' 10000 with TDS 100 and others 50 shows 9850.
        MyResponse = ""
        If EntMode = 1 Then
            MyResponse = MsgBox("Do You Want Save Final Amount = " & (Val(TxtAmount.Text) - (Val(TxtTDS.Text) + Val(TxtOthers.Text))), vbYesNo + vbQuestion, "R.MOHAN")
        End If
        If EntMode = 2 Then
            MyResponse = MsgBox("Do You Want Edit Final Amount = " & (Val(TxtAmount.Text) - (Val(TxtTDS.Text) + Val(TxtOthers.Text))), vbYesNo + vbCritical + vbQuestion, "R.MOHAN")
        End If

        If MyResponse = vbYes Then
            ' From here any runtime error jumps to ErrHand. Errors earlier in the routine are not
            ' routed there.
            On Error GoTo ErrHand
            ' vCommandB is created before the Retry label so a retried pass can close its
            ' connection first.
            vCommandB = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
' Retry is the resume point after a rolled-back error. Every number below is read again from the
' database on each pass.
Retry:
            With LstAdd
                SaveOk = 0
                ACCHQTDS = 0
                ' A TDS amount needs the TDSCODE account from ParamControl, which becomes the
                ' CusCode of the TDS Collection row. A null or missing value stops the save before
                ' any transaction starts.
                If Not Val(TxtTDS.Text) = 0 Then
                    rsParam = SKDATA("select * from paramcontrol with (nolock) where paramcode='TDSCODE'", MainCon)
                    If rsParam.Read AndAlso Not rsParam("paramlong") Is DBNull.Value Then
                        ACCHQTDS = rsParam("ParamLong")
                    End If
                    If Not rsParam.IsClosed Then rsParam.Close()
                    If Val(ACCHQTDS) = 0 Then
                        MsgBox("Please Fill ParamControl Set TDS Account Code")
                        TxtBal.Focus()
                        Exit Sub
                    End If
                End If

                vCount = 0
                ' ACCREDIT is read from the same party combo that was checked earlier in the
                ' routine.
                ACCREDIT = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                If Val(ACCREDIT) = 0 Then
                    MsgBox("Please Fill ParamControl Set CREDIT Account Code")
                    TxtBal.Focus()
                    Exit Sub
                End If

                ' DISCOUNTCODE is required on every save, even with zero discount. It becomes the
                ' CusCode of the discount Collection row.
                ACDISCOUNT = 0
                rsParam = SKDATA("select * from paramcontrol with (nolock) where paramcode='DISCOUNTCODE'", MainCon)
                If rsParam.Read AndAlso Not rsParam("paramlong") Is DBNull.Value Then
                    ACDISCOUNT = rsParam("ParamLong")
                End If
                If Not rsParam.IsClosed Then rsParam.Close()
                If Val(ACDISCOUNT) = 0 Then
                    MsgBox("Please Fill ParamControl Set DISCOUNTCODE Account Code")
                    TxtBal.Focus()
                    Exit Sub
                End If

                ' Polls BControl until a row with Lok other than 'Y' appears. After 1000 empty
                ' reads the user is asked whether to keep waiting. vCount is not reset, so each
                ' later empty read asks again. The RefNo and BYEAR read here are replaced after
                ' the transaction starts.
                Do
                    rsParam = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
                    If rsParam.Read Then
                        If Not rsParam("RefNo") Is DBNull.Value Then
                            RefNo = rsParam("RefNo")
                        End If
                        BYEAR = IIf(rsParam("YearControl") & "" = "", "", rsParam("YearControl"))
                        If Not rsParam.IsClosed Then rsParam.Close()
                        Exit Do
                    End If
                    If Not rsParam.IsClosed Then rsParam.Close()
                    vCount = vCount + 1
                    If Not vCount < 1000 Then
                        ResponseS = MsgBox("Another Processing Going Do You Want Retry", vbYesNo + vbQuestion, "R.MOHAN")
                        If ResponseS = vbYes Then
                            Continue Do
                        End If
                        MsgBox("Sorry this Record Not Save")
                        Exit Sub
                    End If
                Loop

                TRANS = TranCon.BeginTransaction()
                ' The ADO transaction opens only for the company codes that keep the receipt
                ' counter in CashCounter. That counter update can then be undone together with
                ' TRANS.
                If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Then
                    ADOMainCon.BeginTrans()
                End If
                SaveOk = 1

                ' MainCon is closed if open and reopened before BControl in TRANDB is read, and
                ' this read runs outside TRANS. RefNo becomes the stored value plus 1; a null
                ' RefNo leaves it at 0.
                If vCommandB.Connection.State <> ConnectionState.Closed Then vCommandB.Connection.Close()
                vCommandB = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
                vCommandB.Connection.Open()
                vCommandB.ExecuteNonQuery()
                ' The reader is kept in MainForm.RSS and closed right after its single row is
                ' read.
                MainForm.RSS = vCommandB.ExecuteReader()
                ' These defaults (receipt number 1, RefNo 0 and an empty year) remain when
                ' BControl returns no row.
                RecIssNo = 1
                RefNo = 0
                BYEAR = ""
                If MainForm.RSS.Read Then
                    If Not MainForm.RSS("RefNo") Is DBNull.Value Then
                        RefNo = MainForm.RSS("RefNo") + 1
                    End If
                    BYEAR = IIf(MainForm.RSS("YearControl") & "" = "", "", MainForm.RSS("YearControl"))
                End If
                If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()

                ' For the listed companies the receipt number is kept per cash counter:
                ' CashCounter.OutStandReceiptNo plus 1 for the code after the backtick in
                ' CboCashCounter. Otherwise it is the maximum OutStandReceiptNo in BControl plus
                ' 1, so a stored 57 gives receipt 58.
                If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Then
                    rsCreditors = resChanger.SKDATAADODB("Select * from CashCounter where cashcountercode='" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "'", ADOMainCon)
                    If Not rsCreditors.BOF AndAlso Not rsCreditors.Fields("OutStandReceiptNo").Value Is DBNull.Value Then
                        RecIssNo = rsCreditors.Fields("OutStandReceiptNo").Value + 1
                    End If
                    If Not rsCreditors.State Then rsCreditors.Close()
                Else
                    rsParam = SKDATA("Select max(OutStandReceiptNo) OutStandReceiptNo from " & TRANDB & ".Dbo.BControl", MainCon)
                    If rsParam.Read AndAlso Not rsParam("OutStandReceiptNo") Is DBNull.Value Then
                        RecIssNo = rsParam("OutStandReceiptNo") + 1
                    End If
                    If Not rsParam.IsClosed Then rsParam.Close()
                End If

                ' One SqlCommand bound to TRANS is reused for every write below, with only its
                ' CommandText changing, so all of them commit or roll back together.
                MainForm.StrSqlT = New SqlCommand("select * from Collection", TranCon)
                MainForm.StrSqlT.Transaction = TRANS

                ' An edit keeps the original receipt number but takes the new RefNo. The old
                ' Collection and OutStanding rows, matched on the stored receipt number, RefNo,
                ' YearControl and RDate, are marked de='Y' and Edi='R' with the reason, user and
                ' time. Transfered is emptied. BControl is not locked in this path.
                If EntMode = 2 Then
                    RecIssNo = ERecIssNo
                    MainForm.StrSqlT.CommandText = "Update Bcontrol set RefNo=" & RefNo
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' Dates are written as dd/MMM/yyyy text and times as H:M:S without zero
                    ' padding, for example 9:5:7. The same stamp format appears on every row
                    ' inserted below.
                    MainForm.StrSqlT.CommandText = "Update Collection set Transfered='',Edi='R',DelReason='" & Replace(Trim(MODIFYREASON), "'", "''") & "',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(ERecIssNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearControl) & " and Rdate='" & ERDate & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update OutStanding set Transfered='',Edi='R',DelReason='" & Replace(Trim(MODIFYREASON), "'", "''") & "',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(ERecIssNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearControl) & " and Rdate='" & ERDate & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()
                Else
                    ' A new entry stores the advanced RefNo and sets Lok='Y' inside TRANS. It then
                    ' moves the receipt counter in CashCounter or BControl to the number just
                    ' used.
                    MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & RefNo
                    MainForm.StrSqlT.ExecuteNonQuery()
                    If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Then
                        ' This update goes straight through ADOMainCon rather than StrSqlT, so it
                        ' belongs to the ADO transaction and not to TRANS.
                        ADOMainCon.Execute("Update Cashcounter set OutStandReceiptNo=" & RecIssNo & "  where cashcountercode='" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "'")
                    Else
                        MainForm.StrSqlT.CommandText = "Update Bcontrol set OutStandReceiptNo=" & RecIssNo
                        MainForm.StrSqlT.ExecuteNonQuery()
                    End If
                End If

                ' Chit receipts write one Collection row per LstChit item instead of per LstAdd
                ' item.
                If Trim(CboColl.Text) = "CHIT" Then
                    With LstChit
                        For vRow = 0 To .Items.Count - 1
                            ' StrColumn and StrInsert grow in step, each column name paired with
                            ' its value at the same position. Adding or removing a column must
                            ' change both strings, and the last pair carries no trailing comma.
                            StrColumn = "CusCode,"
                            StrInsert = Val(.Items(vRow).SubItems(8).Text)
                            StrColumn = StrColumn & "RDate,"
                            StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                            ' BillDate is included only when the transaction date picker is
                            ' checked; otherwise the column is left out of the insert.
                            If DtpTranDate.Checked = True Then
                                StrColumn = StrColumn & "BillDate,"
                                StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                            End If

                            StrColumn = StrColumn & "BillNo,"
                            ' The bill number is "CR", then the cash counter code, the receipt
                            ' number, "-", the year control and the branch code. Counter C1,
                            ' receipt 58, year Y1 and branch 3 give "CRC158-Y13". Every row of one
                            ' receipt shares it.
                            StrInsert = StrInsert & "'CR" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(RecIssNo) & "-" & BYEAR & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"

                            StrColumn = StrColumn & "BType,"
                            ' The payment mode maps to BType: CREDITCARD gives RREC, CHEQUE BREC,
                            ' ONLINE OREC, CHIT CHRE, WORN OUT WORE and anything else CREC. Inside
                            ' this chit loop the mode is CHIT, so CHRE is chosen.
                            If Trim(CboColl.Text) = "CREDITCARD" Then
                                StrInsert = StrInsert & "'RREC',"
                            ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                                StrInsert = StrInsert & "'BREC',"
                            ElseIf Trim(CboColl.Text) = "ONLINE" Then
                                StrInsert = StrInsert & "'OREC',"
                            ElseIf Trim(CboColl.Text) = "CHIT" Then
                                StrInsert = StrInsert & "'CHRE',"
                            ElseIf Trim(CboColl.Text) = "WORN OUT" Then
                                StrInsert = StrInsert & "'WORE',"
                            Else
                                StrInsert = StrInsert & "'CREC',"
                            End If

                            StrColumn = StrColumn & "Pieces,"
                            StrInsert = StrInsert & "0,"

                            StrColumn = StrColumn & "Weight,"
                            StrInsert = StrInsert & "0,"

                            StrColumn = StrColumn & "LessWeight,"
                            StrInsert = StrInsert & "0,"

                            StrColumn = StrColumn & "NetWeight,"
                            StrInsert = StrInsert & "0,"

                            StrColumn = StrColumn & "PureWeight,"
                            StrInsert = StrInsert & "0,"
                            StrColumn = StrColumn & "Amount,"
                            ' Chit amounts keep their sign here, whereas the other blocks store
                            ' the absolute value.
                            StrInsert = StrInsert & Format(Val(.Items(vRow).SubItems(2).Text), "0.00") & ","

                            StrColumn = StrColumn & "flag,"
                            ' The flag comes upper-cased from column 10, and RecIss is taken from
                            ' column 3 of the chit item. The direction therefore follows the list
                            ' rather than the sign of the amount.
                            StrInsert = StrInsert & "'" & Replace(UCase(Trim(.Items(vRow).SubItems(10).Text)), "'", "''") & "',"

                            StrColumn = StrColumn & "TCusCode,"
                            StrInsert = StrInsert & Val(.Items(vRow).SubItems(8).Text) & ","

                            StrColumn = StrColumn & "RefNo,"
                            StrInsert = StrInsert & RefNo & ","

                            StrColumn = StrColumn & "RecIssNo,"
                            StrInsert = StrInsert & RecIssNo & ","

                            StrColumn = StrColumn & "YearControl,"
                            StrInsert = StrInsert & "'" & BYEAR & "',"

                            StrColumn = StrColumn & "REMARKS,"
                            StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"

                            StrColumn = StrColumn & "Remarks1,"
                            StrInsert = StrInsert & "'" & Replace(Trim(TxtCardDet.Text), "'", "''") & "',"

                            StrColumn = StrColumn & "SavNo,"
                            ' SavNo from column 1 is also the key used by the SavMaster updates
                            ' below.
                            StrInsert = StrInsert & "'" & Replace(Trim(.Items(vRow).SubItems(1).Text), "'", "''") & "',"

                            StrColumn = StrColumn & "SlipNo,"
                            StrInsert = StrInsert & Val(Trim(.Items(vRow).SubItems(9).Text)) & ","

                            StrColumn = StrColumn & "Schemecode,"
                            StrInsert = StrInsert & Val(Trim(.Items(vRow).SubItems(7).Text)) & ","

                            StrColumn = StrColumn & "Bonus,"
                            StrInsert = StrInsert & Format(Val(Trim(.Items(vRow).SubItems(4).Text)), "0.00") & ","

                            StrColumn = StrColumn & "DiffAmt,"
                            StrInsert = StrInsert & Format(Val(Trim(.Items(vRow).SubItems(11).Text)), "0.00") & ","


                            StrColumn = StrColumn & "Node_Id,"
                            StrInsert = StrInsert & "'" & Node_ID & "',"

                            StrColumn = StrColumn & "CashCounterCode,"
                            StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"

                            StrColumn = StrColumn & "Branch,"
                            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                            StrColumn = StrColumn & "updated,"
                            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "upstaff,"
                            StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                            StrColumn = StrColumn & "uptime,"
                            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                            StrColumn = StrColumn & "edi,"
                            StrInsert = StrInsert & "'N',"
                            StrColumn = StrColumn & "de,"
                            StrInsert = StrInsert & "'N',"
                            StrColumn = StrColumn & "ProjectCode,"
                            ' ProjectCode here is parsed directly from cboProject, while the other
                            ' rows use SeleProjectCodeS.
                            StrInsert = StrInsert & Val(Mid(cboProject.Text, InStr(cboProject.Text, "`") + 1)) & ","

                            StrColumn = StrColumn & "EntryPoint,"
                            StrInsert = StrInsert & "'OutStandingReceipts',"

                            StrColumn = StrColumn & "RecIss"
                            StrInsert = StrInsert & "'" & Replace(Trim(.Items(vRow).SubItems(3).Text), "'", "''") & "'"

                            ' A chit item is inserted only if its amount, rounded to two decimals,
                            ' is non-zero. The matching SavMaster row, in this database and in
                            ' BACKDB, is then marked adjusted with this receipt's branch, numbers
                            ' and node. Only closed, non-deleted rows with no OnRefNo yet match,
                            ' so an already adjusted chit is left alone.
                            If Not Val(Format(Val(.Items(vRow).SubItems(2).Text), "0.00")) = 0 Then
                                MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                                MainForm.StrSqlT.ExecuteNonQuery()
                                MainForm.StrSqlT.CommandText = "UpDate SavMaster Set Transfered='',OnLineAdjt='Y',OnBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ",OnRecIssNo=" & RecIssNo & ",OnRefNo=" & RefNo & ",OnUpDated='" & Now.ToString("dd/MMM/yyyy") & "',OnYearControl='" & Trim(BYEAR) & "',OnNode_Id='" & Trim(Node_ID) & "' where isnull(de,'')<>'Y' and isnull(OnRefNo,0)=0 and isnull(SavNo,'')='" & Replace(Trim(.Items(vRow).SubItems(1).Text), "'", "''") & "'  and isnull(Closed,'')='Y' and CBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and CRecIssNo=" & Val(Trim(.Items(vRow).SubItems(9).Text))
                                MainForm.StrSqlT.ExecuteNonQuery()
                                ' This uses the same filter as the previous update, applied to
                                ' BACKDB within TRANS, so both copies change or neither does.
                                MainForm.StrSqlT.CommandText = "UpDate " & BACKDB & ".Dbo.SavMaster Set Transfered='',OnLineAdjt='Y',OnBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ",OnRecIssNo=" & RecIssNo & ",OnRefNo=" & RefNo & ",OnUpDated='" & Now.ToString("dd/MMM/yyyy") & "',OnYearControl='" & Trim(BYEAR) & "',OnNode_Id='" & Trim(Node_ID) & "' where isnull(de,'')<>'Y' and isnull(OnRefNo,0)=0 and isnull(SavNo,'')='" & Replace(Trim(.Items(vRow).SubItems(1).Text), "'", "''") & "'  and isnull(Closed,'')='Y' and CBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and CRecIssNo=" & Val(Trim(.Items(vRow).SubItems(9).Text))
                                MainForm.StrSqlT.ExecuteNonQuery()
                            End If
                        Next
                    End With
                Else

                    ' Each LstAdd item becomes one Collection row. Column 1 is the customer code,
                    ' 2 the signed amount, 3 the flag and 6 the remarks. Columns 7 and 8, when
                    ' filled, are written as ChqNo and ChqDate; for worn-out receipts these same
                    ' columns identify the earlier sale.
                    For vRow = 0 To .Items.Count - 1
                        StrColumn = "CusCode,"
                        StrInsert = Val(Trim(.Items(vRow).SubItems(1).Text))
                        StrColumn = StrColumn & "RDate,"
                        StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                        If DtpTranDate.Checked = True Then
                            StrColumn = StrColumn & "BillDate,"
                            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                        End If

                        StrColumn = StrColumn & "BillNo,"
                        BCRBillNoStr = ""
                        ' BCRBillNoStr keeps a copy of the bill number for the Sales and
                        ' SalesStone adjustment below.
                        BCRBillNoStr = "CR" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(RecIssNo) & "-" & BYEAR & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
                        StrInsert = StrInsert & "'CR" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(RecIssNo) & "-" & BYEAR & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"

                        StrColumn = StrColumn & "BType,"
                        If Trim(CboColl.Text) = "CREDITCARD" Then
                            StrInsert = StrInsert & "'RREC',"
                        ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                            StrInsert = StrInsert & "'BREC',"
                        ElseIf Trim(CboColl.Text) = "ONLINE" Then
                            StrInsert = StrInsert & "'OREC',"
                        ElseIf Trim(CboColl.Text) = "WORN OUT" Then
                            StrInsert = StrInsert & "'WORE',"
                        Else
                            StrInsert = StrInsert & "'CREC',"
                        End If

                        StrColumn = StrColumn & "Pieces,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "Weight,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "LessWeight,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "NetWeight,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "PureWeight,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "Amount,"
                        ' The amount is stored unsigned and its sign becomes RecIss: 'I' for
                        ' positive, 'R' for zero or negative. So -750 is stored as 750 with 'R'.
                        If Val(.Items(vRow).SubItems(2).Text) > 0 Then
                            StrInsert = StrInsert & Format(Val(.Items(vRow).SubItems(2).Text), "0.00") & ","
                        Else
                            StrInsert = StrInsert & Format(Val(.Items(vRow).SubItems(2).Text) * -1, "0.00") & ","
                        End If
                        StrColumn = StrColumn & "flag,"
                        StrInsert = StrInsert & "'" & Replace(Trim(.Items(vRow).SubItems(3).Text), "'", "''") & "',"

                        StrColumn = StrColumn & "TCusCode,"
                        StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","

                        StrColumn = StrColumn & "RefNo,"
                        StrInsert = StrInsert & RefNo & ","

                        StrColumn = StrColumn & "RecIssNo,"
                        StrInsert = StrInsert & RecIssNo & ","

                        StrColumn = StrColumn & "YearControl,"
                        StrInsert = StrInsert & "'" & BYEAR & "',"

                        StrColumn = StrColumn & "Remarks,"
                        StrInsert = StrInsert & "'" & Replace(Trim(.Items(vRow).SubItems(6).Text), "'", "''") & "',"

                        StrColumn = StrColumn & "Remarks1,"
                        StrInsert = StrInsert & "'" & Replace(Trim(TxtCardDet.Text), "'", "''") & "',"

                        If Not Trim(.Items(vRow).SubItems(7).Text) = "" Then
                            StrColumn = StrColumn & "ChqNo,"
                            StrInsert = StrInsert & "'" & Replace(Trim(.Items(vRow).SubItems(7).Text), "'", "''") & "',"
                        End If

                        If Not Trim(.Items(vRow).SubItems(8).Text) = "" Then
                            StrColumn = StrColumn & "ChqDate,"
                            StrInsert = StrInsert & "'" & Replace(Trim(.Items(vRow).SubItems(8).Text), "'", "''") & "',"
                        End If

                        StrColumn = StrColumn & "Node_Id,"
                        StrInsert = StrInsert & "'" & Node_ID & "',"

                        StrColumn = StrColumn & "CashCounterCode,"
                        StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"

                        StrColumn = StrColumn & "Branch,"
                        StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "upstaff,"
                        StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                        StrColumn = StrColumn & "uptime,"
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn = StrColumn & "edi,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "de,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "ProjectCode,"
                        ' SeleProjectCodeS is embedded unquoted, so it has to be numeric text.
                        StrInsert = StrInsert & SeleProjectCodeS & ","

                        StrColumn = StrColumn & "EntryPoint,"
                        StrInsert = StrInsert & "'OutStandingReceipts',"

                        StrColumn = StrColumn & "RecIss"
                        If Val(.Items(vRow).SubItems(2).Text) > 0 Then
                            StrInsert = StrInsert & "'I'"
                        Else
                            StrInsert = StrInsert & "'R'"
                        End If

                        ' Every LstAdd item is inserted, including zero amounts, unlike the chit
                        ' loop.
                        MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                        MainForm.StrSqlT.ExecuteNonQuery()

                        ' For worn-out receipts each LstAdd row also marks the earlier sale's
                        ' lines in Sales and SalesStone as adjusted, matching RecIss 'R' and bill
                        ' type EXR, EXP or PUR. It stores this receipt's RefNo, bill number, date,
                        ' branch, counter, node, user and time. The isnull(Adjt,'')<>'Y' filter
                        ' keeps rows already adjusted from being touched again.
                        If Trim(CboColl.Text) = "WORN OUT" Then
                            MainForm.StrSqlT.CommandText = "Update Sales Set Transfered='',Adjt='Y',AdjtRefNo=" & RefNo & ",AdjtBillNo='" & BCRBillNoStr & "',AdjtDated='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',AdjtBranch=" & Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)) & ",AdjtCashCounterCode='" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',AdjtNode_ID='" & Trim(Node_ID) & "',AdjtStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",AdjtUpDated='" & Now.ToString("dd/MMM/yyyy") & "',AdjtUpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'" & _
                            " where isnull(Adjt,'')<>'Y' and RecIss='R' and isnull(BillType,'') in('EXR','EXP','PUR')" & _
                            " and isnull(EntryPoint,'') in('SALES','ORDER DELIVERY') and RecIssNo=" & Val(Trim(.Items(vRow).SubItems(7).Text)) & " and RefNo=" & Val(WornOutAmt) & " and YearControl='" & Replace(Trim(WYearControl), "'", "''") & "' and BillNo='" & Replace(Trim(WBillNo), "'", "''") & "'" & _
                            " and RDate='" & Replace(Trim(.Items(vRow).SubItems(8).Text), "'", "''") & "' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                            MainForm.StrSqlT.ExecuteNonQuery()

                            MainForm.StrSqlT.CommandText = "Update SalesStone Set Transfered='',Adjt='Y',AdjtRefNo=" & RefNo & ",AdjtBillNo='" & BCRBillNoStr & "',AdjtDated='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',AdjtBranch=" & Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)) & ",AdjtCashCounterCode='" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',AdjtNode_ID='" & Trim(Node_ID) & "',AdjtStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",AdjtUpDated='" & Now.ToString("dd/MMM/yyyy") & "',AdjtUpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'" & _
                            " where isnull(Adjt,'')<>'Y' and RecIss='R' and isnull(BillType,'') in('EXR','EXP','PUR')" & _
                            " and isnull(EntryPoint,'') in('SALES','ORDER DELIVERY') and RecIssNo=" & Val(Trim(.Items(vRow).SubItems(7).Text)) & " and RefNo=" & Val(WornOutAmt) & " and YearControl='" & Replace(Trim(WYearControl), "'", "''") & "' and BillNo='" & Replace(Trim(WBillNo), "'", "''") & "'" & _
                            " and RDate='" & Replace(Trim(.Items(vRow).SubItems(8).Text), "'", "''") & "' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                            MainForm.StrSqlT.ExecuteNonQuery()

                        End If

                    Next

                End If
                ' A non-zero discount adds one Collection row for the DISCOUNTCODE account,
                ' flagged 'LS' and carrying the same bill number. The sign rule matches the LstAdd
                ' rows, so a discount of 50 is stored as 50 with 'I'.
                If Not Val(TxtDiscount.Text) = 0 Then
                    StrColumn = "CusCode,"
                    ' CusCode is the discount account here, while TCusCode below still carries the
                    ' party.
                    StrInsert = ACDISCOUNT
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                    If DtpTranDate.Checked = True Then
                        StrColumn = StrColumn & "BillDate,"
                        StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    End If

                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "'CR" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(RecIssNo) & "-" & BYEAR & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"

                    StrColumn = StrColumn & "BType,"
                    If Trim(CboColl.Text) = "CREDITCARD" Then
                        StrInsert = StrInsert & "'RREC',"
                    ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                        StrInsert = StrInsert & "'BREC',"
                    ElseIf Trim(CboColl.Text) = "ONLINE" Then
                        StrInsert = StrInsert & "'OREC',"
                    ElseIf Trim(CboColl.Text) = "WORN OUT" Then
                        StrInsert = StrInsert & "'WORE',"
                    Else
                        StrInsert = StrInsert & "'CREC',"
                    End If


                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Amount,"
                    If Val(TxtDiscount.Text) > 0 Then
                        StrInsert = StrInsert & Format(Val(TxtDiscount.Text), "0.00") & ","
                    Else
                        StrInsert = StrInsert & Format((Val(TxtDiscount.Text) * -1), "0.00") & ","
                    End If

                    StrColumn = StrColumn & "flag,"
                    StrInsert = StrInsert & "'LS',"

                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & RefNo & ","

                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & RecIssNo & ","

                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & BYEAR & "',"

                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"

                    StrColumn = StrColumn & "Remarks1,"
                    StrInsert = StrInsert & "'" & Replace(Trim(TxtCardDet.Text), "'", "''") & "',"

                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_ID & "',"

                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"

                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & SeleProjectCodeS & ","

                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'OutStandingReceipts',"

                    StrColumn = StrColumn & "RecIss"
                    If Val(TxtDiscount.Text) > 0 Then
                        StrInsert = StrInsert & "'I'"
                    Else
                        StrInsert = StrInsert & "'R'"
                    End If
                    MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If

                ' A non-zero TDS adds a row for the TDSCODE account flagged 'OT', using the same
                ' unsigned-amount and RecIss convention.
                If Not Val(TxtTDS.Text) = 0 Then
                    StrColumn = "CusCode,"
                    StrInsert = ACCHQTDS
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                    If DtpTranDate.Checked = True Then
                        StrColumn = StrColumn & "BillDate,"
                        StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    End If

                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "'CR" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(RecIssNo) & "-" & BYEAR & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"

                    StrColumn = StrColumn & "BType,"
                    If Trim(CboColl.Text) = "CREDITCARD" Then
                        StrInsert = StrInsert & "'RREC',"
                    ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                        StrInsert = StrInsert & "'BREC',"
                    ElseIf Trim(CboColl.Text) = "ONLINE" Then
                        StrInsert = StrInsert & "'OREC',"
                    ElseIf Trim(CboColl.Text) = "WORN OUT" Then
                        StrInsert = StrInsert & "'WORE',"
                    Else
                        StrInsert = StrInsert & "'CREC',"
                    End If


                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Amount,"
                    If Val(TxtTDS.Text) > 0 Then
                        StrInsert = StrInsert & Format(Val(TxtTDS.Text), "0.00") & ","
                    Else
                        StrInsert = StrInsert & Format((Val(TxtTDS.Text) * -1), "0.00") & ","
                    End If


                    StrColumn = StrColumn & "flag,"
                    StrInsert = StrInsert & "'OT',"

                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & RefNo & ","

                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & RecIssNo & ","

                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & BYEAR & "',"

                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"

                    StrColumn = StrColumn & "Remarks1,"
                    StrInsert = StrInsert & "'" & Replace(Trim(TxtCardDet.Text), "'", "''") & "',"

                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_ID & "',"

                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"

                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & SeleProjectCodeS & ","

                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'OutStandingReceipts',"

                    StrColumn = StrColumn & "RecIss"
                    If Val(TxtTDS.Text) > 0 Then
                        StrInsert = StrInsert & "'I'"
                    Else
                        StrInsert = StrInsert & "'R'"
                    End If
                    MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If

                ' Other charges post to the CboOthers account, which was required to be non-zero
                ' when this amount is set. The row is also flagged 'OT', like the TDS row.
                If Not Val(TxtOthers.Text) = 0 Then
                    StrColumn = "CusCode,"
                    StrInsert = Val(Trim(Mid(CboOthers.Text, InStr(Trim(CboOthers.Text), "`") + 1)))
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                    If DtpTranDate.Checked = True Then
                        StrColumn = StrColumn & "BillDate,"
                        StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    End If

                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "'CR" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(RecIssNo) & "-" & BYEAR & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"

                    StrColumn = StrColumn & "BType,"
                    If Trim(CboColl.Text) = "CREDITCARD" Then
                        StrInsert = StrInsert & "'RREC',"
                    ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                        StrInsert = StrInsert & "'BREC',"
                    ElseIf Trim(CboColl.Text) = "ONLINE" Then
                        StrInsert = StrInsert & "'OREC',"
                    ElseIf Trim(CboColl.Text) = "WORN OUT" Then
                        StrInsert = StrInsert & "'WORE',"
                    Else
                        StrInsert = StrInsert & "'CREC',"
                    End If

                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Amount,"
                    If Val(TxtOthers.Text) > 0 Then
                        StrInsert = StrInsert & Format(Val(TxtOthers.Text), "0.00") & ","
                    Else
                        StrInsert = StrInsert & Format((Val(TxtOthers.Text) * -1), "0.00") & ","
                    End If

                    StrColumn = StrColumn & "flag,"
                    StrInsert = StrInsert & "'OT',"

                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & RefNo & ","

                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & RecIssNo & ","

                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & BYEAR & "',"

                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"

                    StrColumn = StrColumn & "Remarks1,"
                    StrInsert = StrInsert & "'" & Replace(Trim(TxtCardDet.Text), "'", "''") & "',"

                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_ID & "',"

                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"

                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & SeleProjectCodeS & ","

                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'OutStandingReceipts',"

                    StrColumn = StrColumn & "RecIss"
                    If Val(TxtOthers.Text) > 0 Then
                        StrInsert = StrInsert & "'I'"
                    Else
                        StrInsert = StrInsert & "'R'"
                    End If

                    MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()
                End If
            End With

            ' A first pass counts grid rows with an applied amount and sums them. RecCount is
            ' later compared with the running BRECCOUNT to spot the last such row.
            RecCount = 0
            BRECCOUNT = 0
            vTotAmount = 0
            With Msf
                For vRow = 1 To .Rows.Count - 1
                    If Not Val(.Item(vRow, 6)) = 0 Then
                        RecCount = RecCount + 1
                        ' vTotAmount keeps signs, so a negative applied amount lowers the base
                        ' used for the share rates.
                        vTotAmount = vTotAmount + Val(.Item(vRow, 6))
                    End If
                Next

                TotDisc = 0
                TotTDS = 0
                TotOth = 0
                TotDiscPer = 0
                TotTDSPer = 0
                TotOthPer = 0

                ' Each deduction's rate is its total divided by the summed applied amounts; a zero
                ' deduction leaves its rate at 0. A discount of 100 over applied amounts totalling
                ' 1000 gives 0.1.
                If Val(TxtDiscount.Text) = 0 Then
                Else
                    TotDiscPer = Val(TxtDiscount.Text) / Val(vTotAmount)
                End If

                If Val(TxtTDS.Text) = 0 Then
                Else
                    TotTDSPer = Val(TxtTDS.Text) / Val(vTotAmount)
                End If


                If Val(TxtOthers.Text) = 0 Then
                Else
                    TotOthPer = Val(TxtOthers.Text) / Val(vTotAmount)
                End If

                ' TotDisc, TotTDS and TotOth start at the full entered amounts and shrink by each
                ' share written. The last row takes what is left, so the shares add up to the
                ' entered figure.
                TotDisc = Val(TxtDiscount.Text)
                TotOth = Val(TxtOthers.Text)
                TotTDS = Val(TxtTDS.Text)
                For vRow = 1 To .Rows.Count - 1

                    If Not Val(.Item(vRow, 6)) = 0 Then
                        BRECCOUNT = BRECCOUNT + 1

                        ' Each applied grid row becomes an OutStanding row for the party against
                        ' the customer in column 8. Column 1 is the InvoiceNo and column 7 the
                        ' BillNo.
                        StrColumn = "CusCode,"
                        StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                        StrColumn = StrColumn & "AgainstCusCode,"
                        StrInsert = StrInsert & Val(.Item(vRow, 8)) & ","
                        StrColumn = StrColumn & "RDate,"
                        StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "BillDate,"
                        ' BillDate is the column 10 text, which the earlier check required to be
                        ' filled when the picker is checked. DueDate is set to the transaction
                        ' date.
                        StrInsert = StrInsert & "'" & Replace(Trim(.Item(vRow, 10)), "'", "''") & "',"
                        StrColumn = StrColumn & "DueDate,"
                        StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "InvoiceNo,"
                        StrInsert = StrInsert & "'" & Replace(Trim(.Item(vRow, 1)), "'", "''") & "',"

                        StrColumn = StrColumn & "BillNo,"
                        StrInsert = StrInsert & "'" & Replace(Trim(.Item(vRow, 7)), "'", "''") & "',"

                        StrColumn = StrColumn & "BType,"
                        If Trim(CboColl.Text) = "CREDITCARD" Then
                            StrInsert = StrInsert & "'RREC',"
                        ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                            StrInsert = StrInsert & "'BREC',"
                        ElseIf Trim(CboColl.Text) = "ONLINE" Then
                            StrInsert = StrInsert & "'OREC',"
                        ElseIf Trim(CboColl.Text) = "WORN OUT" Then
                            StrInsert = StrInsert & "'WORE',"
                        Else
                            StrInsert = StrInsert & "'CREC',"
                        End If


                        StrColumn = StrColumn & "Amount,"
                        ' The amount is unsigned here too, and the sign moves into RecIss at the
                        ' end of the row.
                        If Val(Trim(.Item(vRow, 6))) > 0 Then
                            StrInsert = StrInsert & Format(Val(Trim(.Item(vRow, 6))), "0.00") & ","
                        Else
                            StrInsert = StrInsert & Format(Val(Trim(.Item(vRow, 6))) * -1, "0.00") & ","
                        End If

                        StrColumn = StrColumn & "Discount,"
                        If Not Val(TxtDiscount.Text) = 0 Then
                            ' Rows other than the last get their rate times the applied amount,
                            ' rounded to a whole number; the last row gets the remainder. A
                            ' discount of 100 over 333, 333 and 334 gives 33, 33 and 34.
                            If RecCount = BRECCOUNT Then
                                StrInsert = StrInsert & Format(Val(TotDisc), "0.00") & ","
                            Else
                                StrInsert = StrInsert & Format(Val(Format((TotDiscPer * Val(Trim(.Item(vRow, 6)))), "0")), "0.00") & ","
                                TotDisc = TotDisc - Format((TotDiscPer * Val(Trim(.Item(vRow, 6)))), "0")
                            End If
                        Else
                            ' With no discount TotDisc is 0, so 0.00 is written.
                            StrInsert = StrInsert & Format(Val(TotDisc), "0.00") & ","
                        End If

                        StrColumn = StrColumn & "TDS,"
                        ' TDS uses the same split as the discount: TDS of 10 over 333, 333 and 334
                        ' gives 3, 3 and the remaining 4.
                        If Not Val(TxtTDS.Text) = 0 Then
                            If RecCount = BRECCOUNT Then
                                StrInsert = StrInsert & Format(Val(TotTDS), "0.00") & ","
                            Else
                                StrInsert = StrInsert & Format(Val(Format((TotTDSPer * Val(Trim(.Item(vRow, 6)))), "0")), "0.00") & ","
                                TotTDS = TotTDS - Format((TotTDSPer * Val(Trim(.Item(vRow, 6)))), "0")
                            End If

                        Else
                            StrInsert = StrInsert & Format(Val(TotTDS), "0.00") & ","
                        End If


                        StrColumn = StrColumn & "Others,"
                        ' Others use the same split: 25 over 600 and 400 gives 15 for the first
                        ' row and the remaining 10 for the last.
                        If Not Val(TxtOthers.Text) = 0 Then
                            If RecCount = BRECCOUNT Then
                                StrInsert = StrInsert & Format(Val(TotOth), "0.00") & ","
                            Else
                                StrInsert = StrInsert & Format(Val(Format((TotOthPer * Val(Trim(.Item(vRow, 6)))), "0")), "0.00") & ","
                                TotOth = TotOth - Format((TotOthPer * Val(Trim(.Item(vRow, 6)))), "0")
                            End If

                        Else
                            StrInsert = StrInsert & Format(Val(TotOth), "0.00") & ","
                        End If

                        StrColumn = StrColumn & "OthersAcCode,"
                        ' OthersAcCode goes on every OutStanding row and is 0 when no account is
                        ' chosen.
                        StrInsert = StrInsert & Val(Trim(Mid(CboOthers.Text, InStr(Trim(CboOthers.Text), "`") + 1))) & ","

                        StrColumn = StrColumn & "RefNo,"
                        StrInsert = StrInsert & RefNo & ","

                        StrColumn = StrColumn & "RecIssNo,"
                        StrInsert = StrInsert & Val(RecIssNo) & ","

                        StrColumn = StrColumn & "YearControl,"
                        StrInsert = StrInsert & "'" & BYEAR & "',"

                        StrColumn = StrColumn & "Remarks,"
                        StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"


                        ' The cheque number and date come from the form's own fields. They are
                        ' added only when a cheque number is entered, both here and on the
                        ' Collection row below.
                        If Not Trim(TxtChqNo.Text) = "" Then
                            StrColumn = StrColumn & "ChqNo,"
                            StrInsert = StrInsert & "'" & Replace(Trim(TxtChqNo.Text), "'", "''") & "',"
                        End If
                        If Not Trim(TxtChqNo.Text) = "" Then
                            StrColumn = StrColumn & "ChqDate,"
                            StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy") & "',"
                        End If

                        StrColumn = StrColumn & "Node_Id,"
                        StrInsert = StrInsert & "'" & Node_ID & "',"

                        StrColumn = StrColumn & "CashCounterCode,"
                        StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"

                        StrColumn = StrColumn & "Branch,"
                        StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                        StrColumn = StrColumn & "ProjectCode,"
                        StrInsert = StrInsert & SeleProjectCodeS & ","

                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "upstaff,"
                        StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                        StrColumn = StrColumn & "uptime,"
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn = StrColumn & "edi,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "de,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "RecPay,"
                        StrInsert = StrInsert & "'R',"
                        StrColumn = StrColumn & "EntryPoint,"
                        StrInsert = StrInsert & "'OutStandingReceipts',"
                        StrColumn = StrColumn & "RecIss"
                        ' OutStanding direction is the reverse of the LstAdd rows: a positive
                        ' applied amount gives 'R', zero or negative gives 'I'. RecPay is 'R' on
                        ' every row.
                        If Val(.Item(vRow, 6)) > 0 Then
                            StrInsert = StrInsert & "'R'"
                        Else
                            StrInsert = StrInsert & "'I'"
                        End If

                        ' One OutStanding row is written per applied bill, and the Collection row
                        ' below mirrors it with the same amount and direction.
                        MainForm.StrSqlT.CommandText = "insert into OutStanding(" & StrColumn & ") values (" & StrInsert & ")"
                        MainForm.StrSqlT.ExecuteNonQuery()


                        ' The matching Collection row, flagged 'CR', posts to the column 8
                        ' customer. When that is 0 it falls back to the party, because ACCREDIT
                        ' holds the same party code whichever way CHKCUSTOMER is set.
                        StrColumn = "CusCode,"
                        If Val(.Item(vRow, 8)) = 0 Then
                            If CHKCUSTOMER.Checked Then
                                StrInsert = ACCREDIT
                            Else
                                StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                            End If
                        Else
                            StrInsert = Val(.Item(vRow, 8))

                        End If
                        StrColumn = StrColumn & "RDate,"
                        StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                        If DtpTranDate.Checked = True Then
                            StrColumn = StrColumn & "BillDate,"
                            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                        End If
                        StrColumn = StrColumn & "InvoiceNo,"
                        StrInsert = StrInsert & "'" & Replace(Trim(.Item(vRow, 1)), "'", "''") & "',"

                        StrColumn = StrColumn & "BillNo,"
                        ' The OutStanding row keeps the grid's own bill number, but this
                        ' Collection row carries the receipt's CR bill number.
                        StrInsert = StrInsert & "'CR" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(RecIssNo) & "-" & BYEAR & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"

                        StrColumn = StrColumn & "BType,"
                        If Trim(CboColl.Text) = "CREDITCARD" Then
                            StrInsert = StrInsert & "'RREC',"
                        ElseIf Trim(CboColl.Text) = "CHEQUE" Then
                            StrInsert = StrInsert & "'BREC',"
                        ElseIf Trim(CboColl.Text) = "ONLINE" Then
                            StrInsert = StrInsert & "'OREC',"
                        ElseIf Trim(CboColl.Text) = "WORN OUT" Then
                            StrInsert = StrInsert & "'WORE',"
                        Else
                            StrInsert = StrInsert & "'CREC',"
                        End If

                        StrColumn = StrColumn & "Pieces,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "Weight,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "LessWeight,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "NetWeight,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "PureWeight,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "Amount,"
                        If Val(.Item(vRow, 6)) > 0 Then
                            StrInsert = StrInsert & Format(Val(.Item(vRow, 6)), "0.00") & ","
                        Else
                            StrInsert = StrInsert & Format(Val(.Item(vRow, 6)) * -1, "0.00") & ","
                        End If

                        StrColumn = StrColumn & "flag,"
                        StrInsert = StrInsert & "'CR',"

                        StrColumn = StrColumn & "TCusCode,"
                        StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","

                        StrColumn = StrColumn & "AgainstCusCode,"
                        ' AgainstCusCode comes from the first LstAdd item, so LstAdd must hold at
                        ' least one item whenever grid rows are saved.
                        StrInsert = StrInsert & Val(Trim(LstAdd.Items(0).SubItems(1).Text)) & ","

                        StrColumn = StrColumn & "RefNo,"
                        StrInsert = StrInsert & RefNo & ","

                        StrColumn = StrColumn & "RecIssNo,"
                        StrInsert = StrInsert & RecIssNo & ","

                        StrColumn = StrColumn & "YearControl,"
                        StrInsert = StrInsert & "'" & BYEAR & "',"

                        StrColumn = StrColumn & "Remarks,"
                        StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"

                        StrColumn = StrColumn & "Remarks1,"
                        StrInsert = StrInsert & "'" & Replace(Trim(TxtCardDet.Text), "'", "''") & "',"


                        If Not Trim(TxtChqNo.Text) = "" Then
                            StrColumn = StrColumn & "ChqNo,"
                            StrInsert = StrInsert & "'" & Replace(Trim(TxtChqNo.Text), "'", "''") & "',"
                        End If
                        If Not Trim(TxtChqNo.Text) = "" Then
                            StrColumn = StrColumn & "ChqDate,"
                            StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy") & "',"
                        End If

                        StrColumn = StrColumn & "Node_Id,"
                        StrInsert = StrInsert & "'" & Node_ID & "',"

                        StrColumn = StrColumn & "CashCounterCode,"
                        StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"

                        StrColumn = StrColumn & "Branch,"
                        StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                        StrColumn = StrColumn & "upstaff,"
                        StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                        StrColumn = StrColumn & "uptime,"
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn = StrColumn & "edi,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "de,"
                        StrInsert = StrInsert & "'N',"
                        StrColumn = StrColumn & "ProjectCode,"
                        StrInsert = StrInsert & SeleProjectCodeS & ","

                        StrColumn = StrColumn & "EntryPoint,"
                        StrInsert = StrInsert & "'OutStandingReceipts',"

                        StrColumn = StrColumn & "RecIss"
                        If Val(.Item(vRow, 6)) > 0 Then
                            StrInsert = StrInsert & "'R'"
                        Else
                            StrInsert = StrInsert & "'I'"
                        End If

                        MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                        ' After this loop, the grid bills, the payment rows and the deduction rows
                        ' all share RefNo, RecIssNo and YearControl.
                        MainForm.StrSqlT.ExecuteNonQuery()


                    End If
                Next


            End With



            ' The party's LastVisitTime becomes the transaction date with the current clock time.
            ' It changes only when the stored value is earlier or empty, so a later visit is not
            ' overwritten.
            MainForm.StrSqlT.CommandText = "update " & MAINDB & ".Dbo.Customer set Transfered='',LastVisitTime='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & " " & Now.ToString("hh:mm tt") & "' where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and (LastVisitTime<'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & " " & Now.ToString("hh:mm tt") & "' or isnull(LastVisitTime,'')='')"
            MainForm.StrSqlT.ExecuteNonQuery()


            ' Lok is set back to 'N' inside TRANS, so the release takes effect only on commit, and
            ' a rollback undoes both the 'Y' and this 'N'. The label follows directly, so a clean
            ' run falls into ErrHand with an empty Err.Description.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()

ErrHand:
            ' A non-empty Err.Description means a runtime error, and the user chooses Yes to retry
            ' or No to give up. Either way an open transaction (SaveOk 1) is rolled back,
            ' including the ADO one for the listed companies.
            If Not Trim(Err.Description) = "" Then

                If MsgBox(Err.Description & "Are You Continue", vbYesNo) = vbYes Then
                    ' Err.Description is cleared so a later pass through ErrHand is not mistaken
                    ' for an error.
                    Err.Description = ""
                    If SaveOk = 1 Then
                        TRANS.Rollback()
                        If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Then
                            ADOMainCon.RollbackTrans()
                        End If

                    End If
                    Err.Description = ""
                    ' Resume Retry restarts the whole write sequence with fresh numbers from the
                    ' database. With SaveOk at 2 the commit has already happened and no retry is
                    ' made.
                    If SaveOk <> 2 Then Resume Retry
                Else
                    Err.Description = ""
                    If SaveOk = 1 Then
                        TRANS.Rollback()
                        If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Then
                            ADOMainCon.RollbackTrans()
                        End If
                    End If
                End If

            Else
                ' The SQL transaction commits first and the ADO one second. SaveOk becomes 2, so
                ' an error after this point is neither rolled back nor retried.
                TRANS.Commit()
                SaveOk = 2
                If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Then
                    ADOMainCon.CommitTrans()
                End If
                MsgBox("ReceiptNo : " & RecIssNo, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "R.Mohan")


                ' The receipt keys are written to SupSalPrint.txt in SKCurDir, one "label : value"
                ' per line, replacing the file each save. Labels are padded to 12 characters so
                ' the colons line up, for example "RefNo" plus 7 spaces. BillType is written as J.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(RefNo))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(RecIssNo))
                PrintLine(1, "BillType" & Space(4) & ":" & "J")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(BYEAR))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
                FileClose(1)

                ' The listed company codes skip the print prompt, and all others may call
                ' RecPrint.
                If UCase(Trim(compcode)) = "SRR64" Or UCase(Trim(compcode)) = "SRR65" Or UCase(Trim(compcode)) = "SRR77" Or UCase(Trim(compcode)) = "SRR78" Or UCase(Trim(compcode)) = "SRR01" Or UCase(Trim(compcode)) = "CCCCC" Then

                Else
                    If MsgBox("Do You Want Print", vbYesNo) = vbYes Then
                        RecPrint()
                    End If
                End If

            End If

            ' cls and CmdAdd_Click run after both the commit branch and the error branch, so the
            ' form is reset even when the user declines to retry.
            cls()
            CmdAdd_Click(CmdAdd, SKClick)

        Else
            ' Reached when the user does not confirm the save; nothing has been written.
            MsgBox("No Record Save")
        End If

    End Sub


End Class
