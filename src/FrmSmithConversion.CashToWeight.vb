' Records a cash-to-weight conversion. It first checks the form's date, transfer account
' parameter, metal, type, rate and amount, then asks for confirmation. Inside one transaction on
' TranCon, it raises the two counters read from BControl and inserts three DPurchase rows that
' share one RefNo and RecIssNo. The first row carries the cash amount for the party, the second
' carries the weight for the party, and the third posts both to the transfer account with the
' receipt/issue flag reversed. Trantype2 records progress so the single error handler at alert
' knows whether to roll back and retry, only roll back, or just report. After the commit, the form
' is reset and a short summary is written to Print.txt.
Imports System.Data.SqlClient
Partial Public Class FrmSmithConversion
    Inherits System.Windows.Forms.Form

#Region "Cash To Weight"


    ''' <summary>
    ''' Each validation failure shows a message and leaves before any connection is opened, so a
    ''' rejected entry changes nothing in the database.
    ''' </summary>
    Private Sub CashToWeight()

        ' Progress marker read by the alert handler: 0 means no transaction yet, 1 means a
        ' transaction is open, 2 means committed, and 3 means committed with Print.txt open.
        Dim Trantype2 As Integer

        Trantype2 = 0
        ' Round-tripping the value through a day-month-year string drops the time of day, so the
        ' comparison below is made on the date alone.
        DtpTranDate.Value = Format(DtpTranDate.Value, "dd/MMM/yyyy")
        ' Only dates after the server date are refused; the server date itself is accepted.
        If DtpTranDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            DtpTranDate.Focus()
            Exit Sub
        End If

        Dim DTRANSFERACCODE As Double

        ' This code becomes the CusCode of the third DPurchase row; a missing or non-numeric
        ' parameter gives Val 0 and stops the save.
        DTRANSFERACCODE = Val(SKPARAMCONTROL("DTRANSFERACCODE", "ParamLong"))

        If Val(DTRANSFERACCODE) = 0 Then
            MsgBox("Please Set DTRANSFERACCODE in ParamControl")
            Exit Sub
        End If

        If Trim(CboMetal.Text) = "" Then
            MsgBox("Invlaid Metal")
            Exit Sub
        Else
            If Trim(CboPCW.Text) = "" Then

                ' Combo texts take the form "name`code", and the code is the text after the
                ' backtick. For "Abc`d", InStr gives 4, Mid from 5 gives "d", and UCase makes it
                ' "D", so a type must be chosen. With no backtick, InStr returns 0 and the whole
                ' text is compared.
                If UCase(Trim(Mid(CboMetal.Text, InStr(Trim(CboMetal.Text), "`") + 1))) = "D" Or UCase(Trim(Mid(CboMetal.Text, InStr(Trim(CboMetal.Text), "`") + 1))) = "T" Then
                    MsgBox("Invalid  Type")
                    Exit Sub
                End If

            End If

            ' Val of empty text is 0, so a blank rate or amount is refused; the amount is only
            ' required to be nonzero, not positive.
            If Val(TxtCurRate.Text) <= 0 Or Val(TxtCurAmount.Text) = 0 Then
                MsgBox("Invalid Rate or Amount")
                Exit Sub
            End If

        End If


        If MsgBox("Do You Want Save", MsgBoxStyle.YesNo, "J.Doe") = MsgBoxResult.Yes Then
            CmdSave.Enabled = False
            ' Any runtime error from here jumps to alert. Before the commit, that handler either
            ' rolls back and restarts at StartSave or rolls back and stops.
            On Error GoTo alert
