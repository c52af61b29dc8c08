' Imports savings collection receipts into SavTran, taken either from a fixed-width hand-machine
' text file (.TXT or .TRN) or, for one company code, from the SaveNew table of a remote collection
' database. Accepted lines first pass duplicate and monthly-cap checks and are staged as LstView
' rows; the save step later reads those rows back by sub-item position, so the order of the
' SubItems.Add calls is a layout the inserts rely on. Each staged row is then written as a receipt
' and issue pair. This happens inside two transactions, one per connection, while the BControl Lok
' flag is held. Saving also clears the member's CellData mark, marks imported SaveNew rows as
' transferred and queues SMS rows. After commit, SavingsCellData sends master data back to the
' remote database.
Imports System.Data.SqlClient

Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every check before the list is built ends the handler with a message and no change to any
    ''' data. The file path and the cell-data path join at installcopy and share the whole save
    ''' section.
    ''' </summary>
    Private Sub cmdtxtfileimport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdtxtfileimport.Click
        Dim ConfigCon As New SqlConnection, CellCon As New SqlConnection, cellspath As String, Rs As SqlDataReader
        Dim SaveCon As New SqlConnection
        Dim Trans As SqlTransaction, Trans1 As SqlTransaction
        Dim cellConStr As String = "", tempcuscode As String = "", snono As String
        Dim TotAmount As Double = 0
        Dim BillNo As Long, BillNos As Long
        Dim InstallNos As Integer, SavSchemecode As Integer, Cnt As Integer, ci As Integer, RecordCount As Integer
        Dim RefNo As Double, TNo As Double, Restrict_CollectAmt As Double, Mcamount As Double, cltcuscode As Double
        Dim Days As Long, RNos As Long
        Dim BRs As SqlDataReader, TR1 As SqlDataReader
        Dim Dues_Date As Date, MonDate As Date
        Dim MainCommand As SqlCommand, Tran1Comand As SqlCommand
        Dim tempipass As String, tempfpass As String, YearControl As String, RetryStr As String
        Dim dtss As String, recno As String, cldt As String, Mcrecpt As String, SqlSqll As String
        Dim Chdel As Boolean
        Rs = Nothing : cellspath = ""
        cellspath = "" : cellspath = SKPARAMCONTROL("SAVINGSTEXTFILEAUTONODE", "ParamText")
        ' The node must match SAVINGSTEXTFILEAUTONODE or, failing that, SAVINGSTEXTFILEAUTONODE1.
        ' Both comparisons ignore case and surrounding spaces.
        If UCase(Trim(cellspath)) = UCase(Trim(Node_ID)) Then GoTo NextRec
        cellspath = ""
        cellspath = SKPARAMCONTROL("SAVINGSTEXTFILEAUTONODE1", "ParamText")
        If UCase(Trim(cellspath)) <> UCase(Trim(Node_ID)) Then
            MsgBox("Not Allowed Import File") : Exit Sub
        End If
NextRec:
        ' The counter code is the text after the first backtick and must be exactly 5 characters
        ' long. For example, "Main`CC001" gives "CC001". Without a backtick, InStr returns 0 and
        ' the whole text is checked.
        If Len(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) <> 5 Then
            MsgBox("Cash Counter Not Valid") : Exit Sub
        End If
        ' The branch is the number after the backtick, and it must be nonzero.
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) = 0 Then
            MsgBox("Branch Not Valid") : Exit Sub
        End If

        ' Both rates must be nonzero to start. In the file path, each accepted line later
        ' overwrites them with the rate for that line's own date.
        If Val(Me.TxtGRate.Text) = 0 Then
            MsgBox("Gold Rate Required") : Exit Sub
        End If

        If Val(Me.TxtSRate.Text) = 0 Then
            MsgBox("Silver Rate Required") : Exit Sub
        End If

        cellspath = "" : cellspath = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
        If Val(cellspath) = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Sub
        savCode = Val(cellspath)
        ' SAVCASHCODE falls back to CASHCODE. The code found here becomes the contra account for
        ' cash receipts, and SavBankcode becomes the contra account for every other payment mode.
        cellspath = "" : cellspath = SKPARAMCONTROL("SAVCASHCODE", "ParamLong")
        If Val(cellspath) = 0 Then cellspath = SKPARAMCONTROL("CASHCODE", "ParamLong")
        If Val(cellspath) = 0 Then MsgBox("Please Set CASHCODE in ParamControl") : Exit Sub
        CashCode = Val(cellspath)
        cellspath = "" : cellspath = SKPARAMCONTROL("SAVBANKCODE", "ParamLong")
        If Val(cellspath) = 0 Then MsgBox("Please Set SAVBANKCODE in ParamControl") : Exit Sub
        SavBankcode = Val(cellspath)
        Me.TxtAutoUpdatedNo.Text = "" : Me.TxtAutoUpdatedAmt.Text = "" : CellData = False
        ' Answering Yes shows the auto-update panel, starts SKTimer and returns without importing
        ' anything. Answering No stops the timer and continues with a manual import.
        If MsgBox("Auto Update", vbYesNo) = vbYes Then
            If UCase(Trim(compcode)) = "SOLRERA" Then
                If MsgBox("CellPhone Data Restore", vbYesNo + vbDefaultButton2) = vbYes Then CellData = True
            End If
            Me.PanelAutoUpdate.Visible = True : Me.LstAutoUpdate.Items.Clear() : Me.LstAutoUpdate.Refresh()
            Me.SKTimer.Enabled = True : Exit Sub
        End If
        Me.SKTimer.Enabled = False
        MsgBox("Please Stop Auto Update Or Check Auto Update")
        ' These columns only give the rows headers. The save step reads values by sub-item index,
        ' so a column added or moved here does not shift the data.
        With Me.LstView
            .Items.Clear() : .Clear()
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

        CellData = False

        ' For this company code, the user can restore from the remote database instead of a file.
        ' Its connection string comes from MainStr with the server, database, user and password
        ' parts replaced, and any part missing from MainStr stays unchanged. Choosing this skips
        ' the file entirely.
        If UCase(Trim(compcode)) = "SOLRERA" Then
            If MsgBox("CellPhone Data Restore", vbYesNo + vbDefaultButton2) = vbYes Then
                cellspath = MainStr
                cellspath = Replace(cellspath, Trim(server), "cellserver.example")
                cellspath = Replace(cellspath, compcode & "MAIN", "chit_data")
                cellspath = Replace(cellspath, "=sa;", "=chit_user;")
                cellspath = Replace(cellspath, Trim(pass), "YOUR_CELL_DB_PASSWORD")
                cellConStr = cellspath
                If CellCon.State <> ConnectionState.Closed Then CellCon.Close()
                CellCon.ConnectionString = cellspath
                CellCon.Open()
                CellData = True
                GoTo installcopy
            End If
        End If
        ' A cancelled dialog leaves FileName empty, which stops here.
        Me.SKOpenFileDialog.ShowDialog() : cellspath = Me.SKOpenFileDialog.FileName
        If Trim(cellspath) = "" Then MsgBox("Invalid File") : Exit Sub

        ' Only the last four characters are checked, ignoring case. For example, "day1.trn" gives
        ' ".TRN" and is accepted.
        If UCase(Trim(Mid(Trim(cellspath), Len(Trim(cellspath)) - 3, 4))) <> ".TXT" And UCase(Trim(Mid(Trim(cellspath), Len(Trim(cellspath)) - 3, 4))) <> ".TRN" Then MsgBox("Invalid File") : Exit Sub
        savPath = Trim(cellspath)
        If MsgBox("Do You Want Confirm Restore Text file To System", vbYesNo + vbDefaultButton2, "SK Alert") <> vbYes Then Exit Sub
        tempcuscode = "" : cellspath = ""
' Trap resumes here after an error the user chooses to continue from. The counters are reset and
' SavTranMac is emptied so the file is read again from the start.
Again:
        R = 0 : TotAmount = 0 : BillNos = 0
        ' SavTranMac holds the key of every line taken in this pass, so a repeated line later in
        ' the same file is skipped.
        SKCREATE("Truncate Table SavTranMac", TranCon)
        With Me.LstView
            ' Lines are read one at a time. Every field position below counts from 1 in the
            ' trimmed line.
            FileOpen(1, savPath, OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
            RNos = 0 : RecordCount = 0
            While Not EOF(1)
                RecordCount = RecordCount + 1 : snono = "" : Chdel = False
                RNos = RNos + 1
                ap = LineInput(1)
                snono = ap
                ' In a .TRN file, the first line is skipped. RecordCount still counts it.
                If UCase(Trim(Mid(Trim(savPath), Len(Trim(savPath)) - 3, 4))) = ".TRN" And RecordCount = 1 Then Continue While
                If UCase(Trim(Mid(Trim(savPath), Len(Trim(savPath)) - 3, 4))) = ".TRN" Then
                    ' The receipt number sits in different columns for the two layouts: characters
                    ' 62 to 69 for .TRN and 60 to 69 for .TXT.
                    recno = Val(Trim(Mid(Trim(snono), 62, 8)))
                Else
                    recno = Val(Trim(Mid(Trim(snono), 60, 10)))
                End If
                ' Fixed layout: account text 16 to 31, amount 32 to 41, receipt date 42 to 51,
                ' machine receipt time 52 to 59, pay mode 70, cheque number 71 to 76, cheque date
                ' 77 to 86, and a status flag at 103.
                cldt = Trim(Mid(Trim(snono), 16, 16))
                Mcamount = Val(Trim(Mid(Trim(snono), 32, 10)))
                ModePay = UCase(Trim(Mid(Trim(snono), 70, 1)))
                HandChequeNo = UCase(Trim(Mid(Trim(snono), 71, 6)))
                HandChequeDate = ""
                ' The cheque date is optional: when SKDateMachineNew rejects the text,
                ' HandChequeDate stays empty. The receipt date, by contrast, is required.
                If (SKDateMachineNew(Trim(Mid(Trim(snono), 77, 10)))) Then
                    HandChequeDate = Format(chkdate, "dd/MMM/yyyy")
                End If
                If (SKDateMachineNew(Trim(Mid(Trim(snono), 42, 10)))) Then
                    dtss = Format(chkdate, "dd/MMM/yyyy")
                Else
                    ' One bad receipt date ends the whole import. No data has been saved at this
                    ' point.
                    MsgBox("Invalid Date    " + ap) : FileClose(1) : Exit Sub
                End If

                Mcrecpt = Trim(Mid(Trim(snono), 52, 8))
                ' Any character at position 103 other than N, including a blank, skips the line.
                If UCase(Trim(Mid(Trim(snono), 103, 1))) <> "N" Then Chdel = True
                If Chdel = True Then Continue While
                tempcuscode = ""
                ' The account number is rebuilt from the account text. The part before the first
                ' dot becomes a number, up to four characters after it become a second number, and
                ' the rest from six past the dot becomes the suffix. For example, "12.0003.7"
                ' gives "12/3-7". A zero or empty suffix leaves "12/3-", and the dangling dash is
                ' removed below.
                cellspath = Trim(
                CStr(Val(Trim(Mid(Trim(cldt), 1, InStr(Trim(cldt), ".") - 1))) & "/" &
                      Val(Trim(Mid(Trim(cldt), InStr(Trim(cldt), ".") + 1, 4))) & "-" &
                      IIf(Val(Trim(Mid(Trim(cldt), InStr(Trim(cldt), ".") + 6))) = 0, "", Val(Trim(Mid(Trim(cldt), InStr(Trim(cldt), ".") + 6))))))
                If Mid(Trim(cellspath), Len(Trim(cellspath)), 1) = "-" Then
                    cellspath = Mid(Trim(cellspath), 1, Len(Trim(cellspath)) - 1)
                Else
                    cellspath = Trim(cellspath)
                End If
                ' A line that is already stored in SavTran is skipped. A match needs the same
                ' savings account code, account, amount, date, machine time and receipt number,
                ' and a deleted row does not count.
                Rs = SKDATA("select * from SavTran where Cuscode=" & savCode & " and Savno='" & SqlText(Trim(cellspath)) & "' and isnull(de,'')<>'Y' and Amount=" & Val(Mcamount) & " and RecDate='" & SqlText(Trim(dtss)) & "' and mactime='" & SqlText(Trim(Mcrecpt)) & "' and RecIssNo=" & Val(recno), TranCon)
                If Rs.Read = False Then
                    ' If the line is not in SavTran, the same key is looked up among the lines
                    ' already taken from this file.
                    Rs = SKDATA("select * from SavTranMac where Savno='" & SqlText(Trim(cellspath)) & "' and Amount=" & Val(Mcamount) & " and RecDate='" & SqlText(Trim(dtss)) & "' and mactime='" & SqlText(Trim(Mcrecpt)) & "' and RecIssNo=" & Val(recno), TranCon)
                Else
                    Continue While
                End If
                If Rs.Read = False Then
                    ' The monthly cap only applies when the amount is positive, the account
                    ' exists, RestrictAmount is not N, SAVINGSAMTRESTRICTVALUE is positive and
                    ' SAVINGSAMTRESTRICTDAYS is positive. If any of these fails, the line is
                    ' accepted without a cap check.
                    RestrictAmountTF = True
                    If Val(Mcamount) > 0 Then
                        Rs = SKDATA("select * from savmaster S where savno='" & Trim(cellspath) & "'", TranCon)
                        If Rs.Read = True Then
                            If UCase(Trim(Rs.Item("RestrictAmount") & "")) = "N" Then RestrictAmountTF = False
                            JoinDate = Format(Rs.Item("JDate"), "dd/MMM/yyyy")
                            SavSchemecode = Val(Rs.Item("schemecode"))
                            Restrict_CollectAmt = SKPARAMCONTROL("SAVINGSAMTRESTRICTVALUE", "ParamDouble")
                            If Val(Restrict_CollectAmt) > 0 And RestrictAmountTF = True Then
                                Days = SKPARAMCONTROL("SAVINGSAMTRESTRICTDAYS", "ParamLong")
                                If Val(Days) > 0 Then
                                    SqlSqll = SKPARAMCONTROL("SAVINGSAMTRESTRICTDATE", "ParamDate")
                                    ' With no restrict date set, the join date itself is used, so
                                    ' the test below passes and every account is capped.
                                    If Trim(SqlSqll) <> "" Then
                                        Dues_Date = SKPARAMCONTROL("SAVINGSAMTRESTRICTDATE", "ParamDate")
                                    Else
                                        Dues_Date = JoinDate
                                    End If
                                    If JoinDate >= Dues_Date Then
                                        ' The cap window is the calendar month of the receipt
                                        ' date, from the 1st to the day before the next month's
                                        ' 1st.
                                        Dues_Date = CDate(dtss) : JoinDate = CDate("01/" & Format(Dues_Date, "MMM") & "/" & Format(Dues_Date, "yyyy"))
                                        MonDate = DateAdd(DateInterval.Month, 1, JoinDate)
                                        MonDate = DateAdd(DateInterval.Day, -1, MonDate)
                                        ' SELECT INTO creates this table, so it is cleared first.
                                        ' It receives the account's rows from both savtran and
                                        ' savtranl.
                                        SKCLEAR("SKSavTran" & Node_ID, RepTranCon)
                                        SqlSqll = "select * INTO  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " from savtran where  isnull(de,'')<>'Y' and savno='" & Trim(cellspath) & "' and schemecode=" & Val(SavSchemecode) & _
                                        " union all select * from savtranl where  isnull(de,'')<>'Y' and savno='" & Trim(cellspath) & "' and schemecode=" & Val(SavSchemecode) & ""
                                        SKCREATE(SqlSqll, TranCon)
                                        ' Rows already listed from this file for the same account and month
                                        ' count towards the cap.
                                        Dim ListedAmt As Double = 0
                                        For Each CapItem As ListViewItem In .Items
                                            If CapItem.SubItems(1).Text = UCase(Trim(cellspath)) AndAlso CDate(CapItem.SubItems(16).Text) >= JoinDate AndAlso CDate(CapItem.SubItems(16).Text) <= MonDate Then ListedAmt = ListedAmt + Val(CapItem.SubItems(2).Text)
                                        Next
                                        ' Stored amount, plus lines already listed, plus this line
                                        ' must not exceed the cap. For example, with a cap of
                                        ' 5000, 3000 stored and 1500 listed, a line of 600 gives
                                        ' 5100 and is skipped, while a line of 500 gives exactly
                                        ' 5000 and is kept.
                                        Rs = SKDATA("select isnull(sum(isnull(Amount,0)),0) Amount,isnull(sum(isnull(Weight,0)),0) Weight,isnull(count(*),0) NoIns from  " & RepTranDB & ".Dbo.SKSavTran" & Node_ID & " where Cuscode=" & savCode & " and savno='" & Trim(cellspath) & "' and schemecode=" & Val(SavSchemecode) & _
                                        " and Recdate between '" & Format(JoinDate, "dd/MMM/yyyy") & "' and '" & Format(MonDate, "dd/MMM/yyyy") & "' ", TranCon)
                                        If Rs.Read = True Then
                                            If Val(Rs.Item("Amount") & "") + ListedAmt + Val(Mcamount) > Val(Restrict_CollectAmt) Then
                                                Continue While
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The key is recorded before the rates are looked up, so a line that then
                    ' fails on rates is already marked as taken.
                    SKCREATE("Insert Into SavTranMac values('" & SqlText(Trim(dtss)) & "','" & SqlText(Trim(cellspath)) & "'," & Val(Mcamount) & "," & Val(recno) & ",'" & SqlText(Trim(Mcrecpt)) & "')", TranCon)
                    ' Rates are looked up per line for its receipt date and machine time. A zero
                    ' rate for either metal stops the whole import, so nothing is saved.
                    TxtGRate.Text = Machinebullion(CDate(Trim(dtss)), Val(SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G", Trim(Mcrecpt))
                    If Val(TxtGRate.Text) = 0 Then
                        MsgBox("Gold Rate not Found This Date " & Trim(dtss))
                        FileClose(2) : FileClose(1)
                        Exit Sub
                    End If
                    TxtSRate.Text = Machinebullion(CDate(Trim(dtss)), Val(SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S", Trim(Mcrecpt))
                    If Val(TxtSRate.Text) = 0 Then
                        MsgBox("Silver Rate not Found This Date " & Trim(dtss))
                        FileClose(2) : FileClose(1)
                        Exit Sub
                    End If
                    ' No_Ins counts the account's live instalments across SavTran and SavTranL.
                    ' When the account is not found, the defaults assigned next are used:
                    ' instalment 1, scheme 2 and cash type C.
                    Rs = SKDATA("select (Select AgentName from " & MAINDB & ".dbo.AgentMaster where Agentcode=s.agentcode) AgentName,*,(select isnull(count(*),0) from SavTran where Cuscode=" & savCode & " and Savno='" & Trim(cellspath) & "' and isnull(de,'')<>'Y')+(select isnull(count(*),0) from SavTranL where Cuscode=" & savCode & " and Savno='" & Trim(cellspath) & "' and isnull(de,'')<>'Y')  No_Ins from savmaster S where savno='" & Trim(cellspath) & "'", TranCon)
                    InstallNos = 1 : SavSchemecode = 2 : tempipass = "C" : tempfpass = "" : cltcuscode = 0 : tcuscode = 0
                    If Rs.Read Then
                        If Rs.Item("No_Ins") IsNot DBNull.Value Then InstallNos = Val(Rs.Item("No_Ins")) + 1
                        If Rs.Item("CusCode") IsNot DBNull.Value Then tcuscode = Val((Rs.Item("CusCode")))
                        If Rs.Item("schemeCode") IsNot DBNull.Value Then SavSchemecode = Val(Rs.Item("schemecode"))
                        If Rs.Item("WeightCash") IsNot DBNull.Value Then tempipass = Trim(Rs.Item("WeightCash"))
                        If Rs.Item("Metal") IsNot DBNull.Value Then tempfpass = Trim(Rs.Item("Metal"))
                        If Rs.Item("AgentName") IsNot DBNull.Value Then tempcuscode = Trim(Rs.Item("AgentName"))
                        If Rs.Item("AgentCode") IsNot DBNull.Value Then cltcuscode = Trim(Rs.Item("AgentCode"))
                    End If
                    ' Rows already listed from this file for the same account take the
                    ' instalment numbers before this one.
                    For Each InsItem As ListViewItem In .Items
                        ' Each row already listed for the same account moves the instalment number
                        ' up by one. For example, 4 stored instalments and 2 listed rows give
                        ' instalment 7.
                        If InsItem.SubItems(1).Text = UCase(Trim(cellspath)) Then InstallNos = InstallNos + 1
                    Next
                    .Items.Add(CStr(.Items.Count + 1))
                    .Items(.Items.Count - 1).SubItems.Add(CStr(0)).Text = UCase(Trim(cellspath))
                    .Items(.Items.Count - 1).SubItems.Add(CStr(1)).Text = Format(Val(Mcamount), "0.00")
                    ' Weight is only computed for weight-type (W) schemes: the amount divided by
                    ' the gold rate for metal G, otherwise by the silver rate. For example, 6000
                    ' at a rate of 6000 gives 1.000. Other scheme types store a weight of 0.
                    If UCase(Trim(tempipass)) = "W" Then
                        If UCase(Trim(tempfpass)) = "G" Then
                            .Items(.Items.Count - 1).SubItems.Add(CStr(2)).Text = Format(Val(Val(Mcamount) / Val(TxtGRate.Text)), "0.000")
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(CStr(2)).Text = Format(Val(Val(Mcamount) / Val(TxtSRate.Text)), "0.000")
                        End If
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(CStr(2)).Text = CStr(0)
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(CStr(3)).Text = CStr(Val(InstallNos))
                    .Items(.Items.Count - 1).SubItems.Add(CStr(4)).Text = "HAND MACHINE"
                    .Items(.Items.Count - 1).SubItems.Add(CStr(5)).Text = CStr(Val(SavSchemecode))
                    If UCase(Trim(tempipass)) = "W" Then
                        If UCase(Trim(tempfpass)) = "G" Then
                            .Items(.Items.Count - 1).SubItems.Add(CStr(6)).Text = Format(Val(TxtGRate.Text), "0.00")
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(CStr(6)).Text = Format(Val(TxtSRate.Text), "0.00")
                        End If
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(CStr(6)).Text = CStr(0)
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(CStr(7)).Text = Trim(Mid(Me.CboCashCounter.Text, InStr(Trim(Me.CboCashCounter.Text), "`") + 1))
                    .Items(.Items.Count - 1).SubItems.Add(CStr(8)).Text = CStr(Val(Mid(Me.CboBranch.Text, InStr(Trim(Me.CboBranch.Text), "`") + 1)))
                    ' A blank pay mode or C counts as cash: no cheque fields, and CashCode as
                    ' contra. Any other letter keeps the cheque date and number and uses
                    ' SavBankcode.
                    If Trim(ModePay) = "" Or UCase(Trim(ModePay)) = "C" Then
                        .Items(.Items.Count - 1).SubItems.Add(CStr(9)).Text = "C"
                        .Items(.Items.Count - 1).SubItems.Add(CStr(10)).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(CStr(11)).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(CStr(12)).Text = Val(savCode)
                        .Items(.Items.Count - 1).SubItems.Add(CStr(13)).Text = Val(CashCode)
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(CStr(9)).Text = UCase(Trim(ModePay))
                        If Trim(HandChequeDate) <> "" Then
                            .Items(.Items.Count - 1).SubItems.Add(CStr(10)).Text = Trim(HandChequeDate)
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(CStr(10)).Text = ""
                        End If
                        .Items(.Items.Count - 1).SubItems.Add(CStr(11)).Text = UCase(Trim(HandChequeNo))
                        .Items(.Items.Count - 1).SubItems.Add(CStr(12)).Text = Val(savCode)
                        .Items(.Items.Count - 1).SubItems.Add(CStr(13)).Text = Val(SavBankcode)
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(CStr(14)).Text = Val(tcuscode)
                    .Items(.Items.Count - 1).SubItems.Add(CStr(15)).Text = Trim(dtss)
                    .Items(.Items.Count - 1).SubItems.Add(CStr(16)).Text = Trim(tempcuscode)
                    .Items(.Items.Count - 1).SubItems.Add(CStr(17)).Text = CStr(Val(Trim(recno)))
                    .Items(.Items.Count - 1).SubItems.Add(CStr(18)).Text = "N"

                    ' When the account has no agent name, "HAND MACHINE" is stored instead. The
                    ' message at the end shows this value from the last row.
                    If UCase(Trim(tempcuscode)) = "" Then tempcuscode = "HAND MACHINE"
                    .Items(.Items.Count - 1).SubItems.Add(CStr(19)).Text = UCase(Trim(tempcuscode))
                    .Items(.Items.Count - 1).SubItems.Add(CStr(20)).Text = CStr(Val((cltcuscode)))
                    .Items(.Items.Count - 1).SubItems.Add(CStr(21)).Text = Trim(Mcrecpt)
                    .Items(.Items.Count - 1).SubItems.Add(CStr(22)).Text = " "
                    .Items(.Items.Count - 1).SubItems.Add(CStr(23)).Text = " "
                    .Items(.Items.Count - 1).SubItems.Add(CStr(24)).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(CStr(25)).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(CStr(26)).Text = Format(Val(TxtGRate.Text), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(CStr(27)).Text = Format(Val(TxtSRate.Text), "0.00")
                    ' Name and mobile are only filled for customers whose sms flag is not N. For
                    ' other customers, the mobile stays a single space, which fails the SMS length
                    ' test at save time.
                    RsCus = SKDATA("select * from Customer with (nolock) where cuscode=" & Val(tcuscode) & " and isnull(sms,'')<>'N'", MainCon)
                    While RsCus.Read
                        .Items(.Items.Count - 1).SubItems(23).Text = Trim(IIf(RsCus.Item("cusname") & "" = "", "", RsCus.Item("cusname")))
                        .Items(.Items.Count - 1).SubItems(24).Text = Trim(IIf(RsCus.Item("cell") & "" = "", "", RsCus.Item("cell")))
                    End While
                    cellspath = "" : R = R + 1
                End If
            End While : FileClose(1)
        End With
' Cell-data rows come from SaveNew entries that have an account number and are not yet
' transferred, in Rno order. The agent name is taken from SAVNEWLOGIN by introducer code.
installcopy:
        If CellData = True Then
            With Me.LstView
                R = 0
                Rs = SKDATA("Select (select Top 1 User_Name from SAVNEWLOGIN where UserId=S.introducercode) AgentName,* from SaveNew S where  isnull(SavNo,'')<>'' and isnull(Transfer,'')<>'Y' and isnull(SavNo,'')<>'' Order By Rno", CellCon)
                While Rs.Read
                    .Items.Add(CStr(.Items.Count + 1))
                    .Items(.Items.Count - 1).SubItems.Add(CStr(0)).Text = UCase(Trim(Rs.Item("SavNo") & ""))
                    .Items(.Items.Count - 1).SubItems.Add(CStr(1)).Text = Format(Val(Rs.Item("Amount") & ""), "0.00")
                    .Items(.Items.Count - 1).SubItems.Add(CStr(2)).Text = Format(Val(Rs.Item("Weight") & ""), "0.000")
                    .Items(.Items.Count - 1).SubItems.Add(CStr(3)).Text = CStr(Val(Rs.Item("Installment") & ""))
                    .Items(.Items.Count - 1).SubItems.Add(CStr(4)).Text = "CELL DATA"
                    .Items(.Items.Count - 1).SubItems.Add(CStr(5)).Text = CStr(Val(Rs.Item("SchemeCode") & ""))
                    .Items(.Items.Count - 1).SubItems.Add(CStr(6)).Text = CStr(Val(Rs.Item("Rate") & ""))
                    .Items(.Items.Count - 1).SubItems.Add(CStr(7)).Text = Trim(Mid(Me.CboCashCounter.Text, InStr(Trim(Me.CboCashCounter.Text), "`") + 1))
                    ' The branch is the number after the dash in the account number. For example,
                    ' "12/3-7" gives 7.
                    .Items(.Items.Count - 1).SubItems.Add(CStr(8)).Text = CStr(Val(Mid(Trim(Rs.Item("SavNo") & ""), InStr(Trim(Rs.Item("Savno") & ""), "-") + 1)))

                    ModePay = Trim(Rs.Item("collecttype") & "")
                    ' A collect type of 0 or C counts as cash.
                    If Trim(ModePay) = "0" Or UCase(Trim(ModePay)) = "C" Then
                        .Items(.Items.Count - 1).SubItems.Add(CStr(9)).Text = "C"
                        .Items(.Items.Count - 1).SubItems.Add(CStr(10)).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(CStr(11)).Text = ""
                        .Items(.Items.Count - 1).SubItems.Add(CStr(12)).Text = Val(savCode)
                        .Items(.Items.Count - 1).SubItems.Add(CStr(13)).Text = Val(CashCode)
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(CStr(9)).Text = UCase(Trim(ModePay))
                        If Trim(Rs.Item("ChequeDate") & "") <> "" Then
                            .Items(.Items.Count - 1).SubItems.Add(CStr(10)).Text = Format(Rs.Item("ChequeDate"), "dd/MMM/yyyy")
                        Else
                            .Items(.Items.Count - 1).SubItems.Add(CStr(10)).Text = ""
                        End If
                        .Items(.Items.Count - 1).SubItems.Add(CStr(11)).Text = UCase(Trim(Rs.Item("ChequeNo") & ""))
                        .Items(.Items.Count - 1).SubItems.Add(CStr(12)).Text = Val(savCode)
                        .Items(.Items.Count - 1).SubItems.Add(CStr(13)).Text = Val(SavBankcode)
                    End If
                    .Items(.Items.Count - 1).SubItems.Add(CStr(14)).Text = Val((Rs.Item("customercode") & ""))
                    .Items(.Items.Count - 1).SubItems.Add(CStr(15)).Text = Format(Rs.Item("collectDate"), "dd/MMM/yyyy")
                    ' Collector ID and Rno are joined with a backtick in one sub-item. The save
                    ' step splits them: the part before the backtick fills ChitCollectorID, and
                    ' the part after it selects the SaveNew row to mark as transferred.
                    tempcuscode = Val(Trim(Rs.Item("chitcollectorID") & "")) & "`" & Val(Trim(Rs.Item("Rno") & ""))
                    .Items(.Items.Count - 1).SubItems.Add(CStr(16)).Text = Trim(tempcuscode)
                    .Items(.Items.Count - 1).SubItems.Add(CStr(17)).Text = CStr(Val(Trim(Rs.Item("receiptno") & "")))
                    .Items(.Items.Count - 1).SubItems.Add(CStr(18)).Text = "N"
                    tempcuscode = UCase(Trim(Rs.Item("AgentName") & ""))
                    If UCase(Trim(tempcuscode)) = "" Then tempcuscode = "CELL DATA"
                    .Items(.Items.Count - 1).SubItems.Add(CStr(19)).Text = UCase(Trim(tempcuscode))
                    .Items(.Items.Count - 1).SubItems.Add(CStr(20)).Text = CStr(Val((Rs.Item("introducercode") & "")))
                    .Items(.Items.Count - 1).SubItems.Add(CStr(21)).Text = Format(Rs.Item("collecttime"), "HH:mm:ss")
                    .Items(.Items.Count - 1).SubItems.Add(CStr(22)).Text = " "
                    .Items(.Items.Count - 1).SubItems.Add(CStr(23)).Text = " "
                    ' The name comes from SaveNew. The mobile is only taken from Customer when sms
                    ' is not N.
                    .Items(.Items.Count - 1).SubItems(23).Text = Trim(Rs.Item("cusname") & "")
                    RsCus = SKDATA("select * from Customer with (nolock) where cuscode=" & Val(Rs.Item("customercode") & "") & " and isnull(sms,'')<>'N'", MainCon)
                    While RsCus.Read
                        .Items(.Items.Count - 1).SubItems(24).Text = Trim(RsCus.Item("cell") & "")
                    End While
                    ' Cell-data rows carry gold and silver rates of 0.
                    .Items(.Items.Count - 1).SubItems.Add(CStr(24)).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(CStr(25)).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(CStr(26)).Text = CStr(0)
                    .Items(.Items.Count - 1).SubItems.Add(CStr(27)).Text = CStr(0)
                    cellspath = "" : R = R + 1
                End While
            End With
        End If
        ' R counts rows added to the list. With nothing to import, the cell-data path still runs
        ' SavingsCellData so master data reaches the remote database.
        If R = 0 Then
            If UCase(Trim(compcode)) = "SOLRERA" And CellData = True Then
                SavingsCellData()
            End If
            MsgBox("No Records Found") : Exit Sub
        End If
        ' Any error from here on jumps to Trap. cond stays 0 until the transactions exist, so Trap
        ' knows whether there is anything to roll back.
        cond = 0 : On Error GoTo Trap

        ' SaveCon goes to the remote database for cell data and to the main database otherwise.
        ' ConfigCon opens TranStr and carries every SavTran, SavMaster, BControl and SMS write.
        If CellData = True Then
            SaveCon = New SqlConnection(cellConStr)
        Else
            SaveCon = New SqlConnection(MainStr)
        End If
        ConfigCon = New SqlConnection(TranStr)
        SaveCon.Open() : ConfigCon.Open()
        BillNo = 0 : RefNo = 0 : YearControl = ""
        BRs = SKDATA("Select * from BControl", TranCon)
        If BRs.Read() = True Then
            YearControl = IIf(BRs.Item("YearControl") & "" = "", "", BRs.Item("YearControl"))
        End If
        If BRs.IsClosed = False Then BRs.Close()
        ' These queries return no rows. They only bind each command to its connection so it can be
        ' reused with the transactions attached.
        MainCommand = New SqlCommand("Select * from sysobjects where 1=2", SaveCon)
        BRs = MainCommand.ExecuteReader
        If BRs.IsClosed = False Then BRs.Close()
        Tran1Comand = New SqlCommand("Select * from sysobjects where 1=2", ConfigCon)
        TR1 = Tran1Comand.ExecuteReader
        If TR1.IsClosed = False Then TR1.Close()
        Cnt = 0
        ' Polls until BControl's Lok flag is not Y. After 1000 failed polls, the user is asked
        ' whether to retry. Cnt is not reset, so every later failed poll asks again.
        While (1)
            BRs = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
            If BRs.Read() = True Then
                YearControl = IIf(BRs.Item("YearControl") & "" = "", "", BRs.Item("YearControl"))
                If BRs.IsClosed = False Then BRs.Close()
                Exit While
            End If
            If BRs.IsClosed = False Then BRs.Close()
            Cnt = Cnt + 1 : If Cnt >= 1000 Then
                RetryStr = CStr(MsgBox("Another Processing Going Do You Want Retry", vbQuestion + vbYesNo, "Support Team"))
                If Val(RetryStr) <> vbYes Then
                    MsgBox("Sorry this Record Not Save") : SaveCon.Close() : ConfigCon.Close() : CellCon.Close() : Exit Sub
                Else
                    Continue While
                End If
            End If
        End While
        'Begin Tran
        Trans = SaveCon.BeginTransaction
        ' Two separate transactions, one per connection. Trap commits or rolls back both.
        Trans1 = ConfigCon.BeginTransaction
        cond = 1
        MainCommand.Transaction = Trans : Tran1Comand.Transaction = Trans1
        ' Lok is set inside Trans1, so other runs wait at the poll above. A rollback clears the
        ' flag again.
        Tran1Comand.CommandText = "Update Bcontrol set Lok='Y'" : Tran1Comand.ExecuteNonQuery()
        ' RefNo is read again once the lock is held.
        Tran1Comand.CommandText = "Select RefNo from BControl" : RefNo = Val(Tran1Comand.ExecuteScalar() & "")
        ' This no-op update writes to every SaveNew row inside Trans, so SQL Server holds its
        ' locks on those rows until commit or rollback.
        If CellData = True Then
            MainCommand.CommandText = "Update SaveNew set Transfer=Transfer"
            MainCommand.ExecuteNonQuery()
        End If
        TNo = RefNo + 1
        BillNos = 0 : ci = 0
        With Me.LstView
            For ci = 0 To .Items.Count - 1
                ' RefNo goes up by one per row, and each row's receipt and issue records share it.
                ' For example, a stored RefNo of 100 and three rows give 101, 102 and 103, and 103
                ' is written back at the end.
                BillNos = BillNos + 1 : TotAmount = TotAmount + Val(.Items(ci).SubItems(2).Text) : RefNo += 1
                ' Receipt record R, with CusCode set to the savings account code from sub-item 13.
                StrColumn = "SavNo," : StrInsert = "'" & SqlText(Trim(.Items(ci).SubItems(1).Text)) & "',"
                StrColumn = StrColumn & "RecDate," : StrInsert = StrInsert & "'" & Trim(.Items(ci).SubItems(16).Text) & "',"
                StrColumn = StrColumn & "Amount," : StrInsert = StrInsert & Format(Val(.Items(ci).SubItems(2).Text), "0.00") & ","
                StrColumn = StrColumn & "Weight," : StrInsert = StrInsert & Format(Val(.Items(ci).SubItems(3).Text), "0.000") & ","
                StrColumn = StrColumn & "No_Ins," : StrInsert = StrInsert & Format(Val(.Items(ci).SubItems(4).Text), "0") & ","
                StrColumn = StrColumn & "Remarks," : StrInsert = StrInsert & "'" & Trim(.Items(ci).SubItems(5).Text) & "',"
                StrColumn = StrColumn & "Schemecode," : StrInsert = StrInsert & Val(.Items(ci).SubItems(6).Text) & ","
                StrColumn = StrColumn & "Projectcode," : StrInsert = StrInsert & "1,"
                StrColumn = StrColumn & "Rate," : StrInsert = StrInsert & Val(.Items(ci).SubItems(7).Text) & ","
                StrColumn = StrColumn & "GRate," : StrInsert = StrInsert & Val(.Items(ci).SubItems(27).Text) & ","
                StrColumn = StrColumn & "SRate," : StrInsert = StrInsert & Val(.Items(ci).SubItems(28).Text) & ","
                StrColumn = StrColumn & "CashCounterCode," : StrInsert = StrInsert & "'" & Trim(.Items(ci).SubItems(8).Text) & "',"
                StrColumn = StrColumn & "Branch," : StrInsert = StrInsert & Val(.Items(ci).SubItems(9).Text) & ","
                StrColumn = StrColumn & "Flag," : StrInsert = StrInsert & "'" & Trim(.Items(ci).SubItems(10).Text) & "',"
                If UCase(Trim(.Items(ci).SubItems(10).Text)) <> "C" Then
                    StrColumn = StrColumn & "Chqdate," : StrInsert = StrInsert & "'" & Trim(.Items(ci).SubItems(11).Text) & "',"
                End If
                StrColumn = StrColumn & "ChqNo," : StrInsert = StrInsert & "'" & Trim(.Items(ci).SubItems(12).Text) & "',"
                StrColumn = StrColumn & "CusCode," : StrInsert = StrInsert & Val(.Items(ci).SubItems(13).Text) & ","
                StrColumn = StrColumn & "TCusCode," : StrInsert = StrInsert & Val(.Items(ci).SubItems(15).Text) & ","
                StrColumn = StrColumn & "RecIss," : StrInsert = StrInsert & "'R',"
                If CellData = True Then
                    ' The collector ID is the part of sub-item 17 before the backtick. Only
                    ' cell-data rows are guaranteed to contain one.
                    StrColumn = StrColumn & "ChitCollectorID," : StrInsert = StrInsert & Val(Mid(Trim(.Items(ci).SubItems(17).Text), 1, InStr(Trim(.Items(ci).SubItems(17).Text), "`") - 1)) & ","
                End If

                StrColumn = StrColumn & "RecIssNo," : StrInsert = StrInsert & Val(.Items(ci).SubItems(18).Text) & ","
                StrColumn = StrColumn & "RefNo," : StrInsert = StrInsert & Val(RefNo) & ","
                StrColumn = StrColumn & "YearControl," : StrInsert = StrInsert & "'" & Trim(YearControl) & "',"
                StrColumn = StrColumn & "Node_Id," : StrInsert = StrInsert & "'" & Trim(Node_ID) & "',"
                StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & Val(lblUserCode.Text) & ","
                StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "MachineDetails," : StrInsert = StrInsert & "'" & SqlText(UCase(Trim(.Items(ci).SubItems(20).Text))) & "',"
                StrColumn = StrColumn & "de," : StrInsert = StrInsert & "'" & SqlText(Trim(.Items(ci).SubItems(19).Text)) & "',"
                StrColumn = StrColumn & "MacTime," : StrInsert = StrInsert & "'" & SqlText(UCase(Trim(.Items(ci).SubItems(22).Text))) & "',"

                StrColumn = StrColumn & "AgentCode" : StrInsert = StrInsert & Val(.Items(ci).SubItems(21).Text)
                Tran1Comand.CommandText = "insert into SavTran(" & StrColumn & ") values (" & StrInsert & ")"
                Tran1Comand.ExecuteNonQuery()

                ' Matching issue record I, with the same values except CusCode, which is the cash
                ' or bank code from sub-item 14, and ManAutoLocal set to M.
                StrColumn = "SavNo," : StrInsert = "'" & SqlText(Trim(.Items(ci).SubItems(1).Text)) & "',"
                StrColumn = StrColumn & "RecDate," : StrInsert = StrInsert & "'" & Trim(.Items(ci).SubItems(16).Text) & "',"
                StrColumn = StrColumn & "Amount," : StrInsert = StrInsert & Format(Val(.Items(ci).SubItems(2).Text), "0.00") & ","
                StrColumn = StrColumn & "Weight," : StrInsert = StrInsert & Format(Val(.Items(ci).SubItems(3).Text), "0.000") & ","
                StrColumn = StrColumn & "No_Ins," : StrInsert = StrInsert & Format(Val(.Items(ci).SubItems(4).Text), "0") & ","
                StrColumn = StrColumn & "Remarks," : StrInsert = StrInsert & "'" & Trim(.Items(ci).SubItems(5).Text) & "',"
                StrColumn = StrColumn & "Schemecode," : StrInsert = StrInsert & Val(.Items(ci).SubItems(6).Text) & ","
                StrColumn = StrColumn & "Projectcode," : StrInsert = StrInsert & "1,"
                StrColumn = StrColumn & "Rate," : StrInsert = StrInsert & Val(.Items(ci).SubItems(7).Text) & ","
                StrColumn = StrColumn & "GRate," : StrInsert = StrInsert & Val(.Items(ci).SubItems(27).Text) & ","
                StrColumn = StrColumn & "SRate," : StrInsert = StrInsert & Val(.Items(ci).SubItems(28).Text) & ","
                StrColumn = StrColumn & "CashCounterCode," : StrInsert = StrInsert & "'" & Trim(.Items(ci).SubItems(8).Text) & "',"
                StrColumn = StrColumn & "Branch," : StrInsert = StrInsert & Val(.Items(ci).SubItems(9).Text) & ","
                StrColumn = StrColumn & "Flag," : StrInsert = StrInsert & "'" & Trim(.Items(ci).SubItems(10).Text) & "',"
                If UCase(Trim(.Items(ci).SubItems(10).Text)) <> "C" Then
                    StrColumn = StrColumn & "Chqdate," : StrInsert = StrInsert & "'" & Trim(.Items(ci).SubItems(11).Text) & "',"
                End If
                StrColumn = StrColumn & "ChqNo," : StrInsert = StrInsert & "'" & Trim(.Items(ci).SubItems(12).Text) & "',"
                StrColumn = StrColumn & "CusCode," : StrInsert = StrInsert & Val(.Items(ci).SubItems(14).Text) & ","
                StrColumn = StrColumn & "TCusCode," : StrInsert = StrInsert & Val(.Items(ci).SubItems(15).Text) & ","
                StrColumn = StrColumn & "RecIss," : StrInsert = StrInsert & "'I',"
                If CellData = True Then
                    StrColumn = StrColumn & "ChitCollectorID," : StrInsert = StrInsert & Val(Mid(Trim(.Items(ci).SubItems(17).Text), 1, InStr(Trim(.Items(ci).SubItems(17).Text), "`") - 1)) & ","
                End If
                StrColumn = StrColumn & "RecIssNo," : StrInsert = StrInsert & Val(.Items(ci).SubItems(18).Text) & ","
                StrColumn = StrColumn & "RefNo," : StrInsert = StrInsert & Val(RefNo) & ","
                StrColumn = StrColumn & "YearControl," : StrInsert = StrInsert & "'" & Trim(YearControl) & "',"
                StrColumn = StrColumn & "Node_Id," : StrInsert = StrInsert & "'" & Trim(Node_ID) & "',"
                StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & Val(lblUserCode.Text) & ","
                StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "ManAutoLocal," : StrInsert = StrInsert & "'M',"
                StrColumn = StrColumn & "MachineDetails," : StrInsert = StrInsert & "'" & SqlText(UCase(Trim(.Items(ci).SubItems(20).Text))) & "',"
                StrColumn = StrColumn & "de," : StrInsert = StrInsert & "'" & SqlText(Trim(.Items(ci).SubItems(19).Text)) & "',"
                StrColumn = StrColumn & "MacTime," : StrInsert = StrInsert & "'" & SqlText(UCase(Trim(.Items(ci).SubItems(22).Text))) & "',"
                StrColumn = StrColumn & "AgentCode" : StrInsert = StrInsert & Val(.Items(ci).SubItems(21).Text)
                Tran1Comand.CommandText = "insert into SavTran(" & StrColumn & ") values (" & StrInsert & ")"
                Tran1Comand.ExecuteNonQuery()
                ' Clearing CellData makes SavingsCellData's member query pick this account up
                ' again, so its new totals are sent.
                Tran1Comand.CommandText = "update SavMaster set CellData='' where SavNo='" & SqlText(Trim(.Items(ci).SubItems(1).Text)) & "'"
                Tran1Comand.ExecuteNonQuery()

                'CELLDATA UPDATE
                If CellData = True Then
                    ' Marks the imported SaveNew row as transferred. Style 106 formats the date as
                    ' day, month abbreviation and year separated by spaces; replacing the spaces
                    ' with slashes matches the dd/MMM/yyyy text stored in the list.
                    MainCommand.CommandText = "UpDate SaveNew Set Transfer='Y' where isnull(Transfer,'')<>'Y' and SavNo='" & SqlText(Trim(.Items(ci).SubItems(1).Text)) & "' and isnull(ReceiptNo,0)=" & Val(.Items(ci).SubItems(18).Text) & " and REPLACE(CONVERT(VARCHAR(11), collectDATE, 106), ' ', '/')='" & SqlText(Trim(.Items(ci).SubItems(16).Text)) & "' and Amount =" & Val(.Items(ci).SubItems(2).Text) & " and Rno=" & Val(Mid(Trim(.Items(ci).SubItems(17).Text), InStr(Trim(.Items(ci).SubItems(17).Text), "`") + 1))
                    MainCommand.ExecuteNonQuery()
                End If
                'CELLDATA UPDATE

                'SMS
                If Len(Trim(.Items(ci).SubItems(24).Text)) >= 10 And Len(Trim(.Items(ci).SubItems(24).Text)) <= 12 Then
                    StrColumn = "Message"
                    ' The message template depends on the company code: a fixed template for the
                    ' first set of codes, another for the second set and a default for all others.
                    ' The last two state the weight when it is nonzero and the amount otherwise.
                    ' The name is cut to 20 or 30 characters.
                    If UCase(Trim(compcode)) = "SOLRERA" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "HOANN" _
                        Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRPK" _
                        Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" _
                        Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Then
                        STRUPDATE = "'" & SqlText(Trim(Mid(Trim(.Items(ci).SubItems(23).Text), 1, 20))) & ", Thank u for payment of your Sav No:" & SqlText(Trim(.Items(ci).SubItems(1).Text)) & " wt " & Format(Val(.Items(ci).SubItems(3).Text), "0.000") & "g for Rs."
                        STRUPDATE = STRUPDATE & Format(Val(.Items(ci).SubItems(2).Text), "0.00") & ",Rt No: " & Val(.Items(ci).SubItems(18).Text) & ". By Golden Lotus Stores'"
                    ElseIf UCase(Trim(compcode)) = "BRIROVEL12" Or UCase(Trim(compcode)) = "SRR93" Or UCase(Trim(compcode)) = "SRR51" Or UCase(Trim(compcode)) = "SRR52" Then
                        STRUPDATE = "'Mr/Ms." & SqlText(Trim(Mid(Trim(.Items(ci).SubItems(23).Text), 1, 30))) & " Thanks For Your Savings Payment " & SqlText(Trim(.Items(ci).SubItems(1).Text)) & " By "
                        If Val(.Items(ci).SubItems(3).Text) <> 0 Then
                            STRUPDATE = STRUPDATE & "Wt " & Format(Val(.Items(ci).SubItems(3).Text), "0.000") & "Gm At ReceiptNo " & Val(.Items(ci).SubItems(18).Text) & ". By Silver Oak Stores'"
                        Else
                            STRUPDATE = STRUPDATE & "Rs " & Format(Val(.Items(ci).SubItems(2).Text), "0.00") & " At ReceiptNo " & Val(.Items(ci).SubItems(18).Text) & ". By Silver Oak Stores'"
                        End If
                    Else
                        STRUPDATE = "'Mr/Ms." & SqlText(Trim(Mid(Trim(.Items(ci).SubItems(23).Text), 1, 30))) & " Thank You For Your Savings Payment For SavingsNo " & SqlText(Trim(.Items(ci).SubItems(1).Text)) & " By "
                        If Val(.Items(ci).SubItems(3).Text) <> 0 Then
                            STRUPDATE = STRUPDATE & "Wt " & Format(Val(.Items(ci).SubItems(3).Text), "0.000") & "Gm At ReceiptNo " & Val(.Items(ci).SubItems(18).Text) & "'"
                        Else
                            STRUPDATE = STRUPDATE & "Rs " & Format(Val(.Items(ci).SubItems(2).Text), "0.00") & " At ReceiptNo " & Val(.Items(ci).SubItems(18).Text) & "'"
                        End If
                    End If

                    ' Queued with SEND set to N. The CUSCODE value is the row's customer code from
                    ' sub-item 15, and Mobile is added right after it.
                    StrColumn = StrColumn & ",INSERTDATE" : STRUPDATE = STRUPDATE & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                    StrColumn = StrColumn & ",INSERTTIME" : STRUPDATE = STRUPDATE & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                    StrColumn = StrColumn & ",SEND" : STRUPDATE = STRUPDATE & ",'N'"
                    StrColumn = StrColumn & ",PORTNO" : STRUPDATE = STRUPDATE & ",'" & Trim(TxtPortNo.Text) & "'"
                    StrColumn = StrColumn & ",Node_Id" : STRUPDATE = STRUPDATE & ",'" & Trim(TxtNodeNo.Text) & "'"
                    StrColumn = StrColumn & ",CUSCODE"
                    StrColumn = StrColumn & ",Mobile" : STRUPDATE = STRUPDATE & "," & Val(.Items(ci).SubItems(15).Text)
                    STRUPDATE = STRUPDATE & ",'" & SqlText(Trim(.Items(ci).SubItems(24).Text)) & "'"

                    ' This insert goes through Tran1Comand, so a rollback drops the queued SMS
                    ' together with the receipts.
                    Tran1Comand.CommandText = "insert into " & MAINDB & ".Dbo.SMSTable(" & StrColumn & ") values (" & STRUPDATE & ")"
                    Tran1Comand.ExecuteNonQuery()
                End If
                'SMS
            Next ci
        End With

        ' Releases the lock and stores the last RefNo. Both take effect only when Trans1 commits.
        Tran1Comand.CommandText = "Update Bcontrol set Lok='N',RefNo=" & RefNo
        Tran1Comand.ExecuteNonQuery()

' Trap is reached both after an error and by falling through after a clean save. An empty
' Err.Description marks the clean case.
Trap:
        If Trim(Err.Description) <> "" Then
            ' Continuing rolls back both transactions, closes the connections, empties the list
            ' and resumes at Again to rebuild the list from savPath.
            If MsgBox(Err.Description & "Are You Continue", vbYesNo) = vbYes Then
                If cond = 1 Then Trans1.Rollback() : Trans.Rollback()
                Err.Description = ""
                SaveCon.Close() : ConfigCon.Close()
                Me.LstView.Items.Clear()
                cond = 0 : Resume Again
            Else
                If cond = 1 Then Trans1.Rollback() : Trans.Rollback()
                Err.Description = ""
            End If
        Else
            ' Trans1 commits before Trans. SavingsCellData then runs after both commits, so it
            ' sees the cleared CellData marks.
            Trans1.Commit() : Trans.Commit()
            'Auto Update
            If UCase(Trim(compcode)) = "SOLRERA" And CellData = True Then
                SavingsCellData()
            End If
            'Auto Update
            MsgBox("Import Over for " & UCase(Trim(tempcuscode)) & " TotNos : " & BillNos & " Total Amount : " & TotAmount)
            cls()
            'ListView Column
            With Me.LstView
                .Items.Clear() : .Clear()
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
            'ListView Column
            CboSavNo.Focus()
        End If
        If Con.State <> ConnectionState.Closed Then Con.Close()
        SaveCon.Close() : ConfigCon.Close() : CellCon.Close()
    End Sub

    ''' <summary>
    ''' Doubles each single quote so text placed in a SQL string literal cannot end it early. For
    ''' example, O'Neil becomes O''Neil.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function
End Class
