' Copies unposted collections from a hand machine's Access database into the savings ledger held
' in SQL Server. The click handler checks the form and the ParamControl settings, reads the
' device's Transact table, and fills LstView with one row for each collection whose savings
' account is open and has no matching SavTran entry, working out the instalment number, weight and
' rates as it goes. It then claims the BControl lock inside a transaction on each SQL database and
' writes a receipt entry and an issue entry to SavTran for each listed row, with RefNo values
' taken from BControl, before committing both. The listed device rows are flagged posted only
' after that commit. Every runtime error goes to one handler, which rolls back and can restart the
' whole run from the device read.
Imports System.Data.SqlClient
Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Imports unposted device collections and lists receipts for open accounts not yet in SavTran.
    ''' It then posts a receipt and an issue entry per row under the BControl lock, with one
    ''' transaction per database, and marks those device rows posted.
    ''' </summary>
    Private Sub CmdHandImPort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdHandImPort.Click
        Dim Sqlcom As SqlCommand
        Dim Sqlcom1 As SqlCommand
        Dim TradCon As SqlConnection
        Dim TranCon As New SqlConnection
        Dim TidReader As SqlDataReader
        Dim SqlTran As SqlTransaction
        Dim Tid As Double
        Dim Savcashcode As Double
        Dim SqlTran1 As SqlTransaction
        Dim j As Long
        Dim K As Integer
        Dim SqlReader As SqlDataReader
        Dim SqlReader1 As SqlDataReader
        Dim NewRefno As Double
        Dim StrYear As String
        Dim ANSWER As String
        Dim Counter As Integer
        Dim Tc As Integer
        Dim Weight As String
        Dim Metal As String
        Dim TotAmount As Double
        Dim TotNos As Long
        Dim CusC As Integer
        TidReader = Nothing
        ' The cash counter code is the text after the first backtick in the combo text, and it
        ' must be exactly five characters long. With no backtick, InStr returns 0, so Mid starts
        ' at 1 and the whole text is tested.
        If Len(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) <> 5 Then
            MsgBox("Cash Counter Not Valid")
            Exit Sub
        End If
        ' The branch is the text after the backtick read with Val, so any text that is non-numeric
        ' or zero is rejected.
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) = 0 Then
            MsgBox("Branch Not Valid")
            Exit Sub
        End If
        ' These two checks only gate the start of the run. Each listed row later overwrites both
        ' boxes with the rates for its own collection date, so after the scan the boxes hold the
        ' rates of the last listed row.
        If Val(TxtGRate.Text) = 0 Then
            MsgBox("Gold Rate Required")
            Exit Sub
        End If
        If Val(TxtSRate.Text) = 0 Then
            MsgBox("Silver Rate Required")
            Exit Sub
        End If

        ' vbDefaultButton2 makes No the default button, so pressing Enter cancels the import.
        If MsgBox("Do You Want Confirm Restore Machine To System", vbYesNo + vbDefaultButton2, "SK Alert") <> vbYes Then Exit Sub
        Dim Details As String = ""
        Dim Savagentnm As String
        Savagentnm = ""
        Details = ""
        ' SAVINGSCODE becomes savCode. It is used as Cuscode in every SavTran lookup and is
        ' written as CusCode on each receipt entry.
        Details = conset.SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
        If Val(Details) = 0 Then
            MsgBox("Please Set SAVINGSCODE in ParamControl")
            Exit Sub
        End If
        savCode = Val(Details)
        Details = ""
        ' The cash contra account comes from SAVCASHCODE, and CASHCODE is used only when
        ' SAVCASHCODE is zero or blank. Cash rows post their issue entry to this code.
        Details = conset.SKPARAMCONTROL("SAVCASHCODE", "ParamLong")
        If Val(Details) = 0 Then
            Details = conset.SKPARAMCONTROL("CASHCODE", "ParamLong")
        End If
        If Val(Details) = 0 Then
            MsgBox("Please Set CASHCODE in ParamControl")
            Exit Sub
        End If
        Savcashcode = Val(Details)
        Details = ""
        ' Rows paid by anything other than cash post their issue entry to this bank code instead
        ' of the cash code.
        Details = conset.SKPARAMCONTROL("SAVBANKCODE", "ParamLong")
        If Val(Details) = 0 Then
            MsgBox("Please Set SAVBANKCODE in ParamControl")
            Exit Sub
        End If
        conset.SavBankcode = Val(Details)
        Details = ""
        ' This is the path of the device's Access file. The password may be blank and is passed as
        ' given.
        Details = conset.SKPARAMCONTROL("SAVINGSHANDMACHINEMDB", "ParamText")
        If Trim(Details) = "" Then
            MsgBox("Please Set SAVINGSHANDMACHINEMDB in ParamControl")
            Exit Sub
        End If

        Dim savdbfpath As String = Trim(Details)
        Details = ""
        Details = conset.SKPARAMCONTROL("SAVINGSHANDMACHINEMDBPASSWORD", "ParamText")
        Dim savdbfpwd As String = Trim(Details)

' Restart point for Resume vdr in the error handler. The device file is reopened and LstView is
' rebuilt from scratch, so nothing from a failed pass carries over.
vdr:
        ' A State other than 0 (Closed) means the connection is open, and it must be closed before
        ' its connection string can be replaced.
        If Con.State <> 0 Then Con.Close()
        Con.ConnectionString = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & savdbfpath & ";Jet OLEDB:Database Password=" & savdbfpwd & ";")
        Con.Open()
        Dt1 = New DataTable

        ' Account numbers matching the N pattern are excluded. Ordering by receiptno fixes the
        ' order of the list, and that order decides which earlier rows add to each instalment
        ' number.
        Ada1 = New OleDb.OleDbDataAdapter("select * from Transact where AcNo not like 'N%' order by receiptno", Con)
        cmd1 = New OleDb.OleDbCommandBuilder(Ada1)
        Ada1.Fill(Dt1)

        ' R walks the rows of Dt1. The totals are reset here because a Resume vdr restart comes
        ' back through this point.
        R = 0
        TotAmount = 0
        TotNos = 0
        ' Clear removes the columns as well as the items, so the import layout is rebuilt on every
        ' run, including after the different layout set up at the end of a successful import.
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
            Do While R < Dt1.Rows.Count
                ' A device row is a candidate only if it is unposted and its AcType is not blank.
                ' Appending "" turns a DBNull AcType into an empty string, so Trim does not fail.
                If (Dt1.Rows(R).Item("Post") = False) And (UCase(Trim(Dt1.Rows(R).Item("AcType") & "")) <> "") Then
                    Savagentnm = ""
                    ' A device number with a dot is turned into the SavNo form. For example,
                    ' "7.0012" gives 7, then Val("0012") = 12, and the part from the dot plus six
                    ' is empty, so the result is "7/12-". The check below then strips the trailing
                    ' dash to leave "7/12".
                    Details = Trim(Dt1.Rows(R).Item("AcNo"))
                    If InStr(Trim(Details), ".", CompareMethod.Text) > 0 Then
                        Details = Trim(Val(Trim(Mid(Trim(Details), 1, InStr(Trim(Details), ".") - 1))) & "/" & Val(Trim(Mid(Trim(Details), InStr(Trim(Details), ".") + 1, 4))) & "-" & IIf(Val(Trim(Mid(Trim(Details), InStr(Trim(Details), ".") + 6))) = 0, "", Val(Trim(Mid(Trim(Details), InStr(Trim(Details), ".") + 6)))))
                    End If
                    ' Numbers without a third part keep a trailing dash from the conversion above,
                    ' and that dash is removed here.
                    If Mid(Trim(Details), Len(Trim(Details)), 1) = "-" Then
                        Details = Mid(Trim(Details), 1, Len(Trim(Details)) - 1)
                    Else
                        Details = Trim(Details)
                    End If

                    ' The account must exist in SavMaster and be neither deleted nor closed.
                    ' Otherwise the device row is silently left out.
                    TidReader = conset.SKDATA("select * from SavMaster where Savno='" & Replace(Trim(Details), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(closed,'')<>'Y' ", conset.TranCon)
                    If TidReader.Read Then
                        ' A row is skipped when a live SavTran entry already has the same SavNo,
                        ' amount and date. The check only looks at the database, so two identical
                        ' device rows in one batch are both listed.
                        TidReader = conset.SKDATA("select * from SavTran where Cuscode=" & savCode & " and Savno='" & Replace(Trim(Details), "'", "''") & "' and isnull(de,'')<>'Y' and Amount=" & Val(Dt1.Rows(R).Item("CollectAmt")) & _
                        " and RecDate='" & Replace(Format(Dt1.Rows(R).Item("CollectDt"), "dd/MMM/yyyy"), "'", "''") & "'", conset.TranCon)
                        If TidReader.Read = False Then
                            ' This single-row query gathers the agent name from the main database,
                            ' the account's WeightCash, Metal, scheme and customer code, and
                            ' No_Ins, the count of live instalments across SavTran and SavTranL.
                            TidReader = conset.SKDATA("select (Select AgentName from " & conset.MAINDB & ".dbo.AgentMaster where Agentcode=" & Val(Dt1.Rows(R).Item("Ag_Code")) & ") AgentName," & _
                            "(select WeightCash from SavMaster where savno='" & Replace(Trim(Details), "'", "''") & "') WeightCash,(select Metal from SavMaster where savno='" & Replace(Trim(Details), "'", "''") & "') Metal,(select Schemecode from SavMaster where savno='" & Replace(Trim(Details), "'", "''") & "') SchemeCode,(select cuscode from SavMaster where savno='" & Replace(Trim(Details), "'", "''") & "') CusCode," & _
                            "isnull((select count(*) from SavTran where Cuscode=" & savCode & " and Savno='" & Replace(Trim(Details), "'", "''") & "' and isnull(de,'')<>'Y'),0)+isnull((select count(*) from SavTranL where Cuscode=" & savCode & " and Savno='" & Replace(Trim(Details), "'", "''") & "' and isnull(de,'')<>'Y'),0) No_Ins " & _
                            "from SavMaster where Savno='" & Replace(Trim(Details), "'", "''") & "' and isnull(de,'')<>'Y' ", conset.TranCon)
                            ' These defaults stand when the query returns no row: instalment 1,
                            ' scheme 2, a cash-type account with no metal, and customer code 0.
                            Tc = 1
                            CusC = 2
                            Weight = "C"
                            Metal = ""
                            tcuscode = 0
                            If TidReader.Read Then
                                If TidReader.Item("No_Ins") IsNot DBNull.Value Then
                                    ' With 5 stored instalments, this row starts at Tc = 6, before
                                    ' the earlier rows of this batch are counted.
                                    Tc = Val(TidReader.Item("No_Ins")) + 1
                                End If
                                If TidReader.Item("CusCode") IsNot DBNull.Value Then
                                    tcuscode = Val(TidReader.Item("CusCode"))
                                End If
                                If TidReader.Item("schemeCode") IsNot DBNull.Value Then
                                    CusC = Val(TidReader.Item("schemecode"))
                                End If
                                If TidReader.Item("WeightCash") IsNot DBNull.Value Then
                                    Weight = Trim(TidReader.Item("WeightCash"))
                                End If
                                If TidReader.Item("Metal") IsNot DBNull.Value Then
                                    Metal = Trim(TidReader.Item("Metal"))
                                End If
                                If TidReader.Item("AgentName") IsNot DBNull.Value Then
                                    Savagentnm = Trim(TidReader.Item("AgentName"))
                                End If
                            End If
                            ' Earlier live rows for the same account in this list take the
                            ' instalment numbers before this one.
                            For Counter = 0 To .Items.Count - 1
                                ' SubItems(19) holds the cancel flag set further down, so
                                ' cancelled rows do not advance later numbers. For example, 5
                                ' stored instalments plus two earlier live rows for the same
                                ' account give Tc = 8.
                                If .Items(Counter).SubItems(1).Text = UCase(Trim(Details)) And .Items(Counter).SubItems(19).Text = "N" Then Tc = Tc + 1
                            Next
                            ' The item text is the running serial number. Each SubItems.Add(n)
                            ' argument is only an initial text that .Text overwrites at once, and
                            ' because SubItems(0) is the item text, Add(n) lands at index n+1. So
                            ' SavNo is SubItems(1), amount SubItems(2), and so on up to the silver
                            ' rate at SubItems(23).
                            .Items.Add(.Items.Count + 1)
                            .Items(.Items.Count - 1).SubItems.Add(0).Text = UCase(Trim(Details))
                            .Items(.Items.Count - 1).SubItems.Add(1).Text = Format(Val(Dt1.Rows(R).Item("CollectAmt")), "0.00")
                            ' The rates are fetched from conset.bullion for the row's own
                            ' collection date, using the purity values held in ParamControl, and
                            ' they replace whatever the user typed.
                            TxtGRate.Text = conset.bullion(Format(Dt1.Rows(R).Item("CollectDt"), "dd/MMM/yyyy"), Val(conset.SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G")
                            TxtSRate.Text = conset.bullion(Format(Dt1.Rows(R).Item("CollectDt"), "dd/MMM/yyyy"), Val(conset.SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S")
                            ' Weight-type accounts record the amount divided by the rate, to three
                            ' decimals. For example, 5000 at a rate of 6250 gives 0.800. Metal "G"
                            ' uses the gold rate and any other metal uses the silver rate.
                            ' Cash-type accounts record 0.
                            If UCase(Trim(Weight)) = "W" Then
                                If UCase(Trim(Metal)) = "G" Then
                                    .Items(.Items.Count - 1).SubItems.Add(2).Text = Format(Val(Val(Dt1.Rows(R).Item("CollectAmt")) / Val(TxtGRate.Text)), "0.000")
                                Else
                                    .Items(.Items.Count - 1).SubItems.Add(2).Text = Format(Val(Val(Dt1.Rows(R).Item("CollectAmt")) / Val(TxtSRate.Text)), "0.000")
                                End If
                            Else
                                .Items(.Items.Count - 1).SubItems.Add(2).Text = 0
                            End If
                            .Items(.Items.Count - 1).SubItems.Add(3).Text = Val(Tc)
                            .Items(.Items.Count - 1).SubItems.Add(4).Text = "HAND MACHINE"
                            .Items(.Items.Count - 1).SubItems.Add(5).Text = Val(CusC)
                            ' The Rate column follows the same choice as the weight, and it is 0
                            ' for cash-type accounts.
                            If UCase(Trim(Weight)) = "W" Then
                                If UCase(Trim(Metal)) = "G" Then
                                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtGRate.Text), "0.00")
                                Else
                                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Format(Val(TxtSRate.Text), "0.00")
                                End If
                            Else
                                .Items(.Items.Count - 1).SubItems.Add(6).Text = 0
                            End If
                            ' Counter and branch are taken from the combos, so every row in one
                            ' import shares them.
                            .Items(.Items.Count - 1).SubItems.Add(7).Text = Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))
                            .Items(.Items.Count - 1).SubItems.Add(8).Text = Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))
                            ' A blank or "C" ModePay is treated as cash, with empty cheque fields
                            ' and the cash contra code. Any other mode keeps its letter and cheque
                            ' details and uses the bank contra code.
                            If Trim(Dt1.Rows(R).Item("ModePay")) = "" Or UCase(Trim(Dt1.Rows(R).Item("ModePay"))) = "C" Then
                                .Items(.Items.Count - 1).SubItems.Add(9).Text = "C"
                                .Items(.Items.Count - 1).SubItems.Add(10).Text = ""
                                .Items(.Items.Count - 1).SubItems.Add(11).Text = ""
                                .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(savCode)
                                .Items(.Items.Count - 1).SubItems.Add(13).Text = Val(Savcashcode)
                            Else
                                .Items(.Items.Count - 1).SubItems.Add(9).Text = UCase(Trim(Dt1.Rows(R).Item("ModePay")))
                                ' The cheque date stays empty when it is null or blank; otherwise
                                ' it is formatted like the collection date.
                                If Dt1.Rows(R).Item("ChequeDt") IsNot DBNull.Value Then
                                    If Trim(Dt1.Rows(R).Item("ChequeDt")) <> "" Then
                                        .Items(.Items.Count - 1).SubItems.Add(10).Text = Format(Dt1.Rows(R).Item("ChequeDt"), "dd/MMM/yyyy")
                                    Else
                                        .Items(.Items.Count - 1).SubItems.Add(10).Text = ""
                                    End If
                                Else
                                    .Items(.Items.Count - 1).SubItems.Add(10).Text = ""
                                End If
                                .Items(.Items.Count - 1).SubItems.Add(11).Text = UCase(Trim(Dt1.Rows(R).Item("ChequeNo")))
                                .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(savCode)
                                .Items(.Items.Count - 1).SubItems.Add(13).Text = Val(conset.SavBankcode)
                            End If
                            ' tcuscode is the account's own customer code from SavMaster, or 0
                            ' when none was found.
                            .Items(.Items.Count - 1).SubItems.Add(14).Text = Val(tcuscode)
                            .Items(.Items.Count - 1).SubItems.Add(15).Text = Format(Dt1.Rows(R).Item("CollectDt"), "dd/MMM/yyyy")
                            .Items(.Items.Count - 1).SubItems.Add(16).Text = Trim(Savagentnm)
                            .Items(.Items.Count - 1).SubItems.Add(17).Text = Dt1.Rows(R).Item("ReceiptNo")
                            ' Only an explicit "N" in Cancel marks the receipt as live; a blank or
                            ' any other value gives "Y". This flag later becomes the de column of
                            ' both SavTran entries.
                            If UCase(Trim(Dt1.Rows(R).Item("Cancel") & "")) = "N" Then
                                .Items(.Items.Count - 1).SubItems.Add(18).Text = "N"
                            Else
                                .Items(.Items.Count - 1).SubItems.Add(18).Text = "Y"
                            End If
                            ' A blank agent name is stored as HAND MACHINE in the MachineDetails
                            ' column.
                            If UCase(Trim(Savagentnm)) = "" Then Savagentnm = "HAND MACHINE"
                            .Items(.Items.Count - 1).SubItems.Add(19).Text = UCase(Trim(Savagentnm))
                            .Items(.Items.Count - 1).SubItems.Add(20).Text = Val(Dt1.Rows(R).Item("Ag_Code"))
                            .Items(.Items.Count - 1).SubItems.Add(21).Text = Val(TxtGRate.Text)
                            .Items(.Items.Count - 1).SubItems.Add(22).Text = Val(TxtSRate.Text)
                            Details = ""
                        End If
                    End If
                End If
                R = R + 1
            Loop
        End With
        ' cond = 1 marks the time when both transactions are open, so the handler knows whether to
        ' roll back. From here on, every runtime error jumps to lineskip.
        cond = 0
        On Error GoTo lineskip
        ' Fresh connections to the main and transaction databases are opened for the posting.
        ' Before the first run TradCon is Nothing, while TranCon always exists.
        If TradCon IsNot Nothing Then TradCon.Close()
        TranCon.Close()
        TradCon = New SqlConnection(conset.MainStr)
        TranCon = New SqlConnection(conset.TranStr)
        TradCon.Open()
        TranCon.Open()
        j = 0
        NewRefno = 0
        StrYear = ""
        ' YearControl becomes "" when blank; RefNo is read under the lock below.
        SqlReader = conset.SKDATA("Select * from BControl", conset.TranCon)
        If SqlReader.Read Then
            StrYear = IIf(SqlReader.Item("YearControl") & "" = "", "", SqlReader.Item("YearControl"))
        End If
        If Not SqlReader.IsClosed Then SqlReader.Close()
        ' Running an empty query binds each command to its connection. Sqlcom1 later receives
        ' SqlTran1 and carries every write below.
        Sqlcom = New SqlCommand("Select * from sysobjects where 1=2", TradCon)
        SqlReader = Sqlcom.ExecuteReader
        If Not SqlReader.IsClosed Then SqlReader.Close()
        Sqlcom1 = New SqlCommand("Select * from sysobjects where 1=2", TranCon)
        SqlReader1 = Sqlcom1.ExecuteReader
        If Not SqlReader1.IsClosed Then SqlReader1.Close()

        K = 0
' Lock loop. The read below is only a hint, taken on conset.TranCon outside the transaction; the
' actual claim is made by the update further down.
lineloop:
        SqlReader = conset.SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", conset.TranCon)
        If SqlReader.Read Then
            StrYear = IIf(SqlReader.Item("YearControl") & "" = "", "", SqlReader.Item("YearControl"))
            If Not SqlReader.IsClosed Then SqlReader.Close()
        Else
            If Not SqlReader.IsClosed Then SqlReader.Close()
            ' The first 999 failed reads retry silently, and the 1000th shows the prompt. K is
            ' never reset, so after a Yes each further failure prompts again at once.
            K = K + 1
            If K < 1000 Then GoTo lineloop
            ANSWER = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "M.ARUN")
            If ANSWER = vbYes Then GoTo lineloop
            MsgBox("Sorry this Record Not Save")
            GoTo lineend
        End If
        ' Both transactions are opened before the lock is claimed. This puts the Lok update inside
        ' SqlTran1, so any rollback also releases the lock.
        SqlTran = TradCon.BeginTransaction
        SqlTran1 = TranCon.BeginTransaction
        cond = 1
        Sqlcom.Transaction = SqlTran
        Sqlcom1.Transaction = SqlTran1
        Sqlcom1.CommandText = "Update Bcontrol set Lok='Y' where isnull(Lok,'')<>'Y'"
        ' Zero updated rows means another process set Lok after the read above, so both
        ' transactions are rolled back and the claim is tried again.
        If Sqlcom1.ExecuteNonQuery() = 0 Then
            SqlTran1.Rollback()
            SqlTran.Rollback()
            cond = 0
            GoTo lineloop
        End If
        ' RefNo is read only after the lock is held, so no other importer can hand out the same
        ' numbers.
        Sqlcom1.CommandText = "Select RefNo from BControl"
        NewRefno = Val(Sqlcom1.ExecuteScalar() & "")
        Tid = NewRefno + 1
        TotNos = 0
        Counter = 0
        With LstView
            ' Each row uses one RefNo, shared by its receipt entry and its issue entry. For
            ' example, with a RefNo of 100 and three rows, the rows get 101, 102 and 103, and
            ' BControl ends at 103.
            For Counter = 0 To .Items.Count - 1
                TotNos = TotNos + 1
                ' Cancelled rows are counted and summed too, because every listed row is posted.
                TotAmount = TotAmount + Val(.Items(Counter).SubItems(2).Text)
                NewRefno = NewRefno + 1
                StrColumn = "SavNo,"
                StrInsert = "'" & Replace(Trim(.Items(Counter).SubItems(1).Text), "'", "''") & "',"
                StrColumn = StrColumn & "RecDate,"
                StrInsert = StrInsert & "'" & Replace(Trim(.Items(Counter).SubItems(16).Text), "'", "''") & "',"
                StrColumn = StrColumn & "Amount,"
                StrInsert = StrInsert & "" & Format(Val(.Items(Counter).SubItems(2).Text), "0.00") & ","
                StrColumn = StrColumn & "Weight,"
                StrInsert = StrInsert & "" & Format(Val(.Items(Counter).SubItems(3).Text), "0.000") & ","
                StrColumn = StrColumn & "No_Ins,"
                StrInsert = StrInsert & "" & Format(Val(.Items(Counter).SubItems(4).Text), "0") & ","
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'" & Replace(Trim(.Items(Counter).SubItems(5).Text), "'", "''") & "',"
                StrColumn = StrColumn & "Schemecode,"
                StrInsert = StrInsert & "" & Val(.Items(Counter).SubItems(6).Text) & ","
                StrColumn = StrColumn & "Projectcode,"
                StrInsert = StrInsert & "1,"
                StrColumn = StrColumn & "Rate,"
                StrInsert = StrInsert & "" & Val(.Items(Counter).SubItems(7).Text) & ","
                StrColumn = StrColumn & "GRate,"
                StrInsert = StrInsert & "" & Val(.Items(Counter).SubItems(22).Text) & ","
                StrColumn = StrColumn & "SRate,"
                StrInsert = StrInsert & "" & Val(.Items(Counter).SubItems(23).Text) & ","
                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Replace(Trim(.Items(Counter).SubItems(8).Text), "'", "''") & "',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & "" & Val(.Items(Counter).SubItems(9).Text) & ","
                StrColumn = StrColumn & "Flag,"
                StrInsert = StrInsert & "'" & Replace(Trim(.Items(Counter).SubItems(10).Text), "'", "''") & "',"
                ' Chqdate is written only for payments other than cash. For cash, the column is
                ' left to its default.
                If UCase(Trim(.Items(Counter).SubItems(10).Text)) <> "C" Then
                    StrColumn = StrColumn & "Chqdate,"
                    StrInsert = StrInsert & "'" & Replace(Trim(.Items(Counter).SubItems(11).Text), "'", "''") & "',"
                End If
                StrColumn = StrColumn & "ChqNo,"
                StrInsert = StrInsert & "'" & Replace(Trim(.Items(Counter).SubItems(12).Text), "'", "''") & "',"
                StrColumn = StrColumn & "CusCode,"
                ' The receipt entry carries the savings code as CusCode and the account's customer
                ' code as TCusCode. RecIssNo below is the device receipt number.
                StrInsert = StrInsert & "" & Val(.Items(Counter).SubItems(13).Text) & ","
                StrColumn = StrColumn & "TCusCode,"
                StrInsert = StrInsert & "" & Val(.Items(Counter).SubItems(15).Text) & ","
                StrColumn = StrColumn & "RecIss,"
                StrInsert = StrInsert & "'R',"
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & "" & Val(.Items(Counter).SubItems(18).Text) & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & "" & Val(NewRefno) & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & Trim(StrYear) & "',"
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Trim(conset.Node_ID) & "',"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & "" & Val(lblUserCode.Text) & ","
                StrColumn = StrColumn & "updated,"
                ' updated is a date string, and uptime is built without padding, so for example
                ' 9:05:03 becomes "9:5:3".
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "MachineDetails,"
                StrInsert = StrInsert & "'" & Replace(UCase(Trim(.Items(Counter).SubItems(20).Text)), "'", "''") & "',"
                StrColumn = StrColumn & "de,"
                ' de comes from the cancel flag, so cancelled device receipts are stored as
                ' deleted entries rather than dropped.
                StrInsert = StrInsert & "'" & Replace(Trim(.Items(Counter).SubItems(19).Text), "'", "''") & "',"
                StrColumn = StrColumn & "ManAutoLocal,"
                ' ManAutoLocal 'H' is written only on the receipt entry, not on the issue entry.
                StrInsert = StrInsert & "'H',"
                StrColumn = StrColumn & "AgentCode"
                StrInsert = StrInsert & "" & Val(.Items(Counter).SubItems(21).Text)
                Sqlcom1.CommandText = "insert into SavTran(" & StrColumn & ") values (" & StrInsert & ")"
                Sqlcom1.ExecuteNonQuery()

                ' The issue entry copies the receipt entry, except that CusCode is the cash or
                ' bank contra code from SubItems(14) and RecIss is 'I'.
                StrColumn = "SavNo,"
                StrInsert = "'" & Replace(Trim(.Items(Counter).SubItems(1).Text), "'", "''") & "',"
                StrColumn = StrColumn & "RecDate,"
                StrInsert = StrInsert & "'" & Replace(Trim(.Items(Counter).SubItems(16).Text), "'", "''") & "',"
                StrColumn = StrColumn & "Amount,"
                StrInsert = StrInsert & "" & Format(Val(.Items(Counter).SubItems(2).Text), "0.00") & ","
                StrColumn = StrColumn & "Weight,"
                StrInsert = StrInsert & "" & Format(Val(.Items(Counter).SubItems(3).Text), "0.000") & ","
                StrColumn = StrColumn & "No_Ins,"
                StrInsert = StrInsert & "" & Format(Val(.Items(Counter).SubItems(4).Text), "0") & ","
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'" & Replace(Trim(.Items(Counter).SubItems(5).Text), "'", "''") & "',"
                StrColumn = StrColumn & "Schemecode,"
                StrInsert = StrInsert & "" & Val(.Items(Counter).SubItems(6).Text) & ","
                StrColumn = StrColumn & "Projectcode,"
                StrInsert = StrInsert & "1,"
                StrColumn = StrColumn & "Rate,"
                StrInsert = StrInsert & "" & Val(.Items(Counter).SubItems(7).Text) & ","
                StrColumn = StrColumn & "GRate,"
                StrInsert = StrInsert & "" & Val(.Items(Counter).SubItems(22).Text) & ","
                StrColumn = StrColumn & "SRate,"
                StrInsert = StrInsert & "" & Val(.Items(Counter).SubItems(23).Text) & ","
                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "'" & Replace(Trim(.Items(Counter).SubItems(8).Text), "'", "''") & "',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & "" & Val(.Items(Counter).SubItems(9).Text) & ","
                StrColumn = StrColumn & "Flag,"
                StrInsert = StrInsert & "'" & Replace(Trim(.Items(Counter).SubItems(10).Text), "'", "''") & "',"
                If UCase(Trim(.Items(Counter).SubItems(10).Text)) <> "C" Then
                    StrColumn = StrColumn & "Chqdate,"
                    StrInsert = StrInsert & "'" & Replace(Trim(.Items(Counter).SubItems(11).Text), "'", "''") & "',"
                End If
                StrColumn = StrColumn & "ChqNo,"
                StrInsert = StrInsert & "'" & Replace(Trim(.Items(Counter).SubItems(12).Text), "'", "''") & "',"
                StrColumn = StrColumn & "CusCode,"
                StrInsert = StrInsert & "" & Val(.Items(Counter).SubItems(14).Text) & ","
                StrColumn = StrColumn & "TCusCode,"
                StrInsert = StrInsert & "" & Val(.Items(Counter).SubItems(15).Text) & ","
                StrColumn = StrColumn & "RecIss,"
                StrInsert = StrInsert & "'I',"
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & "" & Val(.Items(Counter).SubItems(18).Text) & ","
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & "" & Val(NewRefno) & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & Trim(StrYear) & "',"
                StrColumn = StrColumn & "Node_Id,"
                StrInsert = StrInsert & "'" & Trim(conset.Node_ID) & "',"
                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & "" & Val(lblUserCode.Text) & ","
                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "MachineDetails,"
                StrInsert = StrInsert & "'" & Replace(UCase(Trim(.Items(Counter).SubItems(20).Text)), "'", "''") & "',"
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'" & Replace(Trim(.Items(Counter).SubItems(19).Text), "'", "''") & "',"
                StrColumn = StrColumn & "AgentCode"
                StrInsert = StrInsert & "" & Val(.Items(Counter).SubItems(21).Text)
                Sqlcom1.CommandText = "insert into SavTran(" & StrColumn & ") values (" & StrInsert & ")"
                Sqlcom1.ExecuteNonQuery()

                ' CellData is cleared on the account for each posted row, inside the same
                ' transaction.
                Sqlcom1.CommandText = "update SavMaster set CellData='' where SavNo='" & Replace(Trim(.Items(Counter).SubItems(1).Text), "'", "''") & "'"
                Sqlcom1.ExecuteNonQuery()
            Next
        End With
        ' The lock is released and the last RefNo is stored inside SqlTran1, so both take effect
        ' only on commit. A rollback restores the old RefNo and Lok.
        Sqlcom1.CommandText = ("Update Bcontrol set Lok='N',RefNo=" & NewRefno)
        Sqlcom1.ExecuteNonQuery()
' This point is reached either by a jump on error or by falling through after the last write. A
' non-blank Err.Description tells the two apart.
lineskip:
        If Trim(Err.Description) <> "" Then
            ' Yes rolls back any open transactions and restarts at vdr. Resume also clears the
            ' error state, so the whole run begins again from the device read.
            If MsgBox(Err.Description & "Are You Continue", vbYesNo) = vbYes Then
                If cond = 1 Then
                    SqlTran1.Rollback()
                    SqlTran.Rollback()
                End If
                Err.Description = ""
                cond = 0
                Resume vdr
            End If
            ' No rolls back any open transactions and ends the run without posting anything.
            If cond = 1 Then
                SqlTran1.Rollback()
                SqlTran.Rollback()
            End If
            Err.Description = ""
            GoTo lineend
        End If
lineok:
        ' The transaction database is committed before the main one.
        SqlTran1.Commit()
        SqlTran.Commit()
        ' Committed: an error from here on must not roll back.
        cond = 0
        ' Only the device rows listed and posted above are marked posted, by their receipt number,
        ' and only once both transactions have committed. Rows filtered out or skipped (the new
        ' accounts' N rows among them, which the new savings screen takes) stay unposted.
        Dim PostCmd As New OleDb.OleDbCommand("update Transact set Post=1 where ReceiptNo=?", Con)
        ' The OleDb parameter is positional, so its name is ignored. The 0.0 start value makes it
        ' a Double, and the value is replaced for each row.
        PostCmd.Parameters.AddWithValue("ReceiptNo", 0.0)
        For Counter = 0 To LstView.Items.Count - 1
            ' Every listed row is marked by its receipt number from SubItems(18), including rows
            ' stored as cancelled.
            PostCmd.Parameters(0).Value = Val(LstView.Items(Counter).SubItems(18).Text)
            PostCmd.ExecuteNonQuery()
        Next
        ' Savagentnm holds the value from the last device row examined, which can be blank if that
        ' row was skipped.
        MsgBox("Import Over for " & UCase(Trim(Savagentnm)) & " TotNos : " & TotNos & " Total Amount : " & TotAmount)
        cls()
        ' The list is rebuilt with a different column layout from the import one. The next import
        ' rebuilds its own layout.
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
        CboSavNo.Focus()
lineend:
        ' Closes the device and SQL connections after success, a declined retry or a lock refusal.
        If Con.State <> 0 Then Con.Close()
        ' TradCon is Nothing only if the run ended before it was created.
        If TradCon IsNot Nothing Then TradCon.Close()
        TranCon.Close()
    End Sub
End Class