' Retry target for the alert handler. Trantype2 is set back to 0 so that a failure before the new
' BeginTransaction does not roll back the transaction that was already rolled back.
StartSave:

            Trantype2 = 0
            ' The reader and commands are shared fields on MainForm, so any reader or connection
            ' left open by earlier work is closed first; otherwise the Open calls below would fail
            ' on an already-open connection.
            If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
            ' Connection.State is an enum, and any nonzero value, such as Open, counts as True
            ' here.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSqlT = New SqlCommand("select * from DPurchase", TranCon)
            If MainForm.StrSqlT.Connection.State Then MainForm.StrSqlT.Connection.Close()
            ' TranCon has to be open before BeginTransaction can be called on it.
            MainForm.StrSqlT.Connection.Open()
            MainForm.StrSqlT.ExecuteNonQuery()
            ' Trantype2 becomes 1 only after the transaction really exists, so the handler never
            ' calls Rollback on a TRANS that was not begun in this pass.
            TRANS = TranCon.BeginTransaction
            Trantype2 = 1
            ' The counters are read over MainCon from the TRANDB database, outside TRANS.
            MainForm.StrSql = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            ' The query runs once through ExecuteNonQuery and again through ExecuteReader; only
            ' the reader's first row is used.
            MainForm.RSS = MainForm.StrSql.ExecuteReader

            ' These defaults of 1 apply when BControl has no row or the column is null; a stored
            ' DPurIssNo of 41 gives 42.
            Dim DPurIssNo As Long = 1
            Dim RefNo As Double = 1
            Dim YearControl As String = ""
            If MainForm.RSS.Read Then

                If Not MainForm.RSS!DPurIssNo Is DBNull.Value Then DPurIssNo = MainForm.RSS!DPurIssNo + 1
                If Not MainForm.RSS!RefNo Is DBNull.Value Then RefNo = MainForm.RSS!RefNo + 1
                ' Appending "" turns DBNull into an empty string, so YearControl is never null.
                YearControl = IIf(MainForm.RSS!YearControl & "" = "", "", MainForm.RSS!YearControl)

            End If
            If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
            ' SqlClient requires every command on a connection with a pending transaction to carry
            ' that transaction, so all later statements reuse this one enlisted command.
            MainForm.StrSqlT = New SqlCommand("select * from DPurchase", TranCon)
            MainForm.StrSqlT.Transaction = TRANS
            'Increment Bill No

            MainForm.StrSqlT.CommandText = "Update Bcontrol set DPurIssNo=" & DPurIssNo & ",RefNo=" & RefNo
            MainForm.StrSqlT.ExecuteNonQuery()

            ' StrColumn and StrInsert are built side by side: each column name must sit in the
            ' same position as its value, and every pair except the last ends with a comma.
            StrColumn = "CusCode,"
            ' The party code is the number after the backtick, so "Abc`12" gives 12.
            StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "RDate,"
            ' Dates go to SQL Server as quoted text with an abbreviated month name, the same
            ' format used for the date check above.
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "BillDate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "BillNo,"
            ' Doubling apostrophes keeps a bill number such as O'NEIL inside the quoted literal.
            StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtBillNo.Text)), "'", "''") & "',"


            StrColumn = StrColumn & "Bullion,"
            StrInsert = StrInsert & Format(Val(TxtBullion.Text), "0.00") & ","

            StrColumn = StrColumn & "ProCode,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "SubCode,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "Purity,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "Pieces,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "Weight,"
            ' The first row has zero for every weight field and carries only the cash amount and
            ' rate.
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "LessWeight,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "NetWeight,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "PureWeight,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "Wastage,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "Rate,"
            StrInsert = StrInsert & Format(Val(TxtCurRate.Text), "0.00") & ","

            StrColumn = StrColumn & "MakCharge,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "Others,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "Amount,"
            StrInsert = StrInsert & Format(Val(TxtCurAmount.Text), "0.00") & ","

            StrColumn = StrColumn & "metal,"
            ' This takes the first letter of the combo text itself, not the code after the
            ' backtick that the validation above examined; "Abc`D" stores 'A'.
            StrInsert = StrInsert & "'" & UCase(Trim(Mid(CboMetal.Text, 1, 1))) & "',"

            StrColumn = StrColumn & "pcg,"
            ' An empty type combo stores an empty string.
            StrInsert = StrInsert & "'" & UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) & "',"

            StrColumn = StrColumn & "Tax,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "ConvertString,"
            ' ConvertString and Remarks hold the same constants on all three rows, which marks
            ' them as one conversion.
            StrInsert = StrInsert & "'" & "WR" & "',"

            StrColumn = StrColumn & "Remarks,"
            StrInsert = StrInsert & "'" & "Cash To Weight" & "',"

            StrColumn = StrColumn & "RefNo,"
            ' The same RefNo and RecIssNo on all three rows tie them to each other and to the
            ' counters just written.
            StrInsert = StrInsert & RefNo & ","

            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & DPurIssNo & ","

            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "'" & YearControl & "',"

            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "'" & Node_ID & "',"

            StrColumn = StrColumn & "CashCounterCode,"
            ' The cash counter is kept as text after the backtick, with apostrophes doubled, while
            ' the branch codes below pass through Val to become numbers.
            StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "IssBranch,"
            StrInsert = StrInsert & Val(Trim(Mid(CboPBranch.Text, InStr(Trim(CboPBranch.Text), "`") + 1))) & ","


            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "uptime,"
            ' The parts are not zero-padded, so 9:05:07 is stored as "9:5:7".
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'" & "N" & "',"

            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'" & "N" & "',"

            StrColumn = StrColumn & "Projectcode,"
            ' Projectcode is numeric, so the 4 goes in without quotes.
            StrInsert = StrInsert & "" & "4" & ","

            StrColumn = StrColumn & "EntryPoint,"
            StrInsert = StrInsert & "'" & "SMITH CONVERSION" & "',"

            StrColumn = StrColumn & "RecIss,"

            ' Only the exact text RECEIPT gives 'R'; anything else, including a blank combo, gives
            ' 'I'.
            If Trim(CboRecIss.Text) = "RECEIPT" Then
                StrInsert = StrInsert & "'R',"
            Else
                StrInsert = StrInsert & "'I',"
            End If


            ' The final pair has no trailing comma, which closes both lists.
            StrColumn = StrColumn & "AdjFlag"

            StrInsert = StrInsert & "'A'"

            MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"
            MainForm.StrSqlT.ExecuteNonQuery()

            ' The second row again uses the party as CusCode but holds the weight side of the
            ' conversion.
            StrColumn = "CusCode,"
            StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "BillDate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "BillNo,"
            StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtBillNo.Text)), "'", "''") & "',"


            StrColumn = StrColumn & "Bullion,"
            StrInsert = StrInsert & Format(Val(TxtBullion.Text), "0.00") & ","

            StrColumn = StrColumn & "ProCode,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "SubCode,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "Purity,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "Pieces,"
            StrInsert = StrInsert & 0 & ","



            StrColumn = StrColumn & "TranType,"
            ' TranType appears only in this row; here InStr searches the untrimmed text.
            StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)), "'", "''") & "',"

            StrColumn = StrColumn & "Weight,"
            ' Weight, NetWeight and PureWeight all take the entered weight rounded to three
            ' decimals. LessWeight is 0, so the net weight equals the gross; 10.5 is stored as
            ' 10.500.
            StrInsert = StrInsert & Format(Val(TxtCurWeight.Text), "0.000") & ","

            StrColumn = StrColumn & "LessWeight,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "NetWeight,"
            StrInsert = StrInsert & Format(Val(TxtCurWeight.Text), "0.000") & ","

            StrColumn = StrColumn & "PureWeight,"
            StrInsert = StrInsert & Format(Val(TxtCurWeight.Text), "0.000") & ","

            StrColumn = StrColumn & "Wastage,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "Rate,"
            StrInsert = StrInsert & Format(Val(TxtCurRate.Text), "0.00") & ","

            StrColumn = StrColumn & "MakCharge,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "Others,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "Amount,"
            ' The amount is zero here because the cash is already recorded on the first row.
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "metal,"
            StrInsert = StrInsert & "'" & UCase(Trim(Mid(CboMetal.Text, 1, 1))) & "',"

            StrColumn = StrColumn & "pcg,"
            StrInsert = StrInsert & "'" & UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) & "',"

            StrColumn = StrColumn & "Tax,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "ConvertString,"
            StrInsert = StrInsert & "'" & "WR" & "',"

            StrColumn = StrColumn & "Remarks,"
            StrInsert = StrInsert & "'" & "Cash To Weight" & "',"

            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & RefNo & ","

            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & DPurIssNo & ","

            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "'" & YearControl & "',"

            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "'" & Node_ID & "',"

            StrColumn = StrColumn & "CashCounterCode,"
            StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "IssBranch,"
            StrInsert = StrInsert & Val(Trim(Mid(CboPBranch.Text, InStr(Trim(CboPBranch.Text), "`") + 1))) & ","


            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'" & "N" & "',"

            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'" & "N" & "',"

            StrColumn = StrColumn & "Projectcode,"
            StrInsert = StrInsert & "" & "4" & ","

            StrColumn = StrColumn & "EntryPoint,"
            StrInsert = StrInsert & "'" & "SMITH CONVERSION" & "',"

            StrColumn = StrColumn & "RecIss,"

            If Trim(CboRecIss.Text) = "RECEIPT" Then
                StrInsert = StrInsert & "'R',"
            Else
                StrInsert = StrInsert & "'I',"
            End If


            StrColumn = StrColumn & "AdjFlag"

            StrInsert = StrInsert & "'A'"

            MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"
            MainForm.StrSqlT.ExecuteNonQuery()

            StrColumn = "CusCode,"
            ' The third row posts to the transfer account instead of the party.
            StrInsert = Val(DTRANSFERACCODE) & ","

            StrColumn = StrColumn & "RDate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "BillDate,"
            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "BillNo,"
            StrInsert = StrInsert & "'" & Replace(UCase(Trim(TxtBillNo.Text)), "'", "''") & "',"


            StrColumn = StrColumn & "Bullion,"
            StrInsert = StrInsert & Format(Val(TxtBullion.Text), "0.00") & ","

            StrColumn = StrColumn & "ProCode,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "SubCode,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "Purity,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "Pieces,"
            StrInsert = StrInsert & 0 & ","


            StrColumn = StrColumn & "Weight,"
            StrInsert = StrInsert & Format(Val(TxtCurWeight.Text), "0.000") & ","

            StrColumn = StrColumn & "LessWeight,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "NetWeight,"
            StrInsert = StrInsert & Format(Val(TxtCurWeight.Text), "0.000") & ","

            StrColumn = StrColumn & "PureWeight,"
            ' This row carries both the weight and the amount, and it omits the metal and pcg
            ' columns used by the other two rows.
            StrInsert = StrInsert & Format(Val(TxtCurWeight.Text), "0.000") & ","

            StrColumn = StrColumn & "Wastage,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "Rate,"
            StrInsert = StrInsert & Format(Val(TxtCurRate.Text), "0.00") & ","

            StrColumn = StrColumn & "MakCharge,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "Others,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "Amount,"
            StrInsert = StrInsert & Format(Val(TxtCurAmount.Text), "0.00") & ","

            StrColumn = StrColumn & "Tax,"
            StrInsert = StrInsert & 0 & ","

            StrColumn = StrColumn & "ConvertString,"
            StrInsert = StrInsert & "'" & "WR" & "',"

            StrColumn = StrColumn & "Remarks,"
            StrInsert = StrInsert & "'" & "Cash To Weight" & "',"

            StrColumn = StrColumn & "RefNo,"
            StrInsert = StrInsert & RefNo & ","

            StrColumn = StrColumn & "RecIssNo,"
            StrInsert = StrInsert & DPurIssNo & ","

            StrColumn = StrColumn & "YearControl,"
            StrInsert = StrInsert & "'" & YearControl & "',"

            StrColumn = StrColumn & "Node_Id,"
            StrInsert = StrInsert & "'" & Node_ID & "',"

            StrColumn = StrColumn & "CashCounterCode,"
            StrInsert = StrInsert & "'" & Replace(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), "'", "''") & "',"

            StrColumn = StrColumn & "Branch,"
            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

            StrColumn = StrColumn & "IssBranch,"
            StrInsert = StrInsert & Val(Trim(Mid(CboPBranch.Text, InStr(Trim(CboPBranch.Text), "`") + 1))) & ","


            StrColumn = StrColumn & "updated,"
            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

            StrColumn = StrColumn & "uptime,"
            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

            StrColumn = StrColumn & "edi,"
            StrInsert = StrInsert & "'" & "N" & "',"

            StrColumn = StrColumn & "de,"
            StrInsert = StrInsert & "'" & "N" & "',"

            StrColumn = StrColumn & "Projectcode,"
            StrInsert = StrInsert & "" & "4" & ","

            StrColumn = StrColumn & "EntryPoint,"
            StrInsert = StrInsert & "'" & "SMITH CONVERSION" & "',"

            StrColumn = StrColumn & "RecIss,"

            ' The flag is reversed relative to the party rows, so a RECEIPT for the party is
            ' stored as 'I' for the transfer account.
            If Trim(CboRecIss.Text) = "RECEIPT" Then
                StrInsert = StrInsert & "'I',"
            Else
                StrInsert = StrInsert & "'R',"
            End If


            StrColumn = StrColumn & "AdjFlag"

            StrInsert = StrInsert & "'A'"

            MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"
            ' On success, execution falls straight through into alert with Err.Description empty,
            ' and that path performs the commit.
            MainForm.StrSqlT.ExecuteNonQuery()
