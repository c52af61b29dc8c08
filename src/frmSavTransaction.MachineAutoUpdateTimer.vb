' Runs an unattended import of savings collections on each tick of a form timer. It turns lines
' from hand-held machine files, or rows from a separate cell-collection database when CellData is
' set, into pairs of SavTran postings. In machine mode, Machine.Txt lists one machine-file path
' per line. Each file is parsed as fixed-width records, filtered for duplicates and a monthly
' amount cap, priced with gold and silver rates, and staged as rows of LstView. The subitem
' positions of those rows are the contract between the parsing stage and the saving stage. Each
' filled list is written inside two SQL transactions while a lock flag in BControl is held,
' allocating consecutive RefNo values, and is committed or rolled back as one batch.
Imports System.Data.SqlClient
Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each tick checks the licence, then file 22, then the node and form settings, before
    ''' importing anything. Any failed check logs or shows a message and returns without touching
    ''' the database.
    ''' </summary>
    Private Sub SKTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SKTimer.Tick

        ' When the main form's from-date is later than its to-date, the timer is stopped and End
        ' terminates the whole application rather than just this form.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SKTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
        ' The interval is re-read from SKTime on every tick, so a change to SKTime takes effect
        ' from the next tick.
        SKTimer.Interval = SKTime
        ' Shows the newest log entry; entries are always appended, so the last index is the
        ' latest.
        If LstAutoUpdate.Items.Count > 0 Then
            LstAutoUpdate.Text = LstAutoUpdate.Items(LstAutoUpdate.Items.Count - 1)
        End If

        ' If SKFileClose(22) returns False, the tick is skipped and SKFileCloseMessage is logged
        ' with a timestamp; nothing has been opened or changed at this point.
        If SKFileClose(22) = False Then
            LstAutoUpdate.Items.Add(SKFileCloseMessage & "  " & Now)
            LstAutoUpdate.Refresh()
            Exit Sub
        End If

        ' Machine.Txt in SKCurDir must pass SKFileAccess before any work starts; otherwise the
        ' tick ends after logging SKFileCloseAccess.
        If SKFileAccess(SKCurDir & "\Machine.Txt") = False Then
            LstAutoUpdate.Items.Add(SKFileCloseAccess & "  " & Now)
            LstAutoUpdate.Refresh()
            Exit Sub
        End If
        Dim Rs As SqlDataReader = Nothing
        Dim AgentName As String
        Dim RsOp As SqlDataReader
        Dim CellCon As New SqlConnection
        Dim ST As String = ""
        Dim Amount As Double
        Dim SavAmount As Double
        Dim SavNo As String
        Dim SchemeCode As Integer
        Dim NoIn As Integer
        Dim AutoNo As Long
        Dim mStr As String
        Dim MPINO As String
        ' Shows the running totals accumulated by earlier committed batches; TxtAutoUpdatedNo and
        ' TxtAutoUpdatedAmt are only raised after a commit.
        PanelAutoUpdate.Visible = True
        LblProcessing.Visible = True
        LblProcessing.Text = "Processing Auto Update Nos: " & Val(TxtAutoUpdatedNo.Text) & "   Amount: " & Val(TxtAutoUpdatedAmt.Text)
        LblProcessing.Refresh()
        ' The same SKimage calls are repeated for every machine file inside the loop below, giving
        ' the ten buttons the same 0/1 arguments before each batch.
        SKimage(CmdAdd, 0)
        SKimage(CmdSave, 0)
        SKimage(CmdExit, 0)
        SKimage(CmdEdit, 0)
        SKimage(CmdDelete, 0)
        SKimage(CmdView, 0)
        SKimage(CmdHandExport, 0)
        SKimage(CmdHandImPort, 0)
        SKimage(cmdPwdClear, 0)
        SKimage(cmdtxtfileimport, 1)
        Dim CsCon As New SqlConnection
        ST = ""
        ' Only the node whose Node_ID matches the SAVINGSTEXTFILEAUTONODE parameter, compared
        ' trimmed and case-insensitively, may import. Other nodes get a message box and return
        ' after closing file 22.
        ST = SKPARAMCONTROL("SAVINGSTEXTFILEAUTONODE", "ParamText")
        If UCase(Trim(ST)) <> UCase(Trim(Node_ID)) Then
            MsgBox("Not Allowed Import File")
            FileClose(22)
            Exit Sub
        End If
        ' The cash counter code is the text after the backtick in the combo text and must be
        ' exactly 5 characters long. For example, "Main`CC001" yields "CC001" and passes. The same
        ' extraction fills the Counter subitem of every listed row.
        If Len(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) <> 5 Then
            MsgBox("Cash Counter Not Valid")
            FileClose(22)
            Exit Sub
        End If
        ' The branch is the numeric value after the backtick in CboBranch. Zero, which includes
        ' non-numeric text, stops the import.
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) = 0 Then
            MsgBox("Branch Not Valid")
            FileClose(22)
            Exit Sub
        End If
        ' In cell mode, the machine files are not read at all: the list is prepared here and
        ' control jumps straight to the cell-data stage inside the loop. The Exit Do near the end
        ' limits cell mode to one pass.
        If CellData = True Then
            With LstView
                .Items.Clear()
                .Clear()
                .Columns.Add("Nos", 35, HorizontalAlignment.Right)
                .Columns.Add("Sav_No", 35, HorizontalAlignment.Right)
                .Columns.Add("Amount", 45, HorizontalAlignment.Right)
                .Columns.Add("Weight", 45, HorizontalAlignment.Right)
                .Columns.Add("InsNo", 75, HorizontalAlignment.Right)
                .Columns.Add("Remarks", 55, HorizontalAlignment.Right)
                .Columns.Add("SchemeCode", 75, HorizontalAlignment.Right)
                .Columns.Add("Rate", 45, HorizontalAlignment.Right)
                .Columns.Add("Counter", 75, HorizontalAlignment.Right)
                .Columns.Add("Branch", 100, HorizontalAlignment.Right)
                .Columns.Add("PayType", 65, HorizontalAlignment.Right)
                .Columns.Add("ChDDDate", 65, HorizontalAlignment.Right)
                .Columns.Add("ChDDNo", 65, HorizontalAlignment.Right)
                .Columns.Add("AcctCode", 65, HorizontalAlignment.Right)
                .Columns.Add("Contra", 65, HorizontalAlignment.Right)
                .Columns.Add("TCuscode", 65, HorizontalAlignment.Right)
                .Columns.Add("RecDate", 65, HorizontalAlignment.Left)
                .Columns.Add("HandMachine", 20, HorizontalAlignment.Right)
                .Columns.Add("RecptNo", 20, HorizontalAlignment.Right)
                .Columns.Add("De", 10, HorizontalAlignment.Left)
                .Columns.Add("HandMachineDetails", 100, HorizontalAlignment.Left)
                .Columns.Add("AgentCode", 25, HorizontalAlignment.Right)
                .Columns.Add("MacTime", 25, HorizontalAlignment.Right)
                .Columns.Add("CusName", 25, HorizontalAlignment.Right)
                .Columns.Add("Mobile", 25, HorizontalAlignment.Right)
            End With

            ' The cell database connection string is derived from MainStr by swapping its server,
            ' the compcode & "MAIN" database name, the sa login and the password text for fixed
            ' values. The result is kept in mStr so the save stage can open Con1 on the same
            ' database.
            ST = MainStr

            ST = Replace(ST, Trim(server), "chitserver.example", , , CompareMethod.Binary)
            ST = Replace(ST, compcode & "MAIN", "chit_db", , , CompareMethod.Binary)
            ST = Replace(ST, "=sa;", "=chit_user;", , , CompareMethod.Binary)
            ST = Replace(ST, Trim(pass), "<password>", , , CompareMethod.Binary)
            mStr = ST

            If CellCon.State Then CellCon.Close()

            CellCon.ConnectionString = ST
            CellCon.Open()
            GoTo LblCellData
        End If

        ' Machine.Txt is read line by line. Each line is the full path of one machine file, and
        ' each file becomes its own save batch with its own transactions.
        FileOpen(22, SKCurDir & "\Machine.Txt", OpenMode.Input, OpenAccess.Read, , Len(22))
        Dim dd As Integer = 0
        Do Until EOF(22)
            MPINO = ""
            dd = dd + 1
            ap = LineInput(22)
            MPINO = ap

            ' The progress label and button images are refreshed before each machine file, because
            ' the previous batch's save stage overwrote LblProcessing with per-row text.
            PanelAutoUpdate.Visible = True
            LblProcessing.Visible = True
            LblProcessing.Text = "Processing Auto Update Nos: " & Val(TxtAutoUpdatedNo.Text) & "   Amount: " & Val(TxtAutoUpdatedAmt.Text)
            LblProcessing.Refresh()
            SKimage(CmdAdd, 0)
            SKimage(CmdSave, 0)
            SKimage(CmdExit, 0)
            SKimage(CmdEdit, 0)
            SKimage(CmdDelete, 0)
            SKimage(CmdView, 0)
            SKimage(CmdHandExport, 0)
            SKimage(CmdHandImPort, 0)
            SKimage(cmdPwdClear, 0)
            SKimage(cmdtxtfileimport, 1)
            ST = ""
            AgentName = ""
            ST = ""
            R = 0
            Amount = 0
            AutoNo = 0

            ' SavTranMac is emptied for each machine file; it only remembers lines accepted from
            ' the current file so that a repeated line later in the same file is skipped.
            SKCREATE("Truncate Table SavTranMac", TranCon)
            ' The list is rebuilt with the import layout. Column headers are for display only: the
            ' save stage addresses values by subitem index, not by header.
            With LstView
                .Items.Clear()
                .Clear()
                .Columns.Add("Nos", 35, HorizontalAlignment.Right)
                .Columns.Add("Sav_No", 35, HorizontalAlignment.Right)
                .Columns.Add("Amount", 45, HorizontalAlignment.Right)
                .Columns.Add("Weight", 45, HorizontalAlignment.Right)
                .Columns.Add("InsNo", 75, HorizontalAlignment.Right)
                .Columns.Add("Remarks", 55, HorizontalAlignment.Right)
                .Columns.Add("SchemeCode", 75, HorizontalAlignment.Right)
                .Columns.Add("Rate", 45, HorizontalAlignment.Right)
                .Columns.Add("Counter", 75, HorizontalAlignment.Right)
                .Columns.Add("Branch", 100, HorizontalAlignment.Right)
                .Columns.Add("PayType", 65, HorizontalAlignment.Right)
                .Columns.Add("ChDDDate", 65, HorizontalAlignment.Right)
                .Columns.Add("ChDDNo", 65, HorizontalAlignment.Right)
                .Columns.Add("AcctCode", 65, HorizontalAlignment.Right)
                .Columns.Add("Contra", 65, HorizontalAlignment.Right)
                .Columns.Add("TCuscode", 65, HorizontalAlignment.Right)
                .Columns.Add("RecDate", 65, HorizontalAlignment.Left)
                .Columns.Add("HandMachine", 20, HorizontalAlignment.Right)
                .Columns.Add("RecptNo", 20, HorizontalAlignment.Right)
                .Columns.Add("De", 10, HorizontalAlignment.Left)
                .Columns.Add("HandMachineDetails", 100, HorizontalAlignment.Left)
                .Columns.Add("AgentCode", 25, HorizontalAlignment.Right)
                .Columns.Add("MacTime", 25, HorizontalAlignment.Right)
                .Columns.Add("CusName", 25, HorizontalAlignment.Right)
                .Columns.Add("Mobile", 25, HorizontalAlignment.Right)
                ' File 111 must be closable and the listed path accessible; otherwise the tick
                ' ends after closing file 22, and nothing from this file is saved.
                If SKFileClose(111) = False Then
                    LstAutoUpdate.Items.Add(SKFileCloseMessage)
                    LstAutoUpdate.Refresh()
                    SKFileClose(22)
                    Exit Sub
                End If
                If SKFileAccess(MPINO) = False Then
                    LstAutoUpdate.Items.Add(SKFileCloseAccess)
                    LstAutoUpdate.Refresh()
                    SKFileClose(22)
                    Exit Sub
                End If
                FileOpen(111, MPINO, OpenMode.Input, OpenAccess.Read, , Len(111))
                Dim SavCheck As Boolean
                Dim RowNo As Long = 0
                Dim ControlDate As Date
                Dim CollectionDate As String
                Dim MachineTime As String
                Dim ChitNo As String
                Dim MacLine As String
                ' Each record line is trimmed before the fixed positions are applied, so the
                ' positions count from the first non-blank character.
                Do Until EOF(111)
                    MacLine = ""
                    SavCheck = False
                    RowNo = RowNo + 1
                    ap = LineInput(111)
                    MacLine = ap
                    ' Fixed-width layout, counted from 1 on the trimmed line: 16-31 account
                    ' number, 32-41 amount, 42-51 collection date, 52-59 machine time, 60-69
                    ' receipt number, 70 pay mode, 71-76 cheque number, 77-86 cheque date, 103
                    ' status flag.
                    ChitNo = Val(Trim(Mid(Trim(MacLine), 60, 10)))
                    SavNo = Trim(Mid(Trim(MacLine), 16, 16))
                    SavAmount = Val(Trim(Mid(Trim(MacLine), 32, 10)))
                    ModePay = UCase(Trim(Mid(Trim(MacLine), 70, 1)))
                    HandChequeNo = UCase(Trim(Mid(Trim(MacLine), 71, 6)))
                    HandChequeDate = ""
                    ' The code reads the parsed value from chkdate after SKDateMachineNew returns
                    ' True. An unparsable cheque date leaves HandChequeDate empty but does not
                    ' reject the line.
                    If SKDateMachineNew(Trim(Mid(Trim(MacLine), 77, 10))) = True Then
                        HandChequeDate = Format(chkdate, "dd/MMM/yyyy")
                    End If
                    ' An unparsable collection date aborts the whole tick. Both files are closed,
                    ' and rows already listed from this file are not saved.
                    If SKDateMachineNew(Trim(Mid(Trim(MacLine), 42, 10))) = True Then
                        CollectionDate = Format(chkdate, "dd/MMM/yyyy")
                    Else
                        LstAutoUpdate.Items.Add("Invalid Date  " & Now)
                        LstAutoUpdate.Refresh()
                        FileClose(22)
                        FileClose(111)
                        Exit Sub
                    End If
                    MachineTime = Trim(Mid(Trim(MacLine), 52, 8))
                    ' Only lines whose position 103 is "N" are processed; any other character,
                    ' including a blank, sets SavCheck and the line is skipped.
                    If UCase(Trim(Mid(Trim(MacLine), 103, 1))) <> "N" Then
                        SavCheck = True
                    End If

                    If SavCheck = False Then
                        AgentName = ""
                        ' Converts the machine account number to the stored form, dropping leading
                        ' zeros. For example, "0012.0003.07" has its dot at 5: the part before it
                        ' gives 12, the four characters after it give 3, and characters from 11 on
                        ' give 7, making "12/3-7". If the last part is 0 or empty, "12/3-" is
                        ' produced and the dangling dash is cut below.
                        ST = Trim(Val(Trim(Mid(Trim(SavNo), 1, InStr(Trim(SavNo), ".") - 1))) & "/" & Val(Trim(Mid(Trim(SavNo), InStr(Trim(SavNo), ".") + 1, 4))) & "-" & IIf(Val(Trim(Mid(Trim(SavNo), InStr(Trim(SavNo), ".") + 6))) = 0, "", Val(Trim(Mid(Trim(SavNo), InStr(Trim(SavNo), ".") + 6)))))
                        If Mid(Trim(ST), Len(Trim(ST)), 1) = "-" Then
                            ST = Mid(Trim(ST), 1, Len(Trim(ST)) - 1)
                        Else
                            ST = Trim(ST)
                        End If

                        ' A line is a duplicate when SavTran already holds a non-deleted row under
                        ' the savings ledger code savCode with the same account, amount, date,
                        ' machine time and receipt number. Such lines jump to NextLine and are
                        ' never listed.
                        Rs = SKDATA("select * from SavTran where Cuscode=" & savCode & " and Savno='" & Trim(ST) & "' and isnull(de,'')<>'Y' and Amount=" & Val(SavAmount) & " and RecDate='" & Trim(CollectionDate) & "' and mactime='" & Replace(Trim(MachineTime), "'", "''") & "' and RecIssNo=" & Val(ChitNo), TranCon)
                        If Rs.Read = False Then
                            ' Only when SavTran has no match is the staging table SavTranMac
                            ' checked for the same line accepted earlier from this file. A match
                            ' there also leads past the listing block.
                            Rs = SKDATA("select * from SavTranMac where Savno='" & Trim(ST) & "' and Amount=" & Val(SavAmount) & " and RecDate='" & Trim(CollectionDate) & "' and mactime='" & Replace(Trim(MachineTime), "'", "''") & "' and RecIssNo=" & Val(ChitNo), TranCon)
                        Else
                            GoTo NextLine
                        End If
                        If Rs.Read = False Then
                            ' The monthly cap is on by default and is only checked for positive
                            ' amounts. An account whose savmaster RestrictAmount is "N" is exempt,
                            ' as is an account missing from savmaster.
                            RestrictAmountTF = True
                            If Val(SavAmount) > 0 Then
                                Rs = SKDATA("select * from savmaster S where savno='" & Trim(ST) & "'", TranCon)
                                If Rs.Read = True Then
                                    If UCase(Trim(Rs!RestrictAmount & "")) = "N" Then RestrictAmountTF = False
                                    JoinDate = Format(Rs!JDate, "dd/MMM/yyyy")
                                    SchemeCode = Val(Rs!schemecode)
                                    ' The cap applies only when SAVINGSAMTRESTRICTVALUE is
                                    ' positive. SAVINGSAMTRESTRICTDAYS is used only as a second
                                    ' on/off switch, needing a value above zero.
                                    Dim Amt As Double = SKPARAMCONTROL("SAVINGSAMTRESTRICTVALUE", "ParamDouble")
                                    If Val(Amt) > 0 And RestrictAmountTF = True Then
                                        Dim No As Long = SKPARAMCONTROL("SAVINGSAMTRESTRICTDAYS", "ParamLong")
                                        If Val(No) > 0 Then
                                            ' The control date is the SAVINGSAMTRESTRICTDATE
                                            ' parameter when it is set, or else the account's own
                                            ' join date. In the second case the comparison below
                                            ' is always true, so every restricted account is
                                            ' capped.
                                            Dim Dat As String = SKPARAMCONTROL("SAVINGSAMTRESTRICTDATE", "ParamDate")
                                            If Trim(Dat) <> "" Then
                                                ControlDate = SKPARAMCONTROL("SAVINGSAMTRESTRICTDATE", "ParamDate")
                                            Else
                                                ControlDate = JoinDate
                                            End If

                                            ' Capped accounts are those joined on or after the
                                            ' control date. The window is the calendar month of
                                            ' the collection date: the first of that month, then
                                            ' one month on less one day, so a collection on the
                                            ' 15th is checked against the 1st through the last day
                                            ' of its month.
                                            If JoinDate >= ControlDate Then
                                                ControlDate = CollectionDate
                                                JoinDate = "01/" & Format(ControlDate, "MMM") & "/" & Format(ControlDate, "yyyy")
                                                Dim NewDate As Date = DateAdd(DateInterval.Month, 1, JoinDate)
                                                NewDate = DateAdd(DateInterval.Day, -1, NewDate)
                                                ' Rows already listed from this file for the same
                                                ' account and month count towards the cap.
                                                Dim ListedAmt As Double = 0
                                                For Each CapItem As ListViewItem In .Items
                                                    If CapItem.SubItems(1).Text = UCase(Trim(ST)) AndAlso CDate(CapItem.SubItems(16).Text) >= JoinDate AndAlso CDate(CapItem.SubItems(16).Text) <= NewDate Then ListedAmt = ListedAmt + Val(CapItem.SubItems(2).Text)
                                                Next
                                                ' The per-node table in the report database is
                                                ' cleared and refilled with the account's
                                                ' non-deleted SavTran and SavTranL rows for its
                                                ' scheme. The Node_ID suffix keeps nodes running at
                                                ' the same time from sharing one copy.
                                                SKCLEAR("SKSavTran" & Node_ID, RepTranCon)
                                                Dat = "select * INTO  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " from savtran where  isnull(de,'')<>'Y' and savno='" & Trim(ST) & "' and schemecode=" & Val(SchemeCode) & " union all select * from savtranl where  isnull(de,'')<>'Y' and savno='" & Trim(ST) & "' and schemecode=" & Val(SchemeCode) & ""

                                                SKCREATE(Dat, TranCon)
                                                ' Sums the amounts already posted under savCode for
                                                ' this account and scheme within the month window,
                                                ' using the per-node copy filled above.
                                                Rs = SKDATA("select isnull(sum(isnull(Amount,0)),0) Amount,isnull(sum(isnull(Weight,0)),0) Weight,isnull(count(*),0) NoIns from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " where Cuscode=" & savCode & " and savno='" & Trim(ST) & "' and schemecode=" & Val(SchemeCode) & " and Recdate between '" & Format(JoinDate, "dd/MMM/yyyy") & "' and '" & Format(NewDate, "dd/MMM/yyyy") & "' ", TranCon)
                                                If Rs.Read = True Then
                                                    ' The line is skipped when posted plus listed plus
                                                    ' new exceeds the cap. With a cap of 5000, 3000
                                                    ' posted and 1500 listed, a 1000 line gives 5500 and
                                                    ' is skipped, while a 500 line gives exactly 5000
                                                    ' and is accepted.
                                                    If Val(Rs!Amount & "") + ListedAmt + Val(SavAmount) > Val(Amt) Then
                                                        GoTo NextLine
                                                    End If
                                                End If

                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            ' The accepted line is staged in SavTranMac before the rate lookups.
                            ' This insert runs on TranCon outside the save transactions, so it
                            ' stays even if the batch later fails; the next file's truncate clears
                            ' it.
                            SKCREATE("Insert Into SavTranMac values('" & Trim(CollectionDate) & "','" & Trim(ST) & "'," & Val(SavAmount) & "," & Val(ChitNo) & ",'" & Replace(Trim(MachineTime), "'", "''") & "')", TranCon)
                            ' Gold and silver rates are looked up for the collection date and
                            ' machine time, using the purity parameters, even for cash accounts,
                            ' because both rates are stored on every posting. A zero rate aborts
                            ' the tick, closing both files.
                            TxtGRate.Text = Machinebullion(Trim(CollectionDate), Val(SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G", Trim(MachineTime))
                            If Val(TxtGRate.Text) = 0 Then
                                LstAutoUpdate.Items.Add("Gold Rate not Found This Date " & Trim(CollectionDate) & "  " & Now)
                                LstAutoUpdate.Refresh()
                                FileClose(22)
                                FileClose(111)
                                Exit Sub
                            End If
                            TxtSRate.Text = Machinebullion(Trim(CollectionDate), Val(SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S", Trim(MachineTime))
                            If Val(TxtSRate.Text) = 0 Then
                                LstAutoUpdate.Items.Add("Silver Rate not Found This Date " & Trim(CollectionDate) & "  " & Now)
                                LstAutoUpdate.Refresh()
                                FileClose(22)
                                FileClose(111)
                                Exit Sub
                            End If
                            ' The instalment number is the count of non-deleted SavTran and
                            ' SavTranL rows for the ledger code and account, plus one, plus the
                            ' rows already listed from this file for the same account.
                            Rs = SKDATA("select (Select AgentName from " & MAINDB & ".dbo.AgentMaster where Agentcode=s.agentcode) AgentName,*,(select isnull(count(*),0) from SavTran where Cuscode=" & savCode & " and Savno='" & Trim(ST) & "' and isnull(de,'')<>'Y')+(select isnull(count(*),0) from SavTranL where Cuscode=" & savCode & " and Savno='" & Trim(ST) & "' and isnull(de,'')<>'Y')  No_Ins from savmaster S where savno='" & Trim(ST) & "'", TranCon)

                            ' These defaults are used when savmaster has no row for the account:
                            ' instalment 1, scheme 2, cash type "C", no metal, no agent, and
                            ' customer code 0.
                            NoIn = 1
                            SchemeCode = 2
                            Dim WCash As String = "C"
                            Dim tMetal As String = ""
                            Dim AgentCode As Double = 0
                            tcuscode = 0
                            If Rs.Read = True Then
                                If Not Rs!No_Ins Is DBNull.Value Then NoIn = Val(Rs!No_Ins) + 1
                                If Not Rs!CusCode Is DBNull.Value Then tcuscode = Val(Rs!CusCode)
                                If Not Rs!schemeCode Is DBNull.Value Then SchemeCode = Val(Rs!schemecode)
                                If Not Rs!WeightCash Is DBNull.Value Then WCash = Trim(Rs!WeightCash)
                                If Not Rs!Metal Is DBNull.Value Then tMetal = Trim(Rs!Metal)
                                If Not Rs!AgentName Is DBNull.Value Then AgentName = Trim(Rs!AgentName)
                                If Not Rs!AgentCode Is DBNull.Value Then AgentCode = Trim(Rs!AgentCode)
                            End If
                            ' Subitem 1 holds the account number in upper case, which is why ST is
                            ' upper-cased for this comparison.
                            For Each InsItem As ListViewItem In .Items
                                If InsItem.SubItems(1).Text = UCase(Trim(ST)) Then NoIn = NoIn + 1
                            Next

                            ' The row number becomes SubItems(0), so each SubItems.Add(n) below
                            ' lands at index n+1. The argument n is only placeholder text that is
                            ' overwritten at once. Indices 13 and 14 carry the two ledger codes,
                            ' 16 the date, 17 the agent or collector key, 18 the receipt number,
                            ' and 23 and 24 the name and mobile; the save stage reads exactly
                            ' these indices.
                            .Items.Add(.Items.Count + 1)
                            .Items(.Items.Count - 1).SubItems.Add(0).Text = UCase(Trim(ST))
                            .Items(.Items.Count - 1).SubItems.Add(1).Text = Format(Val(SavAmount), "0.00")
                            ' Weight accounts ("W") get amount divided by the rate of their metal:
                            ' gold for "G", and silver for any other metal. For example, 5000 at a
                            ' gold rate of 6250 gives 0.800. Cash accounts get weight 0 and rate
                            ' 0.
                            If UCase(Trim(WCash)) = "W" Then
                                If UCase(Trim(tMetal)) = "G" Then
                                    .Items(.Items.Count - 1).SubItems.Add(2).Text = Format(Val(Val(SavAmount) / Val(TxtGRate.Text)), "0.000")
                                Else
                                    .Items(.Items.Count - 1).SubItems.Add(2).Text = Format(Val(Val(SavAmount) / Val(TxtSRate.Text)), "0.000")
                                End If
                            Else
                                .Items(.Items.Count - 1).SubItems.Add(2).Text = 0
                            End If
                            .Items(.Items.Count - 1).SubItems.Add(3).Text = Val(NoIn)
                            .Items(.Items.Count - 1).SubItems.Add(4).Text = "HAND MACHINE"
                            .Items(.Items.Count - 1).SubItems.Add(5).Text = Val(SchemeCode)
                            If UCase(Trim(WCash)) = "W" Then
                                If UCase(Trim(tMetal)) = "G" Then
                                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtGRate.Text), "0.00")
                                Else
                                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtSRate.Text), "0.00")
                                End If
                            Else
                                .Items(.Items.Count - 1).SubItems.Add(6).Text = 0
                            End If
                            .Items(.Items.Count - 1).SubItems.Add(7).Text = Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))
                            .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))
                            ' A blank or "C" pay mode is cash, posted against CashCode with no
                            ' cheque details. Any other mode keeps its letter and cheque data and
                            ' posts against SavBankcode. Subitem 13 is the savings ledger savCode
                            ' in both cases.
                            If Trim(ModePay) = "" Or UCase(Trim(ModePay)) = "C" Then
                                .Items(.Items.Count - 1).SubItems.Add(9).Text = "C"
                                .Items(.Items.Count - 1).SubItems.Add(10).Text = ""
                                .Items(.Items.Count - 1).SubItems.Add(11).Text = ""
                                .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(savCode)
                                .Items(.Items.Count - 1).SubItems.Add(13).Text = Val(CashCode)
                            Else
                                .Items(.Items.Count - 1).SubItems.Add(9).Text = UCase(Trim(ModePay))
                                If Trim(HandChequeDate) <> "" Then
                                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Trim(HandChequeDate)
                                Else
                                    .Items(.Items.Count - 1).SubItems.Add(10).Text = ""
                                End If
                                .Items(.Items.Count - 1).SubItems.Add(11).Text = UCase(Trim(HandChequeNo))
                                .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(savCode)
                                .Items(.Items.Count - 1).SubItems.Add(13).Text = Val(SavBankcode)
                            End If
                            .Items(.Items.Count - 1).SubItems.Add(14).Text = Val(tcuscode)
                            .Items(.Items.Count - 1).SubItems.Add(15).Text = Trim(CollectionDate)
                            .Items(.Items.Count - 1).SubItems.Add(16).Text = Trim(AgentName)
                            .Items(.Items.Count - 1).SubItems.Add(17).Text = Val(Trim(ChitNo))
                            .Items(.Items.Count - 1).SubItems.Add(18).Text = "N"
                            ' A missing agent name is shown as "HAND MACHINE". Subitem 17 keeps
                            ' the original value, which may be empty, while subitem 20 gets the
                            ' substitute.
                            If UCase(Trim(AgentName)) = "" Then AgentName = "HAND MACHINE"
                            .Items(.Items.Count - 1).SubItems.Add(19).Text = UCase(Trim(AgentName))
                            .Items(.Items.Count - 1).SubItems.Add(20).Text = Val(AgentCode)
                            .Items(.Items.Count - 1).SubItems.Add(21).Text = Trim(MachineTime)
                            .Items(.Items.Count - 1).SubItems.Add(22).Text = " "
                            .Items(.Items.Count - 1).SubItems.Add(23).Text = " "
                            ' Name and mobile are filled only for customers not marked sms "N".
                            ' Otherwise subitems 23 and 24 keep their single-space placeholders,
                            ' which trim to empty and so suppress the SMS later.
                            RsCus = SKDATA("select * from Customer with (nolock) where cuscode=" & Val(tcuscode) & " and isnull(sms,'')<>'N'", MainCon)
                            Do While RsCus.Read
                                .Items(.Items.Count - 1).SubItems(23).Text = Trim(IIf(RsCus("cusname") & "" = "", "", RsCus("cusname")))
                                .Items(.Items.Count - 1).SubItems(24).Text = Trim(IIf(RsCus("cell") & "" = "", "", RsCus("cell")))
                            Loop
                            ' These two empty subitems only pad the row so that the gold and
                            ' silver rates fall at indices 27 and 28, where the save stage reads
                            ' them.
                            .Items(.Items.Count - 1).SubItems.Add(24).Text = ""
                            .Items(.Items.Count - 1).SubItems.Add(25).Text = ""
                            .Items(.Items.Count - 1).SubItems.Add(26).Text = Format(Val(TxtGRate.Text), "0.00")
                            .Items(.Items.Count - 1).SubItems.Add(27).Text = Format(Val(TxtSRate.Text), "0.00")
                            ST = ""
                            R = R + 1
                        End If
NextLine:
                    End If
                Loop
                FileClose(111)
            End With

' Reached after each machine file's list is built, or directly by the jump in cell mode. The cell
' block below adds rows only when CellData is set.
LblCellData:
            If CellData = True Then
                With LstView
                    R = 0
                    ' Takes every untransferred SaveNew row with a non-empty account number, in
                    ' Rno order, with the agent name from the first matching SAVNEWLOGIN user.
                    ' Unlike machine lines, these rows get no duplicate or cap check; they are
                    ' kept from repeating by being marked Transfer 'Y' on save.
                    Rs = SKDATA("Select (select Top 1 User_Name from SAVNEWLOGIN where UserId=S.introducercode) AgentName,* from SaveNew S where isnull(SavNo,'')<>'' and isnull(Transfer,'')<>'Y' and isnull(SavNo,'')<>'' Order By Rno", CellCon)
                    Do While Rs.Read
                        .Items.Add(.Items.Count + 1)
                        .Items(.Items.Count - 1).SubItems.Add(0).Text = UCase(Trim(Rs!SavNo & ""))
                        .Items(.Items.Count - 1).SubItems.Add(1).Text = Format(Val(Rs!Amount & ""), "0.00")
                        .Items(.Items.Count - 1).SubItems.Add(2).Text = Format(Val(Rs!Weight & ""), "0.000")
                        ' Instalment number, weight, scheme and rate come directly from the
                        ' SaveNew row rather than being computed as in machine mode.
                        .Items(.Items.Count - 1).SubItems.Add(3).Text = Val(Rs!Installment & "")
                        .Items(.Items.Count - 1).SubItems.Add(4).Text = "CELL DATA"
                        .Items(.Items.Count - 1).SubItems.Add(5).Text = Val(Rs!SchemeCode & "")
                        .Items(.Items.Count - 1).SubItems.Add(6).Text = Val(Rs!Rate & "")
                        .Items(.Items.Count - 1).SubItems.Add(7).Text = Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))
                        ' The branch is the number after the dash in the account number; for
                        ' example, "12/3-7" gives branch 7.
                        .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(Mid(Trim(Rs!SavNo & ""), InStr(Trim(Rs!Savno & ""), "-") + 1))
                        ModePay = Trim(Rs!collecttype & "")
                        ' Collection type "0" or "C" is cash. Any other value is posted as that
                        ' mode against SavBankcode, with the cheque date and number from the row.
                        If Trim(ModePay) = "0" Or UCase(Trim(ModePay)) = "C" Then
                            .Items(.Items.Count - 1).SubItems.Add(9).Text = "C"
                            .Items(.Items.Count - 1).SubItems.Add(10).Text = ""
                            .Items(.Items.Count - 1).SubItems.Add(11).Text = ""
                            .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(savCode)
                            .Items(.Items.Count - 1).SubItems.Add(13).Text = Val(CashCode)
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(9).Text = UCase(Trim(ModePay))
                            If Trim(Rs!ChequeDate & "") <> "" Then
                                .Items(.Items.Count - 1).SubItems.Add(10).Text = Format(Rs!ChequeDate, "dd/MMM/yyyy")
                            Else
                                .Items(.Items.Count - 1).SubItems.Add(10).Text = ""
                            End If
                            .Items(.Items.Count - 1).SubItems.Add(11).Text = UCase(Trim(Rs!ChequeNo & ""))
                            .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(savCode)
                            .Items(.Items.Count - 1).SubItems.Add(13).Text = Val(SavBankcode)
                        End If
                        .Items(.Items.Count - 1).SubItems.Add(14).Text = Val(Rs!customercode & "")
                        .Items(.Items.Count - 1).SubItems.Add(15).Text = Format(Rs!collectDate, "dd/MMM/yyyy")
                        ' Collector ID and Rno are packed as "collector`Rno"; for example,
                        ' collector 4 and Rno 118 give "4`118". The save stage splits this on the
                        ' backtick for ChitCollectorID and for matching the SaveNew row to mark it
                        ' transferred.
                        AgentName = Val(Trim(Rs!chitcollectorID & "")) & "`" & Val(Trim(Rs!Rno & ""))
                        .Items(.Items.Count - 1).SubItems.Add(16).Text = Trim(AgentName)
                        .Items(.Items.Count - 1).SubItems.Add(17).Text = Val(Trim(Rs!receiptno & ""))
                        .Items(.Items.Count - 1).SubItems.Add(18).Text = "N"
                        AgentName = UCase(Trim(Rs!AgentName & ""))
                        If UCase(Trim(AgentName)) = "" Then AgentName = "CELL DATA"
                        .Items(.Items.Count - 1).SubItems.Add(19).Text = UCase(Trim(AgentName))
                        .Items(.Items.Count - 1).SubItems.Add(20).Text = Val(Rs!introducercode & "")
                        .Items(.Items.Count - 1).SubItems.Add(21).Text = Format(Rs!collecttime, "HH:mm:ss")
                        .Items(.Items.Count - 1).SubItems.Add(22).Text = " "
                        .Items(.Items.Count - 1).SubItems.Add(23).Text = " "
                        ' The customer name comes from the SaveNew row, but the mobile is taken
                        ' only from Customer when SMS is not switched off, so opted-out customers
                        ' keep a blank mobile.
                        .Items(.Items.Count - 1).SubItems(23).Text = Trim(Rs!cusname & "")
                        RsCus = SKDATA("select * from Customer with (nolock) where cuscode=" & Val(Rs!customercode & "") & " and isnull(sms,'')<>'N'", MainCon)
                        Do While RsCus.Read
                            .Items(.Items.Count - 1).SubItems(24).Text = Trim(RsCus!cell & "")
                        Loop
                        .Items(.Items.Count - 1).SubItems.Add(24).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(25).Text = ""
                        ' Cell rows store zero gold and silver rates, since no rate lookup is made
                        ' for them.
                        .Items(.Items.Count - 1).SubItems.Add(26).Text = 0
                        .Items(.Items.Count - 1).SubItems.Add(27).Text = 0
                        ST = ""
                        R = R + 1
                    Loop
                End With
            End If

            ' The save stage runs once per filled list, meaning once per machine file or once in
            ' cell mode. An empty list, for example when every line was a duplicate, skips it
            ' entirely.
            If LstView.Items.Count <> 0 Then
                Cond = 0
                ' From here, any runtime error jumps to Err_SMSSend. Cond tells that handler
                ' whether transactions were begun and must be rolled back.
                On Error GoTo Err_SMSSend
                Dim Con1 As SqlConnection
                If CellData = True Then
                    ' Con1 targets the cell database in cell mode and the main database otherwise.
                    ' CsCon, on the transaction database, carries all SavTran, SavMaster and SMS
                    ' writes.
                    Con1 = New SqlConnection(mStr)
                Else
                    Con1 = New SqlConnection(MainStr)
                End If
                CsCon = New SqlConnection(TranStr)
                Con1.Open()
                CsCon.Open()
                Dim NewID As Double = 0
                Dim CONYEAR As String = ""
                Dim Tr1 As SqlTransaction
                Dim Tr2 As SqlTransaction
                Dim cmd1 As SqlCommand
                Dim cmd2 As SqlCommand
                Rs = SKDATA("Select * from BControl", TranCon)
                If Rs.Read = True Then
                    If Not Rs!RefNo Is DBNull.Value Then NewID = Rs!RefNo
                    CONYEAR = IIf(Rs!YearControl & "" = "", "", Rs!YearControl)
                End If
                If Rs.IsClosed = False Then Rs.Close()

                ' These queries return no rows. They bind cmd1 and cmd2 to their connections, and
                ' the same command objects are reused with new CommandText for every statement in
                ' the batch.
                cmd1 = New SqlCommand("Select * from sysobjects where 1=2", Con1)
                Rs = cmd1.ExecuteReader
                If Rs.IsClosed = False Then Rs.Close()

                cmd2 = New SqlCommand("Select * from sysobjects where 1=2", CsCon)
                RsOp = cmd2.ExecuteReader
                If RsOp.IsClosed = False Then RsOp.Close()
                Dim ColCount As Integer = 0
Begin1:
                ' Re-queries without pause until BControl's Lok flag is found clear. The flag acts
                ' as a lock shared by every node posting with RefNo values.
                Rs = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
                If Rs.Read = True Then
                    If Not Rs!RefNo Is DBNull.Value Then NewID = Rs!RefNo
                    CONYEAR = IIf(Rs!YearControl & "" = "", "", Rs!YearControl)
                    If Rs.IsClosed = False Then Rs.Close()
                Else
                    If Rs.IsClosed = False Then Rs.Close()
                    GoTo Begin1
                End If

                ' Transactions are begun only after the flag is seen clear. Cond = 1 from here on
                ' makes the error handler roll back both of them.
                Tr1 = Con1.BeginTransaction
                Tr2 = CsCon.BeginTransaction
                Cond = 1
                cmd1.Transaction = Tr1
                cmd2.Transaction = Tr2
                ' Taking the lock is a conditional update inside Tr2. Zero affected rows means
                ' another node set the flag first, so both transactions are rolled back and the
                ' wait restarts.
                cmd2.CommandText = "Update Bcontrol set Lok='Y' where isnull(Lok,'')<>'Y'"
                If cmd2.ExecuteNonQuery() = 0 Then
                    Tr2.Rollback()
                    Tr1.Rollback()
                    Cond = 0
                    GoTo Begin1
                End If
                ' RefNo is read again once the lock is held.
                cmd2.CommandText = "Select RefNo from BControl"
                RsOp = cmd2.ExecuteReader
                If RsOp.Read = True Then
                    If Not RsOp!RefNo Is DBNull.Value Then NewID = RsOp!RefNo
                End If
                If RsOp.IsClosed = False Then RsOp.Close()

                ' This update changes no values but runs inside Tr1 on Con1, so the SaveNew rows
                ' it touches stay held by that transaction until it commits or rolls back.
                cmd1.CommandText = "Update SaveNew set Transfer=Transfer"
                cmd1.ExecuteNonQuery()

                Dim ID As Double = NewID + 1
                AutoNo = 0
                Amount = 0
                Dim RowIndex As Integer = 0
                With LstView
                    For RowIndex = 0 To .Items.Count - 1
                        AutoNo = AutoNo + 1
                        Amount = Amount + Val(.Items(RowIndex).SubItems(2).Text)
                        ' Each listed row takes the next RefNo after the value read under the
                        ' lock. Starting from 100, three rows use 101, 102 and 103, and 103 is
                        ' written back when the lock is released.
                        NewID = NewID + 1
                        cmd2.Parameters.Clear()
                        ' StrColumn and StrInsert are built in step, so each column name and its
                        ' value must be added or skipped together. Text values go through
                        ' parameters, while numbers are inlined after Val or Format.
                        StrColumn = "SavNo,"
                        StrInsert = AddTextParameter(cmd2, Trim(.Items(RowIndex).SubItems(1).Text)) & ","
                        LblProcessing.Text = "Processing " & Trim(.Items(RowIndex).SubItems(1).Text)
                        LblProcessing.Refresh()

                        StrColumn = StrColumn + "RecDate,"
                        StrInsert = StrInsert + AddTextParameter(cmd2, Trim(.Items(RowIndex).SubItems(16).Text)) & ","

                        StrColumn = StrColumn + "Amount,"
                        StrInsert = StrInsert + Format(Val(.Items(RowIndex).SubItems(2).Text), "0.00") & ","

                        StrColumn = StrColumn + "Weight,"
                        StrInsert = StrInsert + Format(Val(.Items(RowIndex).SubItems(3).Text), "0.000") & ","

                        StrColumn = StrColumn + "No_Ins,"
                        StrInsert = StrInsert + Format(Val(.Items(RowIndex).SubItems(4).Text), "0") & ","

                        StrColumn = StrColumn + "Remarks,"
                        StrInsert = StrInsert + AddTextParameter(cmd2, Trim(.Items(RowIndex).SubItems(5).Text)) & ","

                        StrColumn = StrColumn + "Schemecode,"
                        StrInsert = StrInsert + "" & Val(.Items(RowIndex).SubItems(6).Text) & ","

                        StrColumn = StrColumn + "Projectcode,"
                        StrInsert = StrInsert + "1,"

                        StrColumn = StrColumn + "Rate,"
                        StrInsert = StrInsert + "" & Val(.Items(RowIndex).SubItems(7).Text) & ","

                        StrColumn = StrColumn + "GRate,"
                        StrInsert = StrInsert + "" & Val(.Items(RowIndex).SubItems(27).Text) & ","

                        StrColumn = StrColumn + "SRate,"
                        StrInsert = StrInsert + "" & Val(.Items(RowIndex).SubItems(28).Text) & ","

                        StrColumn = StrColumn + "CashCounterCode,"
                        StrInsert = StrInsert + AddTextParameter(cmd2, Trim(.Items(RowIndex).SubItems(8).Text)) & ","

                        StrColumn = StrColumn + "Branch,"
                        StrInsert = StrInsert + "" & Val(.Items(RowIndex).SubItems(9).Text) & ","

                        StrColumn = StrColumn + "Flag,"
                        StrInsert = StrInsert + AddTextParameter(cmd2, Trim(.Items(RowIndex).SubItems(10).Text)) & ","

                        ' A cheque date is stored only for non-cash rows; cash rows leave the
                        ' Chqdate column out of the insert.
                        If UCase(Trim(.Items(RowIndex).SubItems(10).Text)) <> "C" Then
                            StrColumn = StrColumn + "Chqdate,"
                            StrInsert = StrInsert + AddTextParameter(cmd2, Trim(.Items(RowIndex).SubItems(11).Text)) & ","
                        End If

                        StrColumn = StrColumn + "ChqNo,"
                        StrInsert = StrInsert + AddTextParameter(cmd2, Trim(.Items(RowIndex).SubItems(12).Text)) & ","

                        StrColumn = StrColumn + "CusCode,"
                        StrInsert = StrInsert + "" & Val(.Items(RowIndex).SubItems(13).Text) & ","

                        StrColumn = StrColumn + "TCusCode,"
                        StrInsert = StrInsert + "" & Val(.Items(RowIndex).SubItems(15).Text) & ","

                        ' The first posting of each pair is the receipt side ("R"), under the
                        ' savings ledger code from subitem 13.
                        StrColumn = StrColumn + "RecIss,"
                        StrInsert = StrInsert + "'R',"

                        ' ChitCollectorID is only written for cell data, taken from the part of
                        ' subitem 17 before the backtick.
                        If CellData = True Then
                            StrColumn = StrColumn + "ChitCollectorID,"
                            StrInsert = StrInsert + "" & Val(Mid(Trim(.Items(RowIndex).SubItems(17).Text), 1, InStr(Trim(.Items(RowIndex).SubItems(17).Text), "`") - 1)) & ","
                        End If

                        StrColumn = StrColumn + "RecIssNo,"
                        StrInsert = StrInsert + "" & Val(.Items(RowIndex).SubItems(18).Text) & ","

                        StrColumn = StrColumn + "RefNo,"
                        StrInsert = StrInsert + "" & Val(NewID) & ","

                        StrColumn = StrColumn + "YearControl,"
                        StrInsert = StrInsert + AddTextParameter(cmd2, Trim(CONYEAR)) & ","

                        StrColumn = StrColumn + "Node_Id,"
                        StrInsert = StrInsert + "'" & Trim(Node_ID) & "',"

                        StrColumn = StrColumn + "upstaff,"
                        StrInsert = StrInsert + "" & Val(lblUserCode.Text) & ","

                        StrColumn = StrColumn + "updated,"
                        ' The date is sent as dd/MMM/yyyy text, and the time is built without zero
                        ' padding; for example, 09:05:03 becomes "9:5:3".
                        StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn + "uptime,"
                        StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                        StrColumn = StrColumn + "edi,"
                        StrInsert = StrInsert + "'N',"

                        StrColumn = StrColumn + "MachineDetails,"
                        StrInsert = StrInsert + AddTextParameter(cmd2, UCase(Trim(.Items(RowIndex).SubItems(20).Text))) & ","

                        StrColumn = StrColumn + "de,"
                        StrInsert = StrInsert + AddTextParameter(cmd2, Trim(.Items(RowIndex).SubItems(19).Text)) & ","

                        StrColumn = StrColumn + "MacTime,"
                        StrInsert = StrInsert + AddTextParameter(cmd2, UCase(Trim(.Items(RowIndex).SubItems(22).Text))) & ","

                        StrColumn = StrColumn + "AgentCode"
                        StrInsert = StrInsert + "" & Val(.Items(RowIndex).SubItems(21).Text) & ""

                        cmd2.CommandText = "insert into SavTran(" & StrColumn & ") values (" & StrInsert & ")"
                        cmd2.ExecuteNonQuery()

                        ' The second posting repeats the row with RefNo unchanged, as the contra
                        ' side ("I"), under the cash or bank code from subitem 14. Only this
                        ' posting is flagged ManAutoLocal "A".
                        cmd2.Parameters.Clear()
                        StrColumn = "SavNo,"
                        StrInsert = AddTextParameter(cmd2, Trim(.Items(RowIndex).SubItems(1).Text)) & ","

                        StrColumn = StrColumn + "RecDate,"
                        StrInsert = StrInsert + AddTextParameter(cmd2, Trim(.Items(RowIndex).SubItems(16).Text)) & ","

                        StrColumn = StrColumn + "Amount,"
                        StrInsert = StrInsert + Format(Val(.Items(RowIndex).SubItems(2).Text), "0.00") & ","

                        StrColumn = StrColumn + "Weight,"
                        StrInsert = StrInsert + Format(Val(.Items(RowIndex).SubItems(3).Text), "0.000") & ","

                        StrColumn = StrColumn + "No_Ins,"
                        StrInsert = StrInsert + Format(Val(.Items(RowIndex).SubItems(4).Text), "0") & ","

                        StrColumn = StrColumn + "Remarks,"
                        StrInsert = StrInsert + AddTextParameter(cmd2, Trim(.Items(RowIndex).SubItems(5).Text)) & ","

                        StrColumn = StrColumn + "Schemecode,"
                        StrInsert = StrInsert + "" & Val(.Items(RowIndex).SubItems(6).Text) & ","

                        StrColumn = StrColumn + "Projectcode,"
                        StrInsert = StrInsert + "1,"

                        StrColumn = StrColumn + "Rate,"
                        StrInsert = StrInsert + "" & Val(.Items(RowIndex).SubItems(7).Text) & ","

                        StrColumn = StrColumn + "GRate,"
                        StrInsert = StrInsert + "" & Val(.Items(RowIndex).SubItems(27).Text) & ","

                        StrColumn = StrColumn + "SRate,"
                        StrInsert = StrInsert + "" & Val(.Items(RowIndex).SubItems(28).Text) & ","

                        StrColumn = StrColumn + "CashCounterCode,"
                        StrInsert = StrInsert + AddTextParameter(cmd2, Trim(.Items(RowIndex).SubItems(8).Text)) & ","

                        StrColumn = StrColumn + "Branch,"
                        StrInsert = StrInsert + "" & Val(.Items(RowIndex).SubItems(9).Text) & ","

                        StrColumn = StrColumn + "Flag,"
                        StrInsert = StrInsert + AddTextParameter(cmd2, Trim(.Items(RowIndex).SubItems(10).Text)) & ","

                        If UCase(Trim(.Items(RowIndex).SubItems(10).Text)) <> "C" Then
                            StrColumn = StrColumn + "Chqdate,"
                            StrInsert = StrInsert + AddTextParameter(cmd2, Trim(.Items(RowIndex).SubItems(11).Text)) & ","
                        End If

                        StrColumn = StrColumn + "ChqNo,"
                        StrInsert = StrInsert + AddTextParameter(cmd2, Trim(.Items(RowIndex).SubItems(12).Text)) & ","

                        StrColumn = StrColumn + "CusCode,"
                        StrInsert = StrInsert + "" & Val(.Items(RowIndex).SubItems(14).Text) & ","

                        StrColumn = StrColumn + "TCusCode,"
                        StrInsert = StrInsert + "" & Val(.Items(RowIndex).SubItems(15).Text) & ","

                        StrColumn = StrColumn + "RecIss,"
                        StrInsert = StrInsert + "'I',"

                        If CellData = True Then
                            StrColumn = StrColumn + "ChitCollectorID,"
                            StrInsert = StrInsert + "" & Val(Mid(Trim(.Items(RowIndex).SubItems(17).Text), 1, InStr(Trim(.Items(RowIndex).SubItems(17).Text), "`") - 1)) & ","
                        End If

                        StrColumn = StrColumn + "RecIssNo,"
                        StrInsert = StrInsert + "" & Val(.Items(RowIndex).SubItems(18).Text) & ","

                        StrColumn = StrColumn + "RefNo,"
                        StrInsert = StrInsert + "" & Val(NewID) & ","

                        StrColumn = StrColumn + "YearControl,"
                        StrInsert = StrInsert + AddTextParameter(cmd2, Trim(CONYEAR)) & ","

                        StrColumn = StrColumn + "Node_Id,"
                        StrInsert = StrInsert + "'" & Trim(Node_ID) & "',"

                        StrColumn = StrColumn + "upstaff,"
                        StrInsert = StrInsert + "" & Val(lblUserCode.Text) & ","

                        StrColumn = StrColumn + "updated,"
                        StrInsert = StrInsert + "'" & Now.ToString("dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn + "uptime,"
                        StrInsert = StrInsert + "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                        StrColumn = StrColumn + "edi,"
                        StrInsert = StrInsert + "'N',"

                        StrColumn = StrColumn + "ManAutoLocal,"
                        StrInsert = StrInsert + "'A',"

                        StrColumn = StrColumn + "MachineDetails,"
                        StrInsert = StrInsert + AddTextParameter(cmd2, UCase(Trim(.Items(RowIndex).SubItems(20).Text))) & ","

                        StrColumn = StrColumn + "de,"
                        StrInsert = StrInsert + AddTextParameter(cmd2, Trim(.Items(RowIndex).SubItems(19).Text)) & ","

                        StrColumn = StrColumn + "MacTime,"
                        StrInsert = StrInsert + AddTextParameter(cmd2, UCase(Trim(.Items(RowIndex).SubItems(22).Text))) & ","

                        StrColumn = StrColumn + "AgentCode"
                        StrInsert = StrInsert + "" & Val(.Items(RowIndex).SubItems(21).Text) & ""

                        cmd2.CommandText = "insert into SavTran(" & StrColumn & ") values (" & StrInsert & ")"
                        cmd2.ExecuteNonQuery()

                        cmd2.Parameters.Clear()
                        ' The account's CellData flag in SavMaster is cleared for every posted
                        ' row, in both modes.
                        cmd2.CommandText = "update SavMaster set CellData='' where SavNo=" & AddTextParameter(cmd2, Trim(.Items(RowIndex).SubItems(1).Text))
                        cmd2.ExecuteNonQuery()

                        If CellData = True Then
                            cmd1.Parameters.Clear()
                            ' Marks the source SaveNew row as transferred, matching account,
                            ' receipt number, amount and Rno. The collect date is matched by
                            ' rendering it in style 106 with spaces replaced by slashes, which
                            ' gives the same dd/MMM/yyyy shape as the listed date.
                            cmd1.CommandText = "UpDate SaveNew Set Transfer='Y' where isnull(Transfer,'')<>'Y' and SavNo=" & AddTextParameter(cmd1, Trim(.Items(RowIndex).SubItems(1).Text)) & " and isnull(ReceiptNo,0)=" & Val(.Items(RowIndex).SubItems(18).Text) & " and REPLACE(CONVERT(VARCHAR(11), collectDATE, 106), ' ', '/')=" & AddTextParameter(cmd1, Trim(.Items(RowIndex).SubItems(16).Text)) & " and Amount =" & Val(.Items(RowIndex).SubItems(2).Text) & " and Rno=" & Val(Mid(Trim(.Items(RowIndex).SubItems(17).Text), InStr(Trim(.Items(RowIndex).SubItems(17).Text), "`") + 1))
                            cmd1.ExecuteNonQuery()
                        End If
                        ' An SMS is queued only when the trimmed mobile is 10 to 12 characters
                        ' long, so rows left with the blank placeholder send nothing.
                        If Len(Trim(.Items(RowIndex).SubItems(24).Text)) >= 10 And Len(Trim(.Items(RowIndex).SubItems(24).Text)) <= 12 Then
                            cmd2.Parameters.Clear()
                            StrColumn = "Message"
                            ' The message template depends on compcode. One list of codes gets a
                            ' text with the name cut to 20 characters that always shows both
                            ' weight and amount. A second list and all other codes get a text
                            ' showing the weight when it is non-zero and the amount otherwise; two
                            ' of the three templates end with a fixed signature.
                            If UCase(Trim(compcode)) = "SOLRERA" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Then
                                STRUPDATE = Trim(Mid(Trim(.Items(RowIndex).SubItems(23).Text), 1, 20)) & ", Thank u for payment of your Sav No:" & Trim(.Items(RowIndex).SubItems(1).Text) & " wt " & Format(Val(.Items(RowIndex).SubItems(3).Text), "0.000") & "g for Rs."
                                STRUPDATE = STRUPDATE & Format(Val(.Items(RowIndex).SubItems(2).Text), "0.00") & ",Rt No: " & Val(.Items(RowIndex).SubItems(18).Text) & ". By Lotus Gold House"
                            ElseIf UCase(Trim(compcode)) = "BRIROVEL12" Or UCase(Trim(compcode)) = "SRR93" Or UCase(Trim(compcode)) = "SRR51" Or UCase(Trim(compcode)) = "SRR52" Then

                                STRUPDATE = "Mr/Ms." & Trim(Mid(Trim(.Items(RowIndex).SubItems(23).Text), 1, 30)) & " Thanks For Your Savings Payment " & Trim(.Items(RowIndex).SubItems(1).Text) & " By "
                                If Val(.Items(RowIndex).SubItems(3).Text) <> 0 Then
                                    STRUPDATE = STRUPDATE & "Wt " & Format(Val(.Items(RowIndex).SubItems(3).Text), "0.000") & "Gm At ReceiptNo " & Val(.Items(RowIndex).SubItems(18).Text) & ". By Maple Gold House"
                                Else
                                    STRUPDATE = STRUPDATE & "Rs " & Format(Val(.Items(RowIndex).SubItems(2).Text), "0.00") & " At ReceiptNo " & Val(.Items(RowIndex).SubItems(18).Text) & ". By Maple Gold House"
                                End If
                            Else
                                STRUPDATE = "Mr/Ms." & Trim(Mid(Trim(.Items(RowIndex).SubItems(23).Text), 1, 30)) & " Thank You For Your Savings Payment For SavingsNo " & Trim(.Items(RowIndex).SubItems(1).Text) & " By "
                                If Val(.Items(RowIndex).SubItems(3).Text) <> 0 Then
                                    STRUPDATE = STRUPDATE & "Wt " & Format(Val(.Items(RowIndex).SubItems(3).Text), "0.000") & "Gm At ReceiptNo " & Val(.Items(RowIndex).SubItems(18).Text)
                                Else
                                    STRUPDATE = STRUPDATE & "Rs " & Format(Val(.Items(RowIndex).SubItems(2).Text), "0.00") & " At ReceiptNo " & Val(.Items(RowIndex).SubItems(18).Text)
                                End If
                            End If
                            ' The message text is passed as a parameter. The port and node come
                            ' from the form's text boxes, and the customer code from subitem 15.
                            STRUPDATE = AddTextParameter(cmd2, STRUPDATE)

                            StrColumn = StrColumn & ",INSERTDATE"
                            STRUPDATE = STRUPDATE & ",'" & Now.ToString("dd/MMM/yyyy") & "'"

                            StrColumn = StrColumn & ",INSERTTIME"
                            STRUPDATE = STRUPDATE & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"

                            StrColumn = StrColumn & ",SEND"
                            STRUPDATE = STRUPDATE & ",'N'"
                            StrColumn = StrColumn & ",PORTNO"
                            STRUPDATE = STRUPDATE & "," & AddTextParameter(cmd2, Trim(TxtPortNo.Text))
                            StrColumn = StrColumn & ",Node_Id"
                            STRUPDATE = STRUPDATE & "," & AddTextParameter(cmd2, Trim(TxtNodeNo.Text))
                            StrColumn = StrColumn & ",CUSCODE"
                            StrColumn = StrColumn & ",Mobile"
                            STRUPDATE = STRUPDATE & "," & Val(.Items(RowIndex).SubItems(15).Text)
                            STRUPDATE = STRUPDATE & "," & AddTextParameter(cmd2, Trim(.Items(RowIndex).SubItems(24).Text))

                            ' The SMS row is written with SEND 'N' through cmd2 inside Tr2, so it
                            ' is queued only if the batch commits.
                            cmd2.CommandText = "insert into " & MAINDB & ".Dbo.SMSTable(" & StrColumn & ") values (" & STRUPDATE & ")"
                            cmd2.ExecuteNonQuery()
                        End If

                    Next
                End With
                cmd2.Parameters.Clear()
                ' Releasing the flag and saving the last RefNo both run inside Tr2, so they take
                ' effect only on commit. On rollback the earlier Lok = 'Y' update is undone as
                ' well, which also frees the lock.
                cmd2.CommandText = "Update Bcontrol set Lok='N',RefNo=" & NewID
                cmd2.ExecuteNonQuery()
' Reached both by falling through after a successful batch and by the On Error jump. A non-empty
' Err.Description is what separates the failure case.
Err_SMSSend:
                If Trim(Err.Description) <> "" Then
                    If Cond = 1 Then
                        Tr2.Rollback()
                        Tr1.Rollback()
                    End If
                    LstAutoUpdate.Items.Add(Err.Description & "  " & Now)
                    LstAutoUpdate.Refresh()
                    ' The description is cleared so that a later batch in this loop does not
                    ' mistake the old error for its own.
                    Err.Description = ""
                Else
                    If Cond = 1 Then
                        ' Both transactions commit and the running totals grow by this batch's row
                        ' count and amount sum. Totals are left unchanged on rollback.
                        Tr2.Commit()
                        Tr1.Commit()
                        TxtAutoUpdatedNo.Text = Val(TxtAutoUpdatedNo.Text) + (AutoNo)
                        TxtAutoUpdatedAmt.Text = Val(TxtAutoUpdatedAmt.Text) + (Amount)
                        LblProcessing.Visible = True
                        LblProcessing.Text = "Processing Auto Update Nos: " & Val(TxtAutoUpdatedNo.Text) & "   Amount: " & Val(TxtAutoUpdatedAmt.Text)
                        LblProcessing.Refresh()

                    End If

                End If
                ' Resets Cond and closes both save connections whether the batch was committed or
                ' rolled back.
                Cond = 0
                If Not Con1 Is Nothing Then Con1.Close()
                CsCon.Close()
                cls()
                ' The list is left with a different column layout after saving. Each import pass
                ' rebuilds its own layout before adding rows.
                With LstView
                    .Items.Clear()
                    .Clear()
                    .Columns.Add("Nos", 35, HorizontalAlignment.Right)
                    .Columns.Add("Sav_No", 35, HorizontalAlignment.Right)
                    .Columns.Add("Amount", 45, HorizontalAlignment.Right)
                    .Columns.Add("Weight", 45, HorizontalAlignment.Right)
                    .Columns.Add("InsNo", 75, HorizontalAlignment.Right)
                    .Columns.Add("Remarks", 55, HorizontalAlignment.Right)
                    .Columns.Add("SchemeCode", 75, HorizontalAlignment.Right)
                    .Columns.Add("Rate", 45, HorizontalAlignment.Right)
                    .Columns.Add("Counter", 75, HorizontalAlignment.Right)
                    .Columns.Add("Branch", 100, HorizontalAlignment.Right)
                    .Columns.Add("PayType", 65, HorizontalAlignment.Right)
                    .Columns.Add("ChDDDate", 65, HorizontalAlignment.Right)
                    .Columns.Add("ChDDNo", 65, HorizontalAlignment.Right)
                    .Columns.Add("AcctCode", 65, HorizontalAlignment.Right)
                    .Columns.Add("Contra", 65, HorizontalAlignment.Right)
                    .Columns.Add("TCuscode", 65, HorizontalAlignment.Right)
                    .Columns.Add("MobileNo", 65, HorizontalAlignment.Right)
                    .Columns.Add("customerName", 65, HorizontalAlignment.Left)
                    .Columns.Add("BankCharges", 65, HorizontalAlignment.Right)
                    .Columns.Add("CreditCardAcCode", 65, HorizontalAlignment.Right)
                    .Columns.Add("RecNo", 65, HorizontalAlignment.Right)
                    .Columns.Add("MachineDetails", 65, HorizontalAlignment.Left)
                    .Columns.Add("AgentCode", 65, HorizontalAlignment.Right)
                    .Columns.Add("RecDate", 65, HorizontalAlignment.Right)
                    .Columns.Add("EmailID", 65, HorizontalAlignment.Right)
                End With
            End If
            If Con.State Then Con.Close()
            ' Only one company code, in cell mode, runs SavingsCellData after the batch.
            If UCase(Trim(compcode)) = "SOLRERA" And CellData = True Then
                SavingsCellData()
            End If
            ' Cell mode makes a single pass, while machine mode continues with the next path in
            ' Machine.Txt until it reaches the end of that file.
            If CellData = True Then Exit Do
        Loop
        ' The cell connection, if it was opened, is closed, and file 22 is closed through
        ' SKFileClose when the loop ends normally.
        If CellCon.State Then CellCon.Close()
        SKFileClose(22)
    End Sub

    Private Function AddTextParameter(ByVal Cmd As SqlCommand, ByVal Value As String) As String
        Dim Name As String = "@P" & Cmd.Parameters.Count
        Cmd.Parameters.AddWithValue(Name, Value)
        Return Name
    End Function

End Class
