' Validates and saves an outstanding transfer issue, moving amounts picked in the grid Msf and the
' list LstAdd from one branch (CboBranch) to another (CboBranchTo) for the party in CmbParty. SAVE
' first runs a chain of checks, each of which shows a message and returns. It then asks for
' confirmation, waits until BControl is not locked and opens a SqlTransaction on TranCon, plus an
' ADO transaction on ADOMainCon for a fixed set of company codes. Inside it, it takes the next
' RefNo and issue number and writes Collection, OutStanding and OutStandingBranch rows. A shared
' error handler then either rolls back and retries from Again, or commits, writes a summary file
' and offers printing.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsTransfer

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Returns early on the first failed check and writes nothing until the user answers Yes to the
    ''' final-amount prompt. EntMode 1 saves a new transfer with fresh numbers. EntMode 2 re-saves
    ''' an existing transfer under its old issue number ERecIssNo, after marking the earlier rows
    ''' deleted by their ERefNo, EYearControl and ERDate keys. On every path that reaches the save
    ''' prompt with Yes, the form is cleared and reset for a new entry afterwards.
    ''' </summary>
    Private Sub SAVE()
        ' ADO recordset used only on the cash-counter numbering path, where the next issue number
        ' is read through ADOMainCon instead of from BControl.
        Dim rsBank As ADODB.Recordset
        Dim Row As Integer = 0
        ' Reused for two unrelated purposes: first as the rounded sum of grid amounts in column 6,
        ' later as the CASHRECEIVEDLIMIT parameter value.
        Dim TotProcess As Double
        Dim Resp As String
        Dim StrProject As String
        ' RefNo, bill number and YearControl of the worn-out sale found by the check below; they
        ' stay 0 or empty unless CboColl is WORN OUT. The later Sales and SalesStone updates use
        ' them to pick the original sale row.
        Dim WornOutRefNo As Double
        Dim WornOutBillNo, WornOutYearControl As String
        Dim drMa As SqlDataReader
        Dim drBal As SqlDataReader
        rsBank = New ADODB.Recordset
        ' Total is Amount plus Discount; Val turns empty or non-numeric text into 0, so two empty
        ' boxes give 0 and the save stops at the next check.
        TxtTotal.Text = Val(TxtAmount.Text) + Val(TxtDiscount.Text)

        If Val(TxtTotal.Text) = 0 Then
            MsgBox("Amount Not Tally")
            Exit Sub
        End If
        ' For CHIT collections the chit card amount must equal the total exactly, e.g. amount 900
        ' plus discount 100 needs a chit amount of 1000.
        If CboColl.Text = "CHIT" Then
            If Val(TxtTotal.Text) <> Val(TxtChitCard.Text) Then
                MsgBox("Chit Amount Not Tally")
                Exit Sub
            End If
        End If
        ' Reset before the WORN OUT branch so that the later worn-out checks and the Sales updates
        ' see defaults when no matching row is found.
        WornOutRefNo = 0
        WornOutYearControl = ""
        WornOutBillNo = ""
        StrProject = ""
        ' WORN OUT transfers must match an unadjusted sale bill whose worn-out collection balance
        ' equals the total being transferred.
        If Trim(CboColl.Text) = "WORN OUT" Then
            ' Uses only the first LstAdd item: its SubItems(7) is taken as the sale RecIssNo and
            ' SubItems(8) as its RDate. The bill number comes from the first matching non-deleted,
            ' unadjusted row in Sales or SalesStone for that branch. Collection rows flagged WO
            ' for that bill are summed with R rows positive and other rows negative. The branch
            ' code is the number after the backtick in CboBranch, e.g. "North`3" gives 3; text
            ' without a backtick is read whole.
            StrProject = "Select sum(Case when RecIss='R' then Amount else -Amount end) Amount,RecIssNo,RefNo,YearControl,BillNo from Collection where isnull(Flag,'')='WO' and isnull(de,'')<>'Y' and BillNo=(select top 1 BillNo from Sales where isnull(de,'')<>'Y' and isnull(Adjt,'')<>'Y' and isnull(EntryPoint,'') in('SALES','ORDER DELIVERY') and RecIssNo=" & Val(Trim(LstAdd.Items(0).SubItems(7).Text)) & " and RDate='" & Trim(LstAdd.Items(0).SubItems(8).Text) & "' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " union select top 1 BillNo from SalesStone where isnull(de,'')<>'Y' and isnull(Adjt,'')<>'Y' and isnull(EntryPoint,'') in('SALES','ORDER DELIVERY') and RecIssNo=" & Val(Trim(LstAdd.Items(0).SubItems(7).Text)) & " and RDate='" & Trim(LstAdd.Items(0).SubItems(8).Text) & "' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ")  and isnull(EntryPoint,'') in('SALES','ORDER DELIVERY') and RecIssNo=" & Val(Trim(LstAdd.Items(0).SubItems(7).Text)) & " and RDate='" & Trim(LstAdd.Items(0).SubItems(8).Text) & "' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " group by RecIssNo,RefNo,YearControl,BillNo "
            drMa = SKDATA(StrProject, TranCon)
            ' When no row comes back, the three WornOut values keep their defaults, and the RefNo
            ' check below rejects the save.
            If drMa.Read Then
                ' Example: WO receipts of 1500 and an issue of 300 sum to 1200, so TxtTotal must
                ' be exactly 1200.
                If Val(drMa("Amount") & "") <> Val(TxtTotal.Text) Then
                    MsgBox("Worn Out Amount Not Tally")
                    Exit Sub
                End If
                WornOutRefNo = Val(drMa("RefNo") & "")
                WornOutBillNo = Trim(drMa("BillNo") & "")
                WornOutYearControl = Trim(drMa("YearControl") & "")
            End If
            ' Each of the three keys must be present because the Sales and SalesStone updates
            ' later filter on all of them.
            If Val(WornOutRefNo) = 0 Then
                MsgBox("Invalid Worn Out RefNo")
                Exit Sub
            End If
            If Trim(WornOutBillNo) = "" Then
                MsgBox("Invalid Worn Out BillNo")
                Exit Sub
            End If
            If Trim(WornOutYearControl) = "" Then
                MsgBox("Invalid Worn Out YearControl")
                Exit Sub
            End If
        End If
        ' For this fixed list of company codes, changing the amount while editing needs an
        ' explicit confirmation and the authorise password. Other companies may edit the amount
        ' freely.
        If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Then
            If EntMode = 2 Then
                ' EAmount holds the amount loaded for the entry being edited; any difference
                ' counts as an amount edit.
                If Val(TxtAmount.Text) <> Val(EAmount) Then
                    Resp = MsgBox("Not Allow to Amount Edit, Are You Allow", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "S.Solsatro")
                    ' 7 is MsgBoxResult.No. The prompt defaults to the second button, so pressing
                    ' Enter cancels the save.
                    If Resp = 7 Then
                        Exit Sub
                    Else
                        ' FrmMsgBox is driven through shared globals: the message, title and
                        ' display mode are set here, and the typed text comes back in MsgReturn.
                        MsgReturn = ""
                        MsgMessage = "Enter Password"
                        MsgTitle = "S.Solsatro"
                        FrmMsgBox.TxtInput.PasswordChar = "*"
                        FrmMsgBox.TxtInput.Text = ""
                        MsgShow = "3"
                        ' ShowDialog is modal, so MsgReturn holds the typed password when it
                        ' returns.
                        FrmMsgBox.ShowDialog()
                        ' The dialog is shared, so the mask is removed again; otherwise later
                        ' ordinary prompts would also show asterisks.
                        FrmMsgBox.TxtInput.PasswordChar = ""
                        ' The trimmed input is compared upper-cased with the upper-cased
                        ' AUTHORISEPASSWORD text, so the match ignores letter case. The empty Then
                        ' branch means a match simply lets the save continue.
                        If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("AUTHORISEPASSWORD", "PARAMTEXT")) Then
                        Else
                            MsgBox("Invalid Password")
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If

        ' New entries take their date from the latest DateSession CurDate for project code 4
        ' rather than from the picker. With no session date the form closes, because DtpTranDate
        ' has no valid date to use.
        If EntMode = 1 Then
            drBal = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
            If drBal.Read Then
                If Trim(drBal("Dates") & "") <> "" Then
                    ' Formatting to text and assigning back to the picker drops any time part, so
                    ' later date comparisons work on whole days.
                    DtpTranDate.Value = Format(drBal("Dates"), "dd/MMM/yyyy")
                    DateValid = True
                Else
                    MsgBox("Date Session Failed")
                    DateValid = False
                    ' Close is followed by Exit Sub so that no further checks run on a form that
                    ' is closing.
                    Close()
                    Exit Sub
                End If
            Else
                MsgBox("Date Session Failed")
                Close()
                Exit Sub
            End If
            ' Companies in this list skip the server-date comparison entirely; for all others the
            ' empty Then falls to the Else.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Then
            Else
                ' A session date that differs from ServerDate is allowed only if the user
                ' confirms. Answering No (7) stops the save.
                If DtpTranDate.Value <> ServerDate Then
                    Resp = MsgBox("Mis Matching Date " & vbCrLf & "Server Date : " & Format(ServerDate, "dd/MMM/yyyy") & vbCrLf & "Bill  Date : " & Format(DtpTranDate.Value, "dd/MMM/yyyy") & vbCrLf & "Are You Allow", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                    If Resp = 7 Then
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' Applies in both modes: the transaction date must lie within the financial year range
        ' shown on MainForm.
        If DtpTranDate.Value > MainForm.DtpFinancialYearToDate.Value Then
            MsgBox("Mis Matching Financial Year")
            DtpTranDate.Focus()
            Exit Sub
        End If
        ' Together with the previous check this keeps DtpTranDate inside the financial year,
        ' bounds included.
        If DtpTranDate.Value < MainForm.DtpFinancialYearFrDate.Value Then
            MsgBox("Mis Matching Financial Year")
            DtpTranDate.Focus()
            Exit Sub
        End If

        ' The party code is the number after the backtick in CmbParty; a name typed without a code
        ' yields 0 and is rejected.
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Party Name")
            Exit Sub
        End If
        ' An Others amount needs an account in CboOthers, because OthersAcCode is written into the
        ' OutStanding rows later.
        If Val(TxtOthers.Text) <> 0 And Val(Trim(Mid(CboOthers.Text, InStr(Trim(CboOthers.Text), "`") + 1))) = 0 Then
            MsgBox("Invlid Other A/C Name")
            Exit Sub
        End If

        ' First grid pass: Msf row 0 is the header, so data rows run from 1. Column 6 holds the
        ' amount to transfer and column 5 the outstanding balance.
        TotProcess = 0
        With Msf
            For Row = 1 To .Rows.Count - 1
                ' A non-zero transfer may not exceed the negated balance in column 5. Example:
                ' balance -500 with transfer 600 fails because 600 > 500, while 400 passes.
                ' Because of the non-zero test, a zero transfer never fails.
                If Val(.Item(Row, 6)) > Val(Val(.Item(Row, 5)) * -1) And Val(.Item(Row, 6)) <> 0 Then
                    MsgBox("Amount Not Tally")
                    Msf.Row = Row
                    Msf.Focus()
                    Exit Sub
                Else
                    ' Each row amount is rounded to two decimals before being added, and the
                    ' running total is rounded again. This keeps the comparison below free of
                    ' floating-point residue.
                    TotProcess = Format(Val(TotProcess) + Val(Format(Val(.Item(Row, 6)), "0.00")), "0.00")
                End If
            Next
        End With
        ' The grid must account for the whole total, e.g. rows of 250.50 and 749.50 give 1000.00,
        ' which matches amount 980 plus discount 20.
        If TotProcess <> Val(Val(TxtAmount.Text) + Val(TxtDiscount.Text)) Then
            MsgBox("Amount Not Tally")
            Exit Sub
        End If

        ' Every grid row with an amount must belong to the project chosen in cboProject; column 9
        ' holds the row's project code.
        With Msf
            For Row = 1 To .Rows.Count - 1
                If Val(.Item(Row, 6)) <> 0 Then
                    If Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) <> Val(.Item(Row, 9)) Then
                        Dim drProjFind As SqlDataReader
                        ' The Project lookup is only used to put the row's project name into the
                        ' message; the save stops either way.
                        drProjFind = SKDATA("Select * from Project with (nolock) where ProjectCode=" & Val(.Item(Row, 9)) & "", MainCon)
                        If drProjFind.Read Then
                            ' Math.Max keeps the Mid length at zero or above when cboProject has
                            ' no backtick, so the message still builds.
                            MsgBox("Project Name Mismatch " & Trim(Mid(cboProject.Text, 1, Math.Max(0, InStr(Trim(cboProject.Text), "`") - 1))) & " - " & Trim(drProjFind("ProjectName") & ""))
                            drProjFind.Close()
                            Exit Sub
                        Else
                            MsgBox("Project Name Mismatch")
                            drProjFind.Close()
                            Exit Sub
                        End If
                    End If
                End If
            Next
        End With

        ' The Bill Date checkbox on DtpTranDate must agree with the rows. When it is ticked, every
        ' row with an amount needs a bill date in column 10. When it is unticked, none of those
        ' rows may carry one.
        With Msf
            For Row = 1 To .Rows.Count - 1
                If DtpTranDate.Checked = True Then
                    If Val(.Item(Row, 6)) <> 0 Then
                        If Trim(.Item(Row, 10)) = "" Then
                            MsgBox("Bill Date Mismatch")
                            Exit Sub
                        End If
                    End If
                Else
                    If Val(.Item(Row, 6)) <> 0 Then
                        If Trim(.Item(Row, 10)) <> "" Then
                            MsgBox("Bill Date Mismatch")
                            Exit Sub
                        End If
                    End If
                End If
            Next
            ' Counts the rows that carry an amount; with none the save stops silently, without a
            ' message.
            Dim cntRec As Integer = 0
            For Row = 1 To .Rows.Count - 1
                If Val(.Item(Row, 6)) <> 0 Then
                    cntRec = cntRec + 1
                End If
            Next
            If cntRec = 0 Then
                Exit Sub
            End If
        End With
        ' Recomputed because the text boxes may have changed while the earlier message boxes were
        ' shown.
        TxtTotal.Text = Val(TxtAmount.Text) + Val(TxtDiscount.Text)
        If Val(TxtTotal.Text) = 0 Then
            MsgBox("Amount Not Tally")
            Exit Sub
        End If

        TotProcess = 0
        ' CASHRECEIVEDLIMIT caps the net cash of one transfer; a value of 0 or less turns the cap
        ' off.
        TotProcess = Val(Trim(SKPARAMCONTROL("CASHRECEIVEDLIMIT", "PARAMLONG")))
        ' The CASH test is case-insensitive, while the PETTYCASH test needs the exact upper-case
        ' text.
        If Val(TotProcess) > 0 And (UCase(Trim(CboColl.Text)) = "CASH" Or Trim(CboColl.Text) = "PETTYCASH") Then
            ' Net cash is Amount minus TDS and Others. Example: limit 20000, amount 25000 and TDS
            ' 1000 give 24000, which is over the limit, so the save stops.
            If (Val(TxtAmount.Text) - (Val(TxtTDS.Text) + Val(TxtOthers.Text))) > Val(TotProcess) Then
                MsgBox("Cash Limit " & Val(TotProcess))
                Exit Sub
            End If
        End If

        ' Resp stays empty for any EntMode other than 1 or 2, and the save then ends with "No
        ' Record Save".
        Resp = ""
        If EntMode = 1 Then
            Resp = MsgBox("Do You Want Save Final Amount = " & Val(TxtAmount.Text) - (Val(TxtTDS.Text) + Val(TxtOthers.Text)), MsgBoxStyle.YesNo + MsgBoxStyle.Question, "S.SOLSATRO")
        End If
        If EntMode = 2 Then
            Resp = MsgBox("Do You Want Edit Final Amount = " & Val(TxtAmount.Text) - (Val(TxtTDS.Text) + Val(TxtOthers.Text)), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.Critical, "S.SOLSATRO")
        End If

        ' Only Yes proceeds to the database work; everything above has written nothing.
        If Resp = vbYes Then
            ' From here any runtime error, including a failed SQL statement, jumps to Err_Handler,
            ' where the user chooses between retrying and abandoning.
            On Error GoTo Err_Handler
            Dim cmd As SqlCommand
            Dim i As Integer
            Dim drBControl As SqlDataReader
            Dim RecNumTran As Long
            Dim RefNumTran As Double
            Dim YearControl As String
            ' Created here so that the later check on cmd.Connection has an object to test, even
            ' on a retry.
            cmd = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
' Retry point for Resume Again in the error handler. Setting i back to 0 tells the handler that no
' transaction is open until BeginTransaction runs again.
Again:
            With LstAdd
                i = 0
                Dim TotTDS As Double
                TotTDS = 0
                ' A TDS amount requires a TDS account code in paramcontrol. TotTDS only gates the
                ' save here; a null or zero value stops it.
                If Val(TxtTDS.Text) <> 0 Then
                    drBControl = SKDATA("select * from paramcontrol where paramcode='TDSCODE'", MainCon)
                    If drBControl.Read Then
                        If Not drBControl("paramlong") Is DBNull.Value Then
                            TotTDS = drBControl("ParamLong")
                        End If
                    End If
                    If Val(TotTDS) = 0 Then
                        MsgBox("Please Fill ParamControl Set TDS Account Code")
                        TxtBal.Focus()
                        Exit Sub
                    End If
                End If
                Dim ResCount As Integer = 0
                Dim PartyCode As Double
                ' The party code is read again from CmbParty and must be non-zero; the message
                ' text refers to a CREDIT account code.
                PartyCode = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                If Val(PartyCode) = 0 Then
                    MsgBox("Please Fill ParamControl Set CREDIT Account Code")
                    TxtBal.Focus()
                    Exit Sub
                End If

                Dim DisCountCode As Double
                DisCountCode = 0
                Dim DrCont As SqlDataReader
                ' DISCOUNTCODE must be set in paramcontrol even when no discount is entered.
                DrCont = SKDATA("select * from paramcontrol where paramcode='DISCOUNTCODE'", MainCon)
                If DrCont.Read Then
                    If Not DrCont("paramlong") Is DBNull.Value Then
                        DisCountCode = DrCont("ParamLong")
                    End If
                End If
                If Val(DisCountCode) = 0 Then
                    MsgBox("Please Fill ParamControl Set DISCOUNTCODE Account Code")
                    TxtBal.Focus()
                    Exit Sub
                End If

                ' Polls until a BControl row that is not locked (Lok other than 'Y') is seen. A
                ' concurrent save holds the lock from the start of its transaction until its final
                ' update sets Lok back to 'N'.
                Do
                    drBControl = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
                    If drBControl.Read Then
                        If Not drBControl("RefNo") Is DBNull.Value Then
                            ' These values only show that BControl is readable; RefNumTran and
                            ' YearControl are read again inside the transaction.
                            RefNumTran = drBControl("RefNo")
                        End If
                        YearControl = IIf(drBControl("YearControl") & "" = "", "", drBControl("YearControl"))
                        If drBControl.IsClosed = False Then
                            drBControl.Close()
                        End If
                        Exit Do
                    Else
                        If drBControl.IsClosed = False Then
                            drBControl.Close()
                        End If
                        ' After 1000 empty polls the user is asked whether to keep waiting.
                        ' ResCount is not reset, so each further empty poll asks again. Answering
                        ' No ends the save before any transaction starts.
                        ResCount = ResCount + 1
                        If ResCount < 1000 Then
                        Else
                            Resp = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "S.SOLSATRO")
                            If Resp = 6 Then
                            Else
                                MsgBox("Sorry this Record Not Save")
                                Exit Sub
                            End If
                        End If
                    End If
                Loop
                ' From here on, all TranCon writes belong to TRANS and are committed or rolled
                ' back together in Err_Handler.
                TRANS = TranCon.BeginTransaction
                ' For this company list the cash-counter numbering lives behind ADOMainCon, so a
                ' second, ADO transaction is opened there and committed or rolled back alongside
                ' TRANS.
                If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Then
                    ADOMainCon.BeginTrans()
                End If
                ' i = 1 tells Err_Handler that TRANS, and the ADO transaction where used, must be
                ' rolled back.
                i = 1
                ' The command's connection is closed if it is not already closed, then reopened,
                ' so the reader below runs on a freshly opened connection.
                If cmd.Connection.State <> 0 Then
                    cmd.Connection.Close()
                End If
                cmd = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
                cmd.Connection.Open()
                cmd.ExecuteNonQuery()
                ' The TRANDB BControl row gives the new RefNo as the stored RefNo plus 1, e.g. 41
                ' becomes 42. A null RefNo leaves RefNumTran at 0.
                MainForm.RSS = cmd.ExecuteReader
                ' Defaults used when no BControl row or no cash-counter value is found: issue
                ' number 1, RefNo 0, empty YearControl.
                RecNumTran = 1
                RefNumTran = 0
                YearControl = ""
                If MainForm.RSS.Read Then
                    If Not MainForm.RSS("RefNo") Is DBNull.Value Then
                        RefNumTran = MainForm.RSS("RefNo") + 1
                    End If
                    YearControl = IIf(MainForm.RSS("YearControl") & "" = "", "", MainForm.RSS("YearControl"))
                End If
                If MainForm.RSS.IsClosed = False Then
                    MainForm.RSS.Close()
                End If
                ' The issue number (RecIssNo) comes from the selected cash counter for this
                ' company list, and otherwise from BControl.
                If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Then
                    rsBank = resChanger.SKDATAADODB("Select * from CashCounter where cashcountercode='" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "'", ADOMainCon)
                    If rsBank.BOF = False Then
                        If Not rsBank.Fields("OutStandTransferIssueNo").Value Is DBNull.Value Then
                            ' The counter stores the last number used, so a stored 57 gives 58; a
                            ' null value keeps the default 1.
                            RecNumTran = rsBank.Fields("OutStandTransferIssueNo").Value + 1
                        End If
                    End If
                    If Not rsBank.State Then rsBank.Close()
                Else
                    Dim dr As SqlDataReader
                    ' MAX over BControl plus 1; when the column is null the default of 1 stays.
                    dr = SKDATA("Select max(OutStandTransferIssueNo) OutStandTransferIssueNo from " & TRANDB & ".Dbo.BControl", MainCon)
                    If dr.Read Then
                        If Not dr("OutStandTransferIssueNo") Is DBNull.Value Then
                            RecNumTran = dr("OutStandTransferIssueNo") + 1
                        End If
                    End If
                    If dr.IsClosed = False Then dr.Close()
                End If

                ' All later TranCon writes go through this one command bound to TRANS, so they
                ' succeed or fail as one unit.
                MainForm.StrSqlT = New SqlCommand("select * from Collection", TranCon)
                MainForm.StrSqlT.Transaction = TRANS
                ' Editing keeps the original issue number ERecIssNo, so the re-saved rows carry
                ' the same RecIssNo as before.
                If EntMode = 2 Then
                    RecNumTran = ERecIssNo
                    ' In edit mode BControl only receives the new RefNo; Lok is not set here.
                    MainForm.StrSqlT.CommandText = "Update Bcontrol set RefNo=" & RefNumTran & ""
                    MainForm.StrSqlT.ExecuteNonQuery()

                    ' The old rows are kept but flagged de='Y' with the staff code, date and time,
                    ' so readers that filter out de='Y' no longer see them. Collection,
                    ' OutStanding and OutStandingBranch are all marked with the same keys.
                    MainForm.StrSqlT.CommandText = "Update Collection set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(ERecIssNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearControl) & " and Rdate='" & ERDate & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()

                    MainForm.StrSqlT.CommandText = "Update OutStanding set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(ERecIssNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearControl) & " and Rdate='" & ERDate & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()

                    MainForm.StrSqlT.CommandText = "Update OutStandingBranch set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(ERecIssNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearControl) & " and Rdate='" & ERDate & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()
                Else
                    ' Setting Lok='Y' together with the new RefNo makes the polling loop of other
                    ' saves wait until the update at the end of this transaction sets Lok back to
                    ' 'N'.
                    MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & RefNumTran
                    MainForm.StrSqlT.ExecuteNonQuery()

                    If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Then
                        ' This update runs on ADOMainCon and so belongs to the ADO transaction,
                        ' not to TRANS. Both are committed or rolled back together in Err_Handler.
                        ADOMainCon.Execute("Update Cashcounter set OutStandTransferIssueNo=" & RecNumTran & "  where cashcountercode='" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "'")
                    Else
                        MainForm.StrSqlT.CommandText = "Update Bcontrol set OutStandTransferIssueNo=" & RecNumTran & ""
                        MainForm.StrSqlT.ExecuteNonQuery()
                    End If

                End If
                ' First insert pass: one Collection row per LstAdd item. SubItems(1) is the
                ' customer code, SubItems(2) the signed amount and SubItems(3) the flag.
                For Row = 0 To .Items.Count - 1
                    StrColumn = "CusCode,"
                    StrInsert = Trim(.Items(Row).SubItems(1).Text)
                    StrColumn = StrColumn & "RDate,"
                    ' RDate is always the transaction date; the BillDate column is added only when
                    ' the picker's checkbox is ticked.
                    StrInsert = StrInsert & "," & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy").ToString & "',"
                    If DtpTranDate.Checked = True Then
                        StrColumn = StrColumn & "BillDate,"
                        StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy").ToString & "',"
                    End If
                    StrColumn = StrColumn & "BillNo,"
                    Dim BransferBillno As String = ""
                    ' The transfer bill number is "TR", then the cash counter code, issue number,
                    ' "-", YearControl and branch code. Example: counter C1, issue 15, YearControl
                    ' Y1 and branch 3 give TRC115-Y13. The same text is written as BillNo here and
                    ' in the last Collection insert.
                    BransferBillno = "TR" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(RecNumTran) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
                    StrInsert = StrInsert & "'" & "TR" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(RecNumTran) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "'" & ","
                    StrColumn = StrColumn & "BType,"
                    ' BType follows the source collection type: TRAD, TROR, TRWO, or TROU for
                    ' every other type. ORDERADVANCE also records the order number from CboTranNo.
                    If Trim(CboColl.Text) = "ADVANCE" Then
                        StrInsert = StrInsert & "'TRAD',"
                    ElseIf Trim(CboColl.Text) = "ORDERADVANCE" Then
                        StrInsert = StrInsert & "'TROR',"
                        StrColumn = StrColumn & "OrderNo,"
                        StrInsert = StrInsert & "'" & Replace(Trim(CboTranNo.Text), "'", "''") & "',"
                    ElseIf Trim(CboColl.Text) = "WORN OUT" Then
                        StrInsert = StrInsert & "'TRWO',"
                    Else
                        StrInsert = StrInsert & "'TROU',"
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
                    ' The amount is stored as a positive value and its sign goes into RecIss
                    ' below, e.g. -500 is written as 500.00 with RecIss 'R'.
                    If Val(.Items(Row).SubItems(2).Text) > 0 Then
                        StrInsert = StrInsert & Format(Val(.Items(Row).SubItems(2).Text), "0.00") & ","
                    Else
                        StrInsert = StrInsert & Format(Val(.Items(Row).SubItems(2).Text) * -1, "0.00") & ","
                    End If
                    StrColumn = StrColumn & "flag,"
                    StrInsert = StrInsert & "'" & Replace(Trim(.Items(Row).SubItems(3).Text), "'", "''") & "',"
                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "" & RefNumTran & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & "" & RecNumTran & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YearControl & "',"
                    StrColumn = StrColumn & "Remarks,"
                    ' Remarks read "<from branch> To <to branch>", with "-" and the user's remarks
                    ' appended when present. A branch text without a backtick makes the Mid length
                    ' -1, which raises an error that lands in Err_Handler.
                    StrInsert = StrInsert & "'" & Trim(Mid(CboBranch.Text, 1, InStr(Trim(CboBranch.Text), "`") - 1)) & " To " & Trim(Mid(CboBranchTo.Text, 1, InStr(Trim(CboBranchTo.Text), "`") - 1)) & "" & IIf(Trim(TxtRemarks.Text) <> "", "-" & Replace(Trim(TxtRemarks.Text), "'", "''") & "", "") & "',"
                    ' ChqNo and ChqDate are added only when the list item has them, so column
                    ' names and values stay paired.
                    If Trim(.Items(Row).SubItems(7).Text) <> "" Then
                        StrColumn = StrColumn & "ChqNo,"
                        StrInsert = StrInsert & "'" & Replace(Trim(.Items(Row).SubItems(7).Text), "'", "''") & "',"
                    End If
                    If Trim(.Items(Row).SubItems(8).Text) <> "" Then
                        StrColumn = StrColumn & "ChqDate,"
                        StrInsert = StrInsert & "'" & Replace(Trim(.Items(Row).SubItems(8).Text), "'", "''") & "',"
                    End If
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_ID & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy").ToString & "',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "ProjectCode,"
                    ' SeleProjectCodeS is inserted as raw SQL text, so it must already hold a
                    ' numeric literal.
                    StrInsert = StrInsert & SeleProjectCodeS & ","
                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'TransferIssue(" & Trim(CboColl.Text) & ")' ,"
                    StrColumn = StrColumn & "RecIss"
                    ' Positive list amounts become issues ('I') and zero or negative amounts
                    ' receipts ('R'); the per-row inserts below use the opposite sign rule.
                    If Val(.Items(Row).SubItems(2).Text) > 0 Then
                        StrInsert = StrInsert & "'I'"
                    Else
                        StrInsert = StrInsert & "'R'"
                    End If
                    ' StrColumn and StrInsert are built in the same order, each optional column
                    ' added to both together, so the two lists always line up.
                    MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()

                    ' For worn-out transfers the original receipt lines (RecIss 'R', bill types
                    ' EXR, EXP or PUR) in both Sales and SalesStone are marked adjusted. They are
                    ' tied to this transfer by RefNo and bill number, and the isnull(Adjt) filter
                    ' leaves rows already adjusted untouched.
                    If Trim(CboColl.Text) = "WORN OUT" Then
                        ' SubItems(7) and SubItems(8) of the current list item give the sale
                        ' RecIssNo and RDate, matching the keys used in the earlier worn-out
                        ' balance query.
                        MainForm.StrSqlT.CommandText = "Update Sales Set Transfered='',Adjt='Y',AdjtRefNo=" & RefNumTran & ",AdjtBillNo='" & BransferBillno & "',AdjtDated='" & Format(DtpTranDate.Value, "dd/MMM/yyyy").ToString & "',AdjtBranch=" & Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)) & ",AdjtCashCounterCode='" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',AdjtNode_ID='" & Trim(Node_ID) & "',AdjtStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",AdjtUpDated='" & Now.ToString("dd/MMM/yyyy").ToString & "',AdjtUpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(Adjt,'')<>'Y' and RecIss='R' and isnull(BillType,'') in('EXR','EXP','PUR') and isnull(EntryPoint,'') in('SALES','ORDER DELIVERY') and RecIssNo=" & Val(Trim(.Items(Row).SubItems(7).Text)) & " and RefNo=" & Val(WornOutRefNo) & " and YearControl='" & Replace(Trim(WornOutYearControl), "'", "''") & "' and BillNo='" & Replace(Trim(WornOutBillNo), "'", "''") & "' and RDate='" & Replace(Trim(.Items(Row).SubItems(8).Text), "'", "''") & "' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
                        MainForm.StrSqlT.ExecuteNonQuery()

                        MainForm.StrSqlT.CommandText = "Update SalesStone Set Transfered='',Adjt='Y',AdjtRefNo=" & RefNumTran & ",AdjtBillNo='" & BransferBillno & "',AdjtDated='" & Format(DtpTranDate.Value, "dd/MMM/yyyy").ToString & "',AdjtBranch=" & Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)) & ",AdjtCashCounterCode='" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',AdjtNode_ID='" & Trim(Node_ID) & "',AdjtStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",AdjtUpDated='" & Now.ToString("dd/MMM/yyyy").ToString & "',AdjtUpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(Adjt,'')<>'Y' and RecIss='R' and isnull(BillType,'') in('EXR','EXP','PUR') and isnull(EntryPoint,'') in('SALES','ORDER DELIVERY') and RecIssNo=" & Val(Trim(.Items(Row).SubItems(7).Text)) & " and RefNo=" & Val(WornOutRefNo) & " and YearControl='" & Replace(Trim(WornOutYearControl), "'", "''") & "' and BillNo='" & Replace(Trim(WornOutBillNo), "'", "''") & "' and RDate='" & Replace(Trim(.Items(Row).SubItems(8).Text), "'", "''") & "' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
                        MainForm.StrSqlT.ExecuteNonQuery()
                    End If
                Next
                ' Second pass: for each grid row with an amount, one OutStanding, one
                ' OutStandingBranch and one Collection row are written.
                Dim RowPlus As Integer = 0
                Dim RowCount As Integer = 0
                Dim TotAmount As Double = 0
                With Msf
                    ' RowPlus counts the rows with an amount so the last of them can be
                    ' recognised. TotAmount is their signed sum, the base for sharing out
                    ' discount, TDS and others.
                    For Row = 1 To .Rows.Count - 1
                        If Val(.Item(Row, 6)) <> 0 Then
                            RowPlus = RowPlus + 1
                            TotAmount = TotAmount + Val(.Item(Row, 6))
                        End If
                    Next
                    Dim VarFDiscount As Double
                    Dim VarFRoundoff As Double
                    Dim VarFOthers As Double
                    Dim VarDiscount As Double
                    Dim VarRoundoff As Double
                    Dim VarOthers As Double

                    VarFDiscount = 0
                    VarFRoundoff = 0
                    VarFOthers = 0
                    VarDiscount = 0
                    VarRoundoff = 0
                    VarOthers = 0
                    ' Each ratio is the adjustment per unit of row amount, e.g. discount 10 over a
                    ' total of 300 gives 0.0333.
                    If Val(TxtDiscount.Text) <> 0 Then
                        VarDiscount = Val(TxtDiscount.Text) / Val(TotAmount)
                    End If
                    If Val(TxtTDS.Text) <> 0 Then
                        VarRoundoff = Val(TxtTDS.Text) / Val(TotAmount)
                    End If
                    If Val(TxtOthers.Text) <> 0 Then
                        VarOthers = Val(TxtOthers.Text) / Val(TotAmount)
                    End If

                    ' These start at the full adjustment and shrink as rows take their rounded
                    ' shares, so the last row receives the exact remainder.
                    VarFDiscount = Val(TxtDiscount.Text)
                    VarFOthers = Val(TxtOthers.Text)
                    VarFRoundoff = Val(TxtTDS.Text)

                    ' RowCount numbers the rows with an amount, so RowCount = RowPlus marks the
                    ' last one.
                    For Row = 1 To .Rows.Count - 1
                        If Val(.Item(Row, 6)) <> 0 Then
                            RowCount = RowCount + 1
                            StrColumn = "CusCode,"
                            StrInsert = "" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "AgainstCusCode,"
                            ' Column 8 holds the customer the row's amount is against.
                            StrInsert = StrInsert & "" & Val(.Item(Row, 8)) & ","
                            StrColumn = StrColumn & "RDate,"
                            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy").ToString & "',"
                            StrColumn = StrColumn & "BillDate,"
                            ' The bill date comes from grid column 10, which the earlier check
                            ' made consistent with the checkbox.
                            StrInsert = StrInsert & "'" & Replace(Trim(.Item(Row, 10)), "'", "''") & "',"
                            StrColumn = StrColumn & "DueDate,"
                            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy").ToString & "',"
                            StrColumn = StrColumn & "InvoiceNo,"
                            ' InvoiceNo comes from grid column 1 and BillNo from column 7, both
                            ' with single quotes doubled.
                            StrInsert = StrInsert & "'" & Replace(Trim(.Item(Row, 1)), "'", "''") & "',"
                            StrColumn = StrColumn & "BillNo,"
                            StrInsert = StrInsert & "'" & Replace(Trim(.Item(Row, 7)), "'", "''") & "',"

                            StrColumn = StrColumn & "BType,"
                            If Trim(CboColl.Text) = "ADVANCE" Then
                                StrInsert = StrInsert & "'TRAD',"
                            ElseIf Trim(CboColl.Text) = "ORDERADVANCE" Then
                                StrInsert = StrInsert & "'TROR',"
                                StrColumn = StrColumn & "OrderNo,"
                                StrInsert = StrInsert & "'" & Replace(Trim(CboTranNo.Text), "'", "''") & "',"
                            ElseIf Trim(CboColl.Text) = "WORN OUT" Then
                                StrInsert = StrInsert & "'TRWO',"
                            Else
                                StrInsert = StrInsert & "'TROU',"
                            End If
                            ' Only ADVANCE transfers flag the source outstanding row with 'AD'.
                            If Trim(CboColl.Text) = "ADVANCE" Then
                                StrColumn = StrColumn & "Flag,"
                                StrInsert = StrInsert & "'AD',"
                            End If
                            StrColumn = StrColumn & "Amount,"
                            ' As in the Collection rows, the amount is written as an absolute
                            ' value and its direction goes into RecIss.
                            If Val(Trim(.Item(Row, 6))) > 0 Then
                                StrInsert = StrInsert & Format(Val(Trim(.Item(Row, 6))), "0.00") & ","
                            Else
                                StrInsert = StrInsert & Format((Val(Trim(.Item(Row, 6))) * -1), "0.00") & ","
                            End If
                            StrColumn = StrColumn & "Weight,"
                            ' Weight comes from grid column 11, formatted to three decimals; an
                            ' empty cell gives 0.000.
                            StrInsert = StrInsert & Format(Val(Trim(.Item(Row, 11) & "")), "0.000") & ","
                            StrColumn = StrColumn & "Discount,"
                            If Val(TxtDiscount.Text) <> 0 Then
                                ' Example with discount 10 and rows 100 and 200: the first row
                                ' gets 0.0333 × 100 rounded to 3, leaving 7, and the last row gets
                                ' the remaining 7. The shares add up to exactly 10.
                                If RowPlus = RowCount Then
                                    StrInsert = StrInsert & Format(Val(VarFDiscount), "0.00") & ","
                                Else
                                    StrInsert = StrInsert & Format(Val(Format(VarDiscount * Val(Trim(.Item(Row, 6))), "0")), "0.00") & ","
                                    ' The remainder is reduced only in this OutStanding block. The
                                    ' OutStandingBranch block below writes the same rounded share,
                                    ' so both tables get an identical split.
                                    VarFDiscount = VarFDiscount - Format(VarDiscount * Val(Trim(.Item(Row, 6))), "0")
                                End If
                            Else
                                ' With no discount VarFDiscount is 0, so 0.00 is written.
                                StrInsert = StrInsert & Format(Val(VarFDiscount), "0.00") & ","
                            End If
                            StrColumn = StrColumn & "TDS,"
                            ' The TDS split uses the same rounded-share-plus-remainder scheme as
                            ' the discount.
                            If Val(TxtTDS.Text) <> 0 Then
                                If RowPlus = RowCount Then
                                    StrInsert = StrInsert & Format(Val(VarFRoundoff), "0.00") & ","
                                Else
                                    StrInsert = StrInsert & Format(Val(Format(VarRoundoff * Val(Trim(.Item(Row, 6))), "0")), "0.00") & ","
                                    VarFRoundoff = VarFRoundoff - Format(VarRoundoff * Val(Trim(.Item(Row, 6))), "0")
                                End If
                            Else
                                StrInsert = StrInsert & Format(Val(VarFRoundoff), "0.00") & ","
                            End If
                            StrColumn = StrColumn & "Others,"
                            ' The Others split uses the same scheme, again reducing its remainder
                            ' only in this block.
                            If Val(TxtOthers.Text) <> 0 Then
                                If RowPlus = RowCount Then
                                    StrInsert = StrInsert & Format(Val(VarFOthers), "0.00") & ","
                                Else
                                    StrInsert = StrInsert & Format(Val(Format(VarOthers * Val(Trim(.Item(Row, 6))), "0")), "0.00") & ","
                                    VarFOthers = VarFOthers - Format(VarOthers * Val(Trim(.Item(Row, 6))), "0")
                                End If
                            Else
                                StrInsert = StrInsert & Format(Val(VarFOthers), "0.00") & ","
                            End If
                            StrColumn = StrColumn & "OthersAcCode,"
                            ' The Others account is written even when there is no Others amount;
                            ' the earlier check only demands it when TxtOthers is non-zero.
                            StrInsert = StrInsert & "" & Val(Trim(Mid(CboOthers.Text, InStr(Trim(CboOthers.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "RefNo,"
                            StrInsert = StrInsert & "" & RefNumTran & ","
                            StrColumn = StrColumn & "RecIssNo,"
                            StrInsert = StrInsert & "" & Val(RecNumTran) & ","
                            StrColumn = StrColumn & "YearControl,"
                            StrInsert = StrInsert & "'" & YearControl & "',"
                            StrColumn = StrColumn & "Remarks,"
                            StrInsert = StrInsert & "'" & Trim(Mid(CboBranch.Text, 1, InStr(Trim(CboBranch.Text), "`") - 1)) & " To " & Trim(Mid(CboBranchTo.Text, 1, InStr(Trim(CboBranchTo.Text), "`") - 1)) & "" & IIf(Trim(TxtRemarks.Text) <> "", "-" & Replace(Trim(TxtRemarks.Text), "'", "''") & "", "") & "',"
                            ' The cheque number and date from the form apply to every row, and are
                            ' added only when a cheque number is entered.
                            If Trim(TxtChqNo.Text) <> "" Then
                                StrColumn = StrColumn & "ChqNo,"
                                StrInsert = StrInsert & "'" & Replace(Trim(TxtChqNo.Text), "'", "''") & "',"
                            End If
                            If Trim(TxtChqNo.Text) <> "" Then
                                StrColumn = StrColumn & "ChqDate,"
                                StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy").ToString & "',"
                            End If
                            StrColumn = StrColumn & "Node_Id,"
                            StrInsert = StrInsert & "'" & Node_ID & "',"
                            StrColumn = StrColumn & "CashCounterCode,"
                            StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"
                            StrColumn = StrColumn & "Branch,"
                            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                            ' TransBranch holds the destination branch code parsed from
                            ' CboBranchTo; TransType 'OUTSTI' marks this row as the issuing side.
                            StrColumn = StrColumn & "TransBranch,"
                            StrInsert = StrInsert & Val(Trim(Mid(CboBranchTo.Text, InStr(Trim(CboBranchTo.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "TransType,"
                            StrInsert = StrInsert & "'OUTSTI',"
                            StrColumn = StrColumn & "TransCompCode,"
                            StrInsert = StrInsert & "'" & TransferCompCode & "',"
                            StrColumn = StrColumn & "CompCode,"
                            StrInsert = StrInsert & "'" & UCase(Trim(compcode)) & "',"
                            StrColumn = StrColumn & "ProjectCode,"
                            StrInsert = StrInsert & SeleProjectCodeS & ","
                            StrColumn = StrColumn & "updated,"
                            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy").ToString & "',"
                            StrColumn = StrColumn & "upstaff,"
                            StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                            StrColumn = StrColumn & "uptime,"
                            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                            StrColumn = StrColumn & "edi,"
                            StrInsert = StrInsert & "'N',"
                            StrColumn = StrColumn & "de,"
                            StrInsert = StrInsert & "'N',"
                            StrColumn = StrColumn & "RecPay,"
                            StrInsert = StrInsert & "'R',"
                            StrColumn = StrColumn & "EntryPoint,"
                            StrInsert = StrInsert & "'TransferIssue(" & Trim(CboColl.Text) & ")' ,"
                            StrColumn = StrColumn & "RecIss"
                            ' Here a positive amount is a receipt ('R'); the OutStandingBranch
                            ' copy uses the opposite letter.
                            If Val(.Item(Row, 6)) > 0 Then
                                StrInsert = StrInsert & "'R'"
                            Else
                                StrInsert = StrInsert & "'I'"
                            End If
                            ' Written through StrSqlT, so it is part of TRANS.
                            MainForm.StrSqlT.CommandText = "insert into OutStanding(" & StrColumn & ") values (" & StrInsert & ")"
                            MainForm.StrSqlT.ExecuteNonQuery()

                            ' Mirror row for the destination branch, with the same keys and
                            ' amounts.
                            StrColumn = "CusCode,"
                            StrInsert = "" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "AgainstCusCode,"
                            StrInsert = StrInsert & "" & Val(.Item(Row, 8)) & ","
                            StrColumn = StrColumn & "RDate,"
                            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy").ToString & "',"
                            StrColumn = StrColumn & "BillDate,"
                            StrInsert = StrInsert & "'" & Replace(Trim(.Item(Row, 10)), "'", "''") & "',"
                            StrColumn = StrColumn & "DueDate,"
                            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy").ToString & "',"
                            StrColumn = StrColumn & "InvoiceNo,"
                            StrInsert = StrInsert & "'" & Replace(Trim(.Item(Row, 1)), "'", "''") & "',"
                            StrColumn = StrColumn & "BillNo,"
                            StrInsert = StrInsert & "'" & Replace(Trim(.Item(Row, 7)), "'", "''") & "',"

                            StrColumn = StrColumn & "BType,"
                            If Trim(CboColl.Text) = "ADVANCE" Then
                                StrInsert = StrInsert & "'TRAD',"
                            ElseIf Trim(CboColl.Text) = "ORDERADVANCE" Then
                                StrInsert = StrInsert & "'TROR',"
                                StrColumn = StrColumn & "OrderNo,"
                                ' The order number comes from CboOrderNo here, while the
                                ' OutStanding row uses CboTranNo.
                                StrInsert = StrInsert & "'" & Replace(Trim(CboOrderNo.Text), "'", "''") & "',"
                            ElseIf Trim(CboColl.Text) = "WORN OUT" Then
                                StrInsert = StrInsert & "'TRWO',"
                            Else
                                StrInsert = StrInsert & "'TROU',"
                            End If
                            ' The Flag depends on the destination collection type in CboCollTo,
                            ' while BType above still follows CboColl.
                            If Trim(CboCollTo.Text) = "ADVANCE" Then
                                StrColumn = StrColumn & "Flag,"
                                StrInsert = StrInsert & "'AD',"
                            End If
                            StrColumn = StrColumn & "Amount,"
                            If Val(Trim(.Item(Row, 6))) > 0 Then
                                StrInsert = StrInsert & Format(Val(Trim(.Item(Row, 6))), "0.00") & ","
                            Else
                                StrInsert = StrInsert & Format((Val(Trim(.Item(Row, 6))) * -1), "0.00") & ","
                            End If
                            StrColumn = StrColumn & "Weight,"
                            StrInsert = StrInsert & Format(Val(Trim(.Item(Row, 11) & "")), "0.000") & ","
                            StrColumn = StrColumn & "Discount,"
                            If Val(TxtDiscount.Text) <> 0 Then
                                If RowPlus = RowCount Then
                                    StrInsert = StrInsert & Format(Val(VarFDiscount), "0.00") & ","
                                Else
                                    ' The remainder is not reduced here, so this repeats the share
                                    ' computed in the OutStanding block; the last row then sees
                                    ' the remainder already left by that block.
                                    StrInsert = StrInsert & Format(Val(Format(VarDiscount * Val(Trim(.Item(Row, 6))), "0")), "0.00") & ","
                                End If
                            Else
                                StrInsert = StrInsert & Format(Val(VarFDiscount), "0.00") & ","
                            End If
                            StrColumn = StrColumn & "TDS,"
                            If Val(TxtTDS.Text) <> 0 Then
                                If RowPlus = RowCount Then
                                    StrInsert = StrInsert & Format(Val(VarFRoundoff), "0.00") & ","
                                Else
                                    StrInsert = StrInsert & Format(Val(Format(VarRoundoff * Val(Trim(.Item(Row, 6))), "0")), "0.00") & ","
                                End If
                            Else
                                StrInsert = StrInsert & Format(Val(VarFRoundoff), "0.00") & ","
                            End If
                            StrColumn = StrColumn & "Others,"
                            If Val(TxtOthers.Text) <> 0 Then
                                If RowPlus = RowCount Then
                                    StrInsert = StrInsert & Format(Val(VarFOthers), "0.00") & ","
                                Else
                                    StrInsert = StrInsert & Format(Val(Format(VarOthers * Val(Trim(.Item(Row, 6))), "0")), "0.00") & ","
                                End If
                            Else
                                StrInsert = StrInsert & Format(Val(VarFOthers), "0.00") & ","
                            End If
                            StrColumn = StrColumn & "OthersAcCode,"
                            StrInsert = StrInsert & "" & Val(Trim(Mid(CboOthers.Text, InStr(Trim(CboOthers.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "RefNo,"
                            StrInsert = StrInsert & "" & RefNumTran & ","
                            StrColumn = StrColumn & "RecIssNo,"
                            StrInsert = StrInsert & "" & Val(RecNumTran) & ","
                            StrColumn = StrColumn & "YearControl,"
                            StrInsert = StrInsert & "'" & YearControl & "',"
                            StrColumn = StrColumn & "Remarks,"
                            StrInsert = StrInsert & "'" & Trim(Mid(CboBranch.Text, 1, InStr(Trim(CboBranch.Text), "`") - 1)) & " To " & Trim(Mid(CboBranchTo.Text, 1, InStr(Trim(CboBranchTo.Text), "`") - 1)) & "" & IIf(Trim(TxtRemarks.Text) <> "", "-" & Replace(Trim(TxtRemarks.Text), "'", "''") & "", "") & "',"
                            If Trim(TxtChqNo.Text) <> "" Then
                                StrColumn = StrColumn & "ChqNo,"
                                StrInsert = StrInsert & "'" & Replace(Trim(TxtChqNo.Text), "'", "''") & "',"
                            End If
                            If Trim(TxtChqNo.Text) <> "" Then
                                StrColumn = StrColumn & "ChqDate,"
                                StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy").ToString & "',"
                            End If
                            StrColumn = StrColumn & "Node_Id,"
                            StrInsert = StrInsert & "'" & Node_ID & "',"
                            StrColumn = StrColumn & "CashCounterCode,"
                            StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"
                            StrColumn = StrColumn & "Branch,"
                            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "TransBranch,"
                            StrInsert = StrInsert & Val(Trim(Mid(CboBranchTo.Text, InStr(Trim(CboBranchTo.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "TransType,"
                            ' TransType follows CboCollTo for ADVANCE and ORDERADVANCE, but the
                            ' WORN OUT case is tested on CboColl.
                            If Trim(CboCollTo.Text) = "ADVANCE" Then
                                StrInsert = StrInsert & "'TRAD',"
                            ElseIf Trim(CboCollTo.Text) = "ORDERADVANCE" Then
                                StrInsert = StrInsert & "'TROR',"
                            ElseIf Trim(CboColl.Text) = "WORN OUT" Then
                                StrInsert = StrInsert & "'TRWO',"
                            Else
                                StrInsert = StrInsert & "'TROU',"
                            End If
                            StrColumn = StrColumn & "TransCompCode,"
                            StrInsert = StrInsert & "'" & TransferCompCode & "',"
                            StrColumn = StrColumn & "CompCode,"
                            StrInsert = StrInsert & "'" & UCase(Trim(compcode)) & "',"
                            StrColumn = StrColumn & "ProjectCode,"
                            StrInsert = StrInsert & SeleProjectCodeS & ","
                            StrColumn = StrColumn & "updated,"
                            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy").ToString & "',"
                            StrColumn = StrColumn & "upstaff,"
                            StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                            StrColumn = StrColumn & "uptime,"
                            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                            StrColumn = StrColumn & "edi,"
                            StrInsert = StrInsert & "'N',"
                            StrColumn = StrColumn & "de,"
                            StrInsert = StrInsert & "'N',"
                            StrColumn = StrColumn & "RecPay,"
                            StrInsert = StrInsert & "'R',"
                            StrColumn = StrColumn & "EntryPoint,"
                            StrInsert = StrInsert & "'TransferIssue(" & Trim(CboColl.Text) & ")' ,"
                            StrColumn = StrColumn & "RecIss"
                            ' Opposite of the OutStanding row: a positive amount is an issue ('I')
                            ' on the branch side.
                            If Val(.Item(Row, 6)) > 0 Then
                                StrInsert = StrInsert & "'I'"
                            Else
                                StrInsert = StrInsert & "'R'"
                            End If
                            ' Written through StrSqlT, so it is part of TRANS.
                            MainForm.StrSqlT.CommandText = "insert into OutStandingBranch(" & StrColumn & ") values (" & StrInsert & ")"
                            MainForm.StrSqlT.ExecuteNonQuery()

                            ' Collection entry for each grid row, carrying the same transfer bill
                            ' number as the LstAdd rows.
                            StrColumn = "CusCode,"
                            ' The customer is the grid's against-customer in column 8. When that
                            ' is 0, the code falls back to the party, and both CHKCUSTOMER paths
                            ' give the code parsed from CmbParty.
                            If Val(.Item(Row, 8)) = 0 Then
                                If CHKCUSTOMER.Checked = True Then
                                    StrInsert = PartyCode
                                Else
                                    StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                                End If
                            Else
                                StrInsert = Val(.Item(Row, 8))
                            End If
                            StrColumn = StrColumn & "RDate,"
                            StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy").ToString & "',"
                            If DtpTranDate.Checked = True Then
                                StrColumn = StrColumn & "BillDate,"
                                StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy").ToString & "',"
                            End If
                            StrColumn = StrColumn & "InvoiceNo,"
                            StrInsert = StrInsert & "'" & Replace(Trim(.Item(Row, 1)), "'", "''") & "',"
                            StrColumn = StrColumn & "BillNo,"
                            ' Same text as BransferBillno, rebuilt from the same controls and
                            ' numbers.
                            StrInsert = StrInsert & "'" & "TR" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(RecNumTran) & "-" & YearControl & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                            StrColumn = StrColumn & "BType,"
                            ' The Flag encodes type and direction: ADR or ADI for advances by
                            ' sign, OR for order advances, WO for worn out and CR otherwise.
                            If Trim(CboColl.Text) = "ADVANCE" Then
                                StrInsert = StrInsert & "'TRAD',"
                                StrColumn = StrColumn & "Flag,"
                                If Val(.Item(Row, 6)) > 0 Then
                                    StrInsert = StrInsert & "'ADR',"
                                Else
                                    StrInsert = StrInsert & "'ADI',"
                                End If
                            ElseIf Trim(CboColl.Text) = "ORDERADVANCE" Then
                                StrInsert = StrInsert & "'TROR',"
                                StrColumn = StrColumn & "OrderNo,"
                                StrInsert = StrInsert & "'" & Replace(Trim(CboTranNo.Text), "'", "''") & "',"
                                StrColumn = StrColumn & "flag,"
                                StrInsert = StrInsert & "'OR',"
                            ElseIf Trim(CboColl.Text) = "WORN OUT" Then
                                StrInsert = StrInsert & "'TRWO',"
                                StrColumn = StrColumn & "flag,"
                                StrInsert = StrInsert & "'WO',"
                            Else
                                StrInsert = StrInsert & "'TROU',"
                                StrColumn = StrColumn & "flag,"
                                StrInsert = StrInsert & "'CR',"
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
                            ' Absolute value as in the other tables, with direction in RecIss
                            ' below.
                            If Val(.Item(Row, 6)) > 0 Then
                                StrInsert = StrInsert & Format(Val(.Item(Row, 6)), "0.00") & ","
                            Else
                                StrInsert = StrInsert & Format((Val(.Item(Row, 6)) * -1), "0.00") & ","
                            End If
                            StrColumn = StrColumn & "TCusCode,"
                            StrInsert = StrInsert & "" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "AgainstCusCode,"
                            StrInsert = StrInsert & "" & Val(.Item(Row, 8)) & ","
                            StrColumn = StrColumn & "RefNo,"
                            StrInsert = StrInsert & "" & RefNumTran & ","
                            StrColumn = StrColumn & "RecIssNo,"
                            StrInsert = StrInsert & "" & RecNumTran & ","
                            StrColumn = StrColumn & "YearControl,"
                            StrInsert = StrInsert & "'" & YearControl & "',"
                            StrColumn = StrColumn & "Remarks,"
                            StrInsert = StrInsert & "'" & Trim(Mid(CboBranch.Text, 1, InStr(Trim(CboBranch.Text), "`") - 1)) & " To " & Trim(Mid(CboBranchTo.Text, 1, InStr(Trim(CboBranchTo.Text), "`") - 1)) & "" & IIf(Trim(TxtRemarks.Text) <> "", "-" & Replace(Trim(TxtRemarks.Text), "'", "''") & "", "") & "',"
                            If Trim(TxtChqNo.Text) <> "" Then
                                StrColumn = StrColumn & "ChqNo,"
                                StrInsert = StrInsert & "'" & Replace(Trim(TxtChqNo.Text), "'", "''") & "',"
                            End If
                            If Trim(TxtChqNo.Text) <> "" Then
                                StrColumn = StrColumn & "ChqDate,"
                                StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy").ToString & "',"
                            End If
                            StrColumn = StrColumn & "Node_Id,"
                            StrInsert = StrInsert & "'" & Node_ID & "',"
                            StrColumn = StrColumn & "CashCounterCode,"
                            StrInsert = StrInsert & "'" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & "',"
                            StrColumn = StrColumn & "Branch,"
                            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "updated,"
                            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy").ToString & "',"
                            StrColumn = StrColumn & "upstaff,"
                            StrInsert = StrInsert & "" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                            StrColumn = StrColumn & "uptime,"
                            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                            StrColumn = StrColumn & "edi,"
                            StrInsert = StrInsert & "'N',"
                            StrColumn = StrColumn & "de,"
                            StrInsert = StrInsert & "'N',"
                            StrColumn = StrColumn & "ProjectCode,"
                            StrInsert = StrInsert & SeleProjectCodeS & ","
                            StrColumn = StrColumn & "EntryPoint,"
                            StrInsert = StrInsert & "'TransferIssue(" & Trim(CboColl.Text) & ")' ,"
                            StrColumn = StrColumn & "RecIss"
                            ' Positive amounts are receipts ('R'), the same rule as the
                            ' OutStanding row.
                            If Val(.Item(Row, 6)) > 0 Then
                                StrInsert = StrInsert & "'R'"
                            Else
                                StrInsert = StrInsert & "'I'"
                            End If
                            MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                            MainForm.StrSqlT.ExecuteNonQuery()
                        End If
                    Next
                End With

                ' Updates the party's LastVisitTime to the transfer date with the current clock
                ' time, but only when the stored value is earlier or empty, so the value never
                ' moves backwards.
                MainForm.StrSqlT.CommandText = "update " & MAINDB & ".Dbo.Customer set Transfered='',LastVisitTime='" & Format(DtpTranDate.Value, "dd/MMM/yyyy").ToString & " " & Now.ToString("hh:mm tt") & "' where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and (LastVisitTime<'" & Format(DtpTranDate.Value, "dd/MMM/yyyy").ToString & " " & Now.ToString("hh:mm tt") & "' or isnull(LastVisitTime,'')='')"
                MainForm.StrSqlT.ExecuteNonQuery()

                ' Releases the lock taken at the start; because it runs inside TRANS, a rollback
                ' also undoes it.
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
                MainForm.StrSqlT.ExecuteNonQuery()
            End With
' Reached both after an error and by falling through after the last write; an empty
' Err.Description means no error occurred.
Err_Handler:
            If Trim(Err.Description) <> "" Then
                ' Shows the error text; Yes (6) rolls back and retries the whole save from Again.
                Resp = MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo)
                If Resp = 6 Then
                    Err.Description = ""
                    ' With i = 0 the error happened before BeginTransaction, so there is nothing
                    ' to roll back.
                    If i = 1 Then
                        TRANS.Rollback()
                        If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Then
                            ADOMainCon.RollbackTrans()
                        End If
                    End If
                    Err.Description = ""
                    ' Retrying re-polls the lock, opens a new transaction and reads new numbers,
                    ' so the retried save may get a different RefNo and issue number.
                    Resume Again
                Else
                    ' No abandons the save after rolling back; the form is still cleared below.
                    Err.Description = ""
                    If i = 1 Then
                    TRANS.Rollback()
                    If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Then
                        ADOMainCon.RollbackTrans()
                    End If
                    End If
                End If
            Else
                ' Success path: TRANS is committed first, then the ADO transaction for the
                ' companies that opened one.
                TRANS.Commit()
                If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Then
                    ADOMainCon.CommitTrans()
                End If
                ' The issue number is what the user sees as the receipt number.
                MsgBox("ReceiptNo : " & RecNumTran, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")
                ' OpenMode.Output overwrites the file, so it always describes the most recent
                ' save: RefNo, RecIssNo, bill type "J", YearControl and bill date.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(RefNumTran))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(RecNumTran))
                PrintLine(1, "BillType" & Space(4) & ":" & "J")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(YearControl))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
                FileClose(1)
                ' Companies in this list skip the print prompt; for the rest, Yes (6) calls
                ' RecPrint.
                If UCase(Trim(compcode)) = "SRR64" Or UCase(Trim(compcode)) = "SRR65" Or UCase(Trim(compcode)) = "SRR77" Or UCase(Trim(compcode)) = "SRR78" Or UCase(Trim(compcode)) = "SRR01" Or UCase(Trim(compcode)) = "CCCCC" Then
                Else
                    Resp = MsgBox("Do You Want Print", MsgBoxStyle.YesNo)
                    If Resp = 6 Then
                        RecPrint()
                    End If
                End If

            End If
            'Clear Text Box
            Call cls()
            ' Runs after success and after an abandoned error alike, clearing the fields and
            ' starting a fresh entry.
            Call CmdAdd_Click(CmdAdd, SKClick)
        Else
            ' Reached when the user answers No to the final-amount prompt or when no prompt was
            ' shown.
            MsgBox("No Record Save")
        End If
    End Sub

End Class