' Reached both by falling through and by the On Error jump; an empty Err.Description is what
' separates success from failure.
alert:
            ' After the commit only the form reset and the print file remain. A failure there
            ' closes the print file if it was opened and reports the error without a rollback.
            If Trantype2 >= 2 Then
                ' Trantype2 is 3 only after FileOpen has succeeded, so FileClose is called only on
                ' an open file.
                If Trantype2 = 3 Then FileClose(1)
                MsgBox(Err.Description)
                Exit Sub
            End If
            ' A non-empty description means a statement above raised an error.
            If Not Trim(Err.Description) = "" Then
                ' Yes rolls back and restarts the whole save at StartSave, which rereads the
                ' counters so the retry gets fresh numbers. If the error came before
                ' BeginTransaction, Trantype2 is 0 and there is nothing to roll back.
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = vbYes Then
                    If Trantype2 = 1 Then

                        TRANS.Rollback()
                    End If
                    ' Blanked so that a later pass through alert does not see this message as a
                    ' new failure.
                    Err.Description = ""
                    Resume StartSave
                Else
                    ' No rolls back and ends the method with nothing saved.
                    If Trantype2 = 1 Then TRANS.Rollback()
                    Err.Description = ""
                End If
            Else

                ' Trantype2 moves to 2 at once, so a later error in the reset or printing steps
                ' cannot reach a Rollback on a committed transaction.
                TRANS.Commit()
                Trantype2 = 2
                ' The message shows the new RecIssNo, which is also written to Print.txt.
                MsgBox("Amount To Weight Conversion Over : " & DPurIssNo, MsgBoxStyle.Information Or MsgBoxStyle.MsgBoxSetForeground, "J.Doe")

                CmdAdd.Focus()
                ' The RadioNew click handler is invoked directly. The BillDate line below still
                ' reads DtpTranDate after this call, so any change the handler makes to that
                ' control appears in the printout.
                RadioNew_Click(RadioNew, SKClick)

                ' File number 1 is opened for output, which replaces any earlier Print.txt in
                ' SKCurDir.
                FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                Trantype2 = 3
                ' Each label is padded to 12 characters with Space: "RefNo" is 5 characters plus
                ' 7, and "YearControl" is 11 plus 1, so every colon lines up in column 13.
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(RefNo))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(DPurIssNo))
                ' BillType is always written as R, whatever RecIss was chosen.
                PrintLine(1, "BillType" & Space(4) & ":" & "R")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(YearControl))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
                FileClose(1)

            End If

        Else
            ' Declining the confirmation writes nothing; no connection has been touched at this
            ' point.
            MsgBox("No Record Save")
        End If

    End Sub

#End Region

End Class
