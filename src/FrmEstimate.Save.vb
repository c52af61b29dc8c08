' Saves one new estimate: save checks the user, the sales grid rows, a purchase right for some
' company codes, the bill date from DateSession and the tagged lines, and asks for confirmation
' before anything is written. All writes run on a private connection under one SqlTransaction: the
' Bcontrol number, an optional customer update, then sales, return and purchase rows, both stone
' lists, customer items, scheme rows, collection items and an optional alert. AddSqlText turns
' text values into numbered parameters on that command, so each statement starts with
' Parameters.Clear. After commit the user may print, and the form resets to a new entry.
Imports System.ComponentModel

Imports System.Math
Imports System.Data.SqlClient
Imports ADODB

Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds one string value as a parameter on cmd and returns its placeholder name, so callers can
    ''' splice the name into SQL text they build by hand. Names are numbered by the current
    ''' parameter count. Callers must call Parameters.Clear before starting each new statement,
    ''' otherwise the parameters of the earlier statement are sent again with the new one.
    ''' </summary>
    Private Function AddSqlText(ByVal cmd As SqlCommand, ByVal value As String) As String
        ' Worked example: with two parameters already on cmd, this returns "@p2" and the next call
        ' returns "@p3". Numbering starts again at "@p0" after Parameters.Clear.
        Dim name As String = "@p" & cmd.Parameters.Count
        ' A Nothing value is stored as an empty string, so the column always gets '' rather than
        ' NULL through this helper.
        If value Is Nothing Then value = ""
        ' AddWithValue infers the parameter type from the String, so every value added here
        ' travels as Unicode text. SQL Server converts it to the target column type on insert,
        ' which is how StockDate and PlusDate text from the grid can reach date columns.
        cmd.Parameters.AddWithValue(name, value)
        ' The returned name only has meaning for the same cmd whose Parameters collection now
        ' holds the value. Splicing it into another command's text would leave the placeholder
        ' undeclared, and the statement would fail when run.
        Return name
    End Function

    ''' <summary>
    ''' Runs in stages: checks that only read and may exit early, then the Yes/No question, then one
    ''' transaction for every write, then the optional print and the reset. Nothing reaches the
    ''' database until the user answers Yes, and any failure after that point rolls back the whole
    ''' estimate. StrColumn, StrInsert, Cuscode, SkCon and the other shared names used below are
    ''' form-level fields, so their values stay after this method returns.
    ''' </summary>
    Private Sub save()

        Dim RsEst As SqlDataReader
        Dim para1 As System.Data.IDataParameter
        Dim sj As Integer
        Dim RsUnique As SqlClient.SqlDataReader
        Dim Meno As String
        ' TotRcd, MnyDiff and the money and weight variables below are working values for the
        ' scheme and collection loops near the end. Each of those loops resets them at the start
        ' of every item.
        Dim TotRcd, MnyDiff As Double
        Dim LDBilnoo As String
        Dim MnyUsed, MnyTot As Double
        Dim LDPiece As Integer
        Dim MnyNet As Double
        Dim PreIssRec As String
        Dim LDUIpWt As Double

        ' These four flags are filled by the tag loop further down. vbl decides whether the
        ' home-tag password is asked and whether the LogReport alert is written.
        Dim Vbool, VbCancel, vbl, vbe As Boolean
        ' Ai is the shared index for every grid and list loop in this method. Grid loops start at
        ' 1, skipping row 0, while ListView loops start at 0.
        Dim Ai, OrdRow As Integer

        ' Ai is set to 0 before the first loop, which then assigns its own start value anyway.
        Ai = 0

        ' The main form's user code is copied through Val, so blank or non-numeric text becomes 0
        ' and is rejected just below.
        lblUserCode.Text = Val(MainForm.lblUserCode.Text)
        ' A label holding "0", blank text or a name all give 0 through Val, and each of these
        ' stops the save before any check touches the grids.
        If Val(lblUserCode.Text) = 0 Then
            ' The message is the only feedback. The form keeps all entered data, so the user can
            ' log in and save again.
            MsgBox("Invalid User Please Login In Estimate Menu")
            Exit Sub
        End If

        ' An order booking needs a customer name. Other transaction types may be saved without
        ' one.
        If Trim(CboTransactionType.Text) = "ORDER BOOKING" And Trim(TxtName.Text) = "" Then
            ' Trim on both values means a name made only of spaces counts as empty, as does a
            ' transaction type padded with spaces around "ORDER BOOKING".
            MsgBox("Invalid Customer Name")
            Exit Sub
        End If

        ' EntMode is forced to 1 here, so the date-session lookup and the save below take the
        ' new-entry path.
        EntMode = 1
        ' Passing the date through a dd/MMM/yyyy string drops the time of day before the date is
        ' used in any query.
        DtpBillDate.Value = Format(DtpBillDate.Value, "dd/MMM/yyyy")

        ' chk is only a second reference to the sales grid MsfSA. Reading through it reads the
        ' same cells the user sees.
        Dim chk As C1.Win.C1FlexGrid.C1FlexGrid
        chk = MsfSA
        ' Every row from 1 to the last is checked, including a trailing empty row. Such a row has
        ' a blank code cell and is skipped by the test below.
        For Ai = 1 To chk.Rows.Count - 1
            ' A grid code cell may hold text, then a backtick, then the code. Mid starts after the
            ' first backtick, and when there is none InStr gives 0, so the whole cell is read.
            ' Worked example: "ABC`12" and "12" both give 12. Rows whose sub-product code comes
            ' out as 0 are not validated.
            If Val(Val(Mid(Trim(chk.Item(Ai, 11) & ""), InStr(Trim(chk.Item(Ai, 11) & ""), "`") + 1))) = 0 Then
                ' A row skipped here is never checked for weight, pieces or amount. The insert
                ' loop further down filters on column 94 instead, so such a row can still be saved
                ' with SubCode 0 when that total is nonzero.
                Continue For
            End If

            ' Each value is rounded to its stored precision before the zero test. A weight of
            ' 0.0004 formats as "0.000" and counts as zero. The row is rejected only when weight,
            ' pieces and amount are all zero. One nonzero value is enough to pass.
            If Val(Format(Val(chk.Item(Ai, 3) & ""), "0.000")) = 0 And Val(Format(Val(chk.Item(Ai, 6) & ""), "0")) = 0 And Val(Format(Val(chk.Item(Ai, 36) & ""), "0.00")) = 0 Then
                ' The message names no row. The user has to find the line whose weight, pieces and
                ' amount all round to zero.
                MsgBox("Invalid Sales Details. Kindly Check Pieces, Weight and Amount")
                ' The first failing row ends the method, so later rows are not checked at all.
                Exit Sub
            End If
        Next
        ' Setting chk to Nothing only drops this local reference. The grid and its cells stay as
        ' they are.
        chk = Nothing


        ' For the listed company codes, an estimate with a nonzero purchase amount needs the SK26
        ' right for the current user. Other codes skip this check.
        If UCase(Trim(ObviTo.compcode)) = "SRRA4" Or UCase(Trim(ObviTo.compcode)) = "SRRE8" Or UCase(Trim(ObviTo.compcode)) = "SRRH0" Or UCase(Trim(ObviTo.compcode)) = "SRRI0" Or UCase(Trim(ObviTo.compcode)) = "SRRC8" Or UCase(Trim(ObviTo.compcode)) = "SRR83" Then
            ' Val of the purchase total box means any nonzero amount, positive or negative, needs
            ' the right, while blank text counts as zero and passes.
            If Val(TxtEstPAmount.Text) <> 0 Then
                ' SKAccess receives the right code and the numeric user code checked at the start
                ' of the method. Only a False result blocks the save.
                If SKAccess("SK26", Val(lblUserCode.Text)) = False Then
                    MsgBox("You Are Not Allowed Purchase Estimate")
                    Exit Sub
                End If
            End If
        End If

        ' RsCus is reused for the DateSession lookup and then for one SubProduct lookup per sales
        ' row.
        Dim RsCus As SqlClient.SqlDataReader
        ' EntMode was set to 1 a few lines above, so this block always runs in this method.
        If EntMode = 1 Then
            ' The bill date is replaced by the latest CurDate in DateSession for ProjectCode 4,
            ' whatever the user picked. ProjectCode 4 is also the value written into SalesChitWast
            ' and CollectionEst below.
            RsCus = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
            ' Read returns False when DateSession has no row at all. Max over no rows still
            ' returns one row holding NULL, which the inner check catches.
            If RsCus.Read = True Then
                ' A NULL or empty date, or no row at all, closes the form without saving.
                If Trim(RsCus!Dates & "") <> "" Then
                    ' Formatting to dd/MMM/yyyy and assigning back sets the picker to the session
                    ' date with no time part, overriding the date the user chose.
                    DtpBillDate.Value = Format((RsCus!Dates), "dd/MMM/yyyy")
                    ' DateValid is a form field. It is set True only on this path and False on the
                    ' empty-date path below.
                    DateValid = True
                Else
                    MsgBox("Date Session Failed")
                    DateValid = False
                    ' Closing the form ends this estimate session. Exit Sub then stops the save,
                    ' so nothing is written.
                    Me.Close()
                    Exit Sub
                End If
            Else
                ' This branch is for Read returning False. Unlike the branch above, DateValid is
                ' left unchanged.
                MsgBox("Date Session Failed")
                Me.Close()
                Exit Sub
            End If
        End If


        ' All four flags start False for each save, so a result from an earlier save attempt
        ' cannot carry over.
        vbl = False
        Vbool = False
        VbCancel = False
        vbe = False

        Dim ck As C1.Win.C1FlexGrid.C1FlexGrid
        ' ck is another reference to MsfSA. This loop reads the same rows that the validation loop
        ' already passed.
        ck = MsfSA
        ' Every row is checked: the column 85 limit, the SubProduct lookup, and the tag and weight
        ' comparisons.
        For Ai = 1 To ck.Rows.Count - 1
            ' A negative value in column 85 stops the save before anything is written. Ai is the
            ' grid row number shown to the user.
            If Val(ck.Item(Ai, 85) & "") < 0 Then
                MsgBox("Bill Weight Exceed TagWeight at Line " & Ai, MsgBoxStyle.Critical, "S.Solsatro")
                Exit Sub
            End If

            ' Only sub-products whose Taged is not 'N' take part, and a NULL Taged counts as
            ' tagged through isnull. For the listed company codes, a tagged line with an empty
            ' TagID (column 1) sets vbl, which later requires the home-tag password and writes the
            ' LogReport alert.
            RsCus = SKDATA("Select * from SubProduct with (nolock) where SubCode=" & Val(Val(Mid(Trim(ck.Item(Ai, 11) & ""), InStr(Trim(ck.Item(Ai, 11) & ""), "`") + 1))) & " and isnull(Taged,'')<>'N' ", MainCon)
            ' No row means the sub-product is untagged, or not found, so vbl is left unchanged for
            ' this line.
            If RsCus.Read = True Then
                ' This list holds more company codes than the password list below. A code found
                ' only here can set vbl, but no password is asked and no alert is written for it.
                If UCase(Trim(ObviTo.compcode)) = "SRR83" Or UCase(Trim(ObviTo.compcode)) = "SRRL0" Or UCase(Trim(ObviTo.compcode)) = "SRRG0" Or UCase(Trim(ObviTo.compcode)) = "MMMMM" Or UCase(Trim(ObviTo.compcode)) = "IIIII" Or UCase(Trim(ObviTo.compcode)) = "RRRRR" Or UCase(Trim(ObviTo.compcode)) = "JJJJJ" Or UCase(Trim(ObviTo.compcode)) = "NNNNN" Or UCase(Trim(ObviTo.compcode)) = "SRRQ0" Or UCase(Trim(ObviTo.compcode)) = "SRRE0" Or UCase(Trim(ObviTo.compcode)) = "SRRD0" Or UCase(Trim(ObviTo.compcode)) = "SRRB4" Or UCase(Trim(ObviTo.compcode)) = "SRRB5" Or UCase(Trim(ObviTo.compcode)) = "SRRR0" Or UCase(Trim(ObviTo.compcode)) = "SRRA4" Or UCase(Trim(ObviTo.compcode)) = "SRRE8" Or UCase(Trim(ObviTo.compcode)) = "SRRH0" Or UCase(Trim(ObviTo.compcode)) = "SRRI0" Or UCase(Trim(ObviTo.compcode)) = "SRRC8" Or UCase(Trim(ObviTo.compcode)) = "AEJ12" Then
                    ' Column 1 is the TagID. Once any qualifying row has a blank TagID, vbl stays
                    ' True for the rest of the loop.
                    If Trim(ck.Item(Ai, 1) & "") = "" Then
                        vbl = True
                    End If
                End If
            End If
            ' Vbool is set when a row carries both a TagID in column 1 and a DealerTagID in column
            ' 58, whatever the weights are.
            If Trim(ck.Item(Ai, 1) & "") <> "" And Trim(ck.Item(Ai, 58) & "") <> "" Then
                Vbool = True
            End If
            ' vbe is set when the tag gross weight (column 61) is above the billed gross weight
            ' (column 3), compared at three decimals. VbCancel is also set when the same line has
            ' both a TagID and a DealerTagID.
            If Val(Format(Val(ck.Item(Ai, 61) & ""), "0.000")) > Val(Format(Val(ck.Item(Ai, 3) & ""), "0.000")) Then
                ' Worked example: tag gross 10.0004 and billed gross 10.000 both format to 10.000,
                ' so vbe stays False. Tag gross 10.001 sets it.
                vbe = True
                If Trim(ck.Item(Ai, 1) & "") <> "" And Trim(ck.Item(Ai, 58) & "") <> "" Then
                    VbCancel = True
                End If
            End If

        Next
        ' Clears the local reference only. The grid keeps its rows.
        ck = Nothing

        ' The password prompt applies only to these company codes, and only when a home-tag line
        ' was found above. Cancelling or a wrong entry returns before the save question, so
        ' nothing is written.
        If UCase(Trim(ObviTo.compcode)) = "SRRA4" Or UCase(Trim(ObviTo.compcode)) = "SRRE8" Or UCase(Trim(ObviTo.compcode)) = "SRRH0" Or UCase(Trim(ObviTo.compcode)) = "SRRI0" Or UCase(Trim(ObviTo.compcode)) = "SRRC8" Or UCase(Trim(ObviTo.compcode)) = "SRR83" Or UCase(Trim(ObviTo.compcode)) = "SRRL0" Then
            ' vbl was decided in the tag loop above, with that loop's own company-code list.
            If vbl = True Then
                'HOME TAG....
                MsgMessage = "Enter Password for Home Tag"
                MsgTitle = "S.Solsatro"
                ' FrmMsgBox is shared through globals. The input is masked only for this prompt,
                ' and the mask is cleared right after ShowDialog so later uses of the dialog show
                ' plain text.
                FrmMsgBox.TxtInput.PasswordChar = "*"
                ' The input box is emptied first, so text left from an earlier use of the dialog
                ' cannot be taken as the password.
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                ' ShowDialog blocks until the dialog closes. The answer is then read from
                ' MsgReturn below.
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = ""
                ' The typed value is trimmed and upper-cased before it is compared, so case and
                ' surrounding spaces do not matter.
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("HOMETAGPASSWORD", "PARAMTEXT")) Then
                    ' A wrong password ends the method before the save question, so no row is
                    ' written.
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            End If
        End If


        If EntMode = 1 Then
            ' EntMode is 1 at this point, so this Save question is always the one asked here.
            SkCon = MsgBox("Do You Want Save", vbYesNo + vbQuestion, "S.SOLSATRO")

        End If
        ' This edit question needs EntMode 2, which this method never sets.
        If EntMode = 2 Then SkCon = MsgBox("Do You Want Edit", vbYesNo + vbCritical + vbQuestion, "S.SOLSATRO")
        ' Answering No leaves the method with nothing written and no message.
        If SkCon = vbYes Then

            ' All writes below are inside this EntMode 1 branch. After a Yes answer, the estimate
            ' is saved here or rolled back as a whole.
            If EntMode = 1 Then
                Dim cm As C1.Win.C1FlexGrid.C1FlexGrid
                ' cm is the third reference to MsfSA in this method, used only by the sales insert
                ' loop.
                cm = MsfSA
                ' From here on, any runtime error, including a failed ExecuteNonQuery, jumps to
                ' ErrTran. If it happens before BeginTransaction, sj is still 0 and no rollback is
                ' tried there.
                On Error GoTo ErrTran


                ' The last EstNo in BControl is read before the transaction begins. It defaults to
                ' 0 when there is no row or the value is NULL.
                RsEst = SKDATA("Select * from BControl", TranCon)
                ' The box is set to 0 first, so it reads 0 when Bcontrol has no row or a NULL
                ' EstNo.
                txtEstNo.Text = 0
                If RsEst.Read Then
                    If RsEst!EstNo Is DBNull.Value = False Then
                        ' Val keeps only the leading number of the stored value.
                        txtEstNo.Text = Val(RsEst!EstNo)
                    End If
                End If
                ' The reader is closed here. Later SKDATA calls reuse RsEst.
                If RsEst.IsClosed = False Then RsEst.Close()


                ' Meno starts empty and stays empty if the Bcontrol read below finds no row.
                Meno = ""
                Dim ConYear As SqlConnection
                Dim cmdYear As SqlCommand
                Dim rsYear As SqlDataReader
                Dim SQLTran As SqlTransaction
                ' A new connection is opened from TranStr, separate from TranCon. The transaction
                ' started on it is owned by this method alone and is closed in ErrTran or after
                ' commit.
                ConYear = New SqlConnection(TranStr)
                ConYear.Open()

                ' YearControl from Bcontrol is kept in Meno and written into every row of this
                ' estimate. It stays empty when Bcontrol has no row.
                cmdYear = New SqlCommand("select * from Bcontrol", ConYear)
                ' This reader runs before BeginTransaction, so the YearControl read is not part of
                ' the transaction.
                rsYear = cmdYear.ExecuteReader
                If (rsYear.Read) Then
                    ' A NULL YearControl gives an empty string through the & "" test, so Meno
                    ' becomes "". Any other value is copied as it is.
                    Meno = IIf((rsYear!YearControl & "") = "", "", (rsYear!YearControl))
                End If

                ' sj is 0 until the transaction exists. ErrTran reads it to decide whether a
                ' rollback is possible.
                sj = 0
                ' The reader must be closed before ConYear runs other commands, because one
                ' connection cannot run a new command while a reader is open on it.
                If rsYear.IsClosed = False Then rsYear.Close()

                ' From here on every write goes through cmdYear on ConYear under SQLTran, so
                ' sales, returns, purchases, stones, order items, scheme rows and the alert commit
                ' or roll back as one unit.
                SQLTran = ConYear.BeginTransaction

                ' sj marks that SQLTran exists. The rollback below runs only when sj is 1, because
                ' SQLTran is unassigned before BeginTransaction.
                sj = 1

                ' ADO.NET requires a command on a connection with a pending local transaction to
                ' name that transaction. Without this line, every ExecuteNonQuery below would
                ' throw InvalidOperationException.
                cmdYear.Transaction = SQLTran
                ' This writes the value just read back into Bcontrol inside the new transaction.
                ' Under SQL Server's default locking, that update holds a write lock on the
                ' Bcontrol row until commit or rollback, so another save that reaches this same
                ' update waits until this one finishes.
                cmdYear.CommandText = "update Bcontrol Set Estno=" & Val(txtEstNo.Text)
                ' The update has no WHERE clause, so every Bcontrol row gets this EstNo.
                cmdYear.ExecuteNonQuery()
                ' Numbering restarts at 1 for each save, whatever Bcontrol held. The loop below
                ' then takes the first number with no Estimate row on this bill date.
                txtEstNo.Text = 0
' GoTo L0 below jumps back here. txtEstNo.Text carries the counter between probes.
L0:
                ' Probe loop: the number is raised by one until the select finds no Estimate row
                ' with this EstNo and EstDate. Worked example: if estimates 1, 2 and 3 already
                ' exist for the bill date, the probes are 1, 2, 3 and 4, and the new estimate gets
                ' 4.
                txtEstNo.Text = Val(txtEstNo.Text) + 1
                ' The lookup runs on TranCon with nolock, not on the transaction connection
                ' ConYear. The number is unique per date only, so the same EstNo can exist on
                ' other dates.
                RsEst = SKDATA("Select * from Estimate with (nolock) where EstNo=" & Val(txtEstNo.Text) & " and EstDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "'", TranCon)
                ' A found row means the number is taken on this date, so the loop tries the next
                ' number. No row ends the probe with the current number.
                If RsEst.Read = True Then
                    ' Each probe assigns a new reader to RsEst. The loop has no upper limit and
                    ' stops only at the first free number.
                    GoTo L0
                End If

                ' Stores the chosen number in Bcontrol as part of the same transaction, so it
                ' rolls back together with the estimate rows.
                cmdYear.CommandText = "update Bcontrol set EstNo=" & Val(txtEstNo.Text)
                ' This update also has no WHERE clause, so every Bcontrol row takes the chosen
                ' number.
                cmdYear.ExecuteNonQuery()

                ' Cuscode is a form field. Every later insert takes its customer code from it, and
                ' TCusCode in the scheme rows does too.
                Cuscode = Val(TxtCusCode.Text)
                ' A customer code of 0 means no customer record, so the update is skipped and the
                ' rows below store CusCode 0.
                If Val(Cuscode) = 0 Then
                Else
                    ' This is the first statement with parameters on cmdYear, so the PanNo
                    ' parameter becomes @p0.
                    cmdYear.Parameters.Clear()
                    ' StrColumn holds a SET list here. The insert loops below reuse the same field
                    ' for column lists.
                    StrColumn = "PanNo="
                    ' PanNo is upper-cased and trimmed and goes in as a parameter. The remaining
                    ' values are fixed flags.
                    StrColumn = StrColumn & AddSqlText(cmdYear, UCase(Trim(TxtPanNo1.Text))) & ","
                    ' Accounts is set to 'Y' and the transfer and backup markers are blanked on
                    ' every save with a customer.
                    StrColumn = StrColumn & "Accounts='Y',"
                    StrColumn = StrColumn & "Transfered='',bckup='',"

                    StrColumn = StrColumn & "baddebts="
                    StrColumn = StrColumn & "'N',"

                    StrColumn = StrColumn & "updated="
                    ' updated is today's date from the clock, while the estimate rows use the
                    ' DateSession date in DtpBillDate, so the two can differ.
                    StrColumn = StrColumn & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime="
                    ' uptime is built without zero padding. Worked example: 9 hours, 5 minutes and
                    ' 7 seconds give '9:5:7'. The same pattern is used for every uptime and
                    ' InsertTime column in this method.
                    StrColumn = StrColumn & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    StrColumn = StrColumn & "edi="
                    StrColumn = StrColumn & "'Y',"
                    StrColumn = StrColumn & "de="
                    ' de is the last item, so it has no trailing comma before the WHERE clause.
                    StrColumn = StrColumn & "'N'"

                    ' The Customer table is reached by database name on the same connection, so
                    ' this update is part of SQLTran and rolls back with the estimate.
                    cmdYear.CommandText = "update " & MAINDB & ".Dbo.Customer set " & StrColumn & " where cuscode=" & Cuscode
                    ' Cuscode is placed into the text as a number, so cuscode=12 matches the
                    ' customer code entered on the form.
                    cmdYear.ExecuteNonQuery()
                End If

                ' Rows run from 1 to the last grid row. Only column 94 decides whether a row is
                ' written; the code checks that passed validation above are not repeated here.
                For Ai = 1 To cm.Rows.Count - 1
                    ' Column 94 must be nonzero for a sales line to be saved. Zero lines are left
                    ' out without any message.
                    If Val(cm.Item(Ai, 94) & "") = 0 Then Continue For
                    ' Parameters from the previous row are removed so the @p numbering for this
                    ' insert starts again at @p0.
                    cmdYear.Parameters.Clear()
                    ' The column and value lists are built side by side. Each column name appended
                    ' to StrColumn needs a value appended to StrInsert in the same position, or
                    ' the insert fails or fills the wrong column.
                    StrColumn = "TagID,"
                    ' TagID goes in as a parameter, so text with an apostrophe is stored as typed.
                    StrInsert = AddSqlText(cmdYear, Trim(cm.Item(Ai, 1) & "")) & ","
                    StrColumn = StrColumn & "Home,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(cm.Item(Ai, 2) & "")) & ","

                    ' Worked example: a cell holding "12.3456" becomes 12.346 in the SQL text, and
                    ' an empty cell becomes 0.000.
                    StrColumn = StrColumn & "GrsWeight,"
                    ' Numbers are placed into the SQL text as literals formatted by VB Format. The
                    ' text must use '.' as the decimal mark for SQL Server to read it, so the
                    ' culture in use decides whether the insert works.
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 3) & ""), "0.000") & ","

                    StrColumn = StrColumn & "TagGrsWeight,"
                    ' Column 61 is the same tag gross weight that the tag loop compared with
                    ' column 3.
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 61) & ""), "0.000") & ","

                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 4) & ""), "0.000") & ","

                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 5) & ""), "0.000") & ","

                    StrColumn = StrColumn & "TagNetWeight,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 62) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Purity,"
                    ' Purity keeps two decimals, while PureWeight and the other weights keep
                    ' three.
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 47) & ""), "0.00") & ","

                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 48) & ""), "0.000") & ","

                    StrColumn = StrColumn & "DiaWt,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 49) & ""), "0.000") & ","

                    StrColumn = StrColumn & "TagDiaWt,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 64) & ""), "0.000") & ","

                    StrColumn = StrColumn & "DiaWtCt,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 50) & ""), "0.000") & ","

                    StrColumn = StrColumn & "DiaWtGm,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 51) & ""), "0.000") & ","

                    StrColumn = StrColumn & "StnWt,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 52) & ""), "0.000") & ","

                    StrColumn = StrColumn & "TagStnWt,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 66) & ""), "0.000") & ","

                    StrColumn = StrColumn & "StnWtCt,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 53) & ""), "0.000") & ","

                    StrColumn = StrColumn & "StnWtGm,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 54) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Pieces,"
                    ' Format "0" keeps whole pieces only. Worked example: 2.6 is written as 3.
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 6) & ""), "0") & ","

                    StrColumn = StrColumn & "TagPieces,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 60) & ""), "0") & ","

                    StrColumn = StrColumn & "Wastage,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 7) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Making,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 8) & ""), "0.00") & ","

                    StrColumn = StrColumn & "HM,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 9) & ""), "0.00") & ","

                    StrColumn = StrColumn & "ProCode,"
                    ' ProCode and SubCode use the same after-the-backtick parse as the validation
                    ' loop above.
                    StrInsert = StrInsert & "" & Val(Val(Mid(Trim(cm.Item(Ai, 10) & ""), InStr(Trim(cm.Item(Ai, 10) & ""), "`") + 1))) & ","

                    StrColumn = StrColumn & "SubCode,"
                    ' SubCode comes from the same column 11 that the validation loop read, so a
                    ' row written with SubCode 0 is one that validation skipped.
                    StrInsert = StrInsert & "" & Val(Val(Mid(Trim(cm.Item(Ai, 11) & ""), InStr(Trim(cm.Item(Ai, 11) & ""), "`") + 1))) & ","

                    StrColumn = StrColumn & "Counter,"
                    ' Counter is plain Val of the cell, so "3A" is written as 3 and text with no
                    ' leading number as 0.
                    StrInsert = StrInsert & "" & Val(cm.Item(Ai, 12) & "") & ","

                    StrColumn = StrColumn & "StoneLine,"
                    StrInsert = StrInsert & "" & Val(cm.Item(Ai, 76) & "") & ","


                    StrColumn = StrColumn & "RateId,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 14) & ""), "0.00") & ","

                    StrColumn = StrColumn & "TagRateId,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 63) & ""), "0.00") & ","

                    StrColumn = StrColumn & "Type,"
                    ' Type and TagType below are both filled from column 15, so the two stored
                    ' values are always equal for sales lines.
                    StrInsert = StrInsert & "" & Val(cm.Item(Ai, 15) & "") & ","

                    StrColumn = StrColumn & "TagType,"
                    StrInsert = StrInsert & "" & Val(cm.Item(Ai, 15) & "") & ","


                    StrColumn = StrColumn & "SalesMan,"
                    ' Column 95 is the salesman code that the salesman box stores for the current
                    ' row after an Operator lookup, already reduced to a number by Val.
                    StrInsert = StrInsert & "" & Val(cm.Item(Ai, 95) & "") & ","

                    StrColumn = StrColumn & "SizeCode,"
                    StrInsert = StrInsert & "" & Val(cm.Item(Ai, 17) & "") & ","

                    StrColumn = StrColumn & "MCfix,"
                    ' The MC, HM and Was columns 18 to 29 are copied in groups of fixed, per gram,
                    ' per piece and percent. The three HM and MC groups keep two decimals; Wasfix,
                    ' Wasgm and Waspcs keep three, and Wasper keeps two.
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 18) & ""), "0.00") & ","

                    StrColumn = StrColumn & "MCgm,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 19) & ""), "0.00") & ","

                    StrColumn = StrColumn & "MCpcs,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 20) & ""), "0.00") & ","

                    StrColumn = StrColumn & "MCper,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 21) & ""), "0.00") & ","

                    StrColumn = StrColumn & "HMfix,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 22) & ""), "0.00") & ","

                    StrColumn = StrColumn & "HMgm,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 23) & ""), "0.00") & ","

                    StrColumn = StrColumn & "HMpcs,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 24) & ""), "0.00") & ","

                    StrColumn = StrColumn & "HMper,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 25) & ""), "0.00") & ","

                    StrColumn = StrColumn & "Wasfix,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 26) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Wasgm,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 27) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Waspcs,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 28) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Wasper,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 29) & ""), "0.00") & ","

                    StrColumn = StrColumn & "StoneWt,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 30) & ""), "0.000") & ","

                    StrColumn = StrColumn & "DiamondWt,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 31) & ""), "0.000") & ","

                    StrColumn = StrColumn & "StoneAmt,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 32) & ""), "0.00") & ","

                    StrColumn = StrColumn & "TagStoneAmt,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 67) & ""), "0.00") & ","

                    StrColumn = StrColumn & "TagStonePcs,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 69) & ""), "0.00") & ","

                    StrColumn = StrColumn & "DiamondPcs,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 70) & ""), "0.00") & ","

                    StrColumn = StrColumn & "StonePcs,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 71) & ""), "0.00") & ","

                    StrColumn = StrColumn & "DiamondAmt,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 33) & ""), "0.00") & ","

                    StrColumn = StrColumn & "TagDiamondAmt,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 65) & ""), "0.00") & ","

                    StrColumn = StrColumn & "TagDiamondPcs,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 68) & ""), "0.00") & ","


                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 34) & ""), "0.00") & ","

                    StrColumn = StrColumn & "CateGoryCode,"
                    ' CateGoryCode is text from column 35 and goes in as a parameter, not as a
                    ' literal.
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(cm.Item(Ai, 35) & "")) & ","

                    StrColumn = StrColumn & "Amount,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 36) & ""), "0.00") & ","

                    StrColumn = StrColumn & "TaxPer,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 37) & ""), "0.00") & ","

                    StrColumn = StrColumn & "Tax,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 38) & ""), "0.00") & ","

                    StrColumn = StrColumn & "Total,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 39) & ""), "0.00") & ","

                    StrColumn = StrColumn & "AmtBeforeDisc,"
                    ' The before-discount values come from columns 102, 100 and 101, in that
                    ' order, for amount, tax and total, and Discount comes from column 103.
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 102) & ""), "0.00") & ","

                    StrColumn = StrColumn & "TaxBeforeDisc,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 100) & ""), "0.00") & ","

                    StrColumn = StrColumn & "TotalBeforeDisc,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 101) & ""), "0.00") & ","

                    StrColumn = StrColumn & "Discount,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 103) & ""), "0.00") & ","

                    StrColumn = StrColumn & "Grate,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 40) & ""), "0.00") & ","

                    StrColumn = StrColumn & "SRate,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 41) & ""), "0.00") & ","

                    StrColumn = StrColumn & "Metal,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(cm.Item(Ai, 42) & "")) & ","

                    StrColumn = StrColumn & "StoneTax,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 43) & ""), "0.00") & ","

                    StrColumn = StrColumn & "DiamondTax,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 44) & ""), "0.00") & ","


                    StrColumn = StrColumn & "YearControl,"
                    ' Meno is the YearControl read from Bcontrol before the transaction. Every row
                    ' of this estimate carries the same value.
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(Meno)) & ","

                    StrColumn = StrColumn & "BillType,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(cm.Item(Ai, 45) & "")) & ","

                    StrColumn = StrColumn & "RecIss,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(cm.Item(Ai, 46) & "")) & ","

                    StrColumn = StrColumn & "OpenCloseSet,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(cm.Item(Ai, 55) & "")) & ","

                    StrColumn = StrColumn & "SalesCode,"
                    StrInsert = StrInsert & "" & Val(cm.Item(Ai, 56) & "") & ","

                    StrColumn = StrColumn & "STaxCode,"
                    StrInsert = StrInsert & "" & Val(cm.Item(Ai, 57) & "") & ","

                    StrColumn = StrColumn & "DealerTagID,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(cm.Item(Ai, 58) & "")) & ","

                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(cm.Item(Ai, 59) & "")) & ","

                    StrColumn = StrColumn & "Maker,"
                    ' Column 72 is the vendor code that the vendor combo writes for the row. It is
                    ' 0 when the chosen entry had no positive code after the backtick.
                    StrInsert = StrInsert & "" & Val(Trim(cm.Item(Ai, 72) & "")) & ","


                    StrColumn = StrColumn & "TagNo,"
                    StrInsert = StrInsert & "" & Val(Trim(cm.Item(Ai, 73) & "")) & ","

                    StrColumn = StrColumn & "Certificate,"
                    ' Certificate is upper-cased before it becomes a parameter, so "ab12" is
                    ' stored as "AB12".
                    StrInsert = StrInsert & AddSqlText(cmdYear, UCase(Trim(cm.Item(Ai, 74) & ""))) & ","

                    StrColumn = StrColumn & "PC,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 75) & ""), "0.00") & ","


                    StrColumn = StrColumn & "Estdate,"
                    ' Dates go in as 'dd/MMM/yyyy' literals. MMM gives the month name of the
                    ' current culture, and the SQL Server session must be able to read that name
                    ' as a date.
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "Duedate,"
                    ' The due date picker is formatted the same way, so any time part it holds is
                    ' dropped from the literal.
                    StrInsert = StrInsert & "'" & Format(DtpDueDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "Node_Id,"
                    ' Node_ID is a form-level value passed as a parameter. Every row in this save
                    ' gets the same node.
                    StrInsert = StrInsert & AddSqlText(cmdYear, Node_ID) & ","

                    StrColumn = StrColumn & "RefNo,"
                    ' RefNo is always 0 for estimate rows.
                    StrInsert = StrInsert & "" & 0 & ","
                    StrColumn = StrColumn & "CusCode,"
                    StrInsert = StrInsert & "" & Val(Cuscode) & ","

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "upstaff,"
                    ' upstaff is the numeric user code checked at the start of the method.
                    StrInsert = StrInsert & "" & Val(lblUserCode.Text) & ","

                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    ' Only an order delivery adds OrderNo and Advance. For other types these
                    ' columns are left out and take whatever the table supplies.
                    If Trim(CboTransactionType.Text) = "ORDER DELIVERY" Then
                        StrColumn = StrColumn & "OrderNo,"
                        ' OrderNo is the trimmed order combo text, passed as a parameter, so it is
                        ' stored as text.
                        StrInsert = StrInsert & AddSqlText(cmdYear, Trim(CboOrderNo.Text)) & ","

                        StrColumn = StrColumn & "Advance,"
                        ' Advance is taken from the balance box TxtBal, formatted to two decimals.
                        StrInsert = StrInsert & "" & Format(Val(TxtBal.Text), "0.00") & ","
                    End If

                    StrColumn = StrColumn & "DiscFlag,"
                    ' DiscFlag is upper-cased, so a lower-case flag typed in column 98 is stored
                    ' in capitals.
                    StrInsert = StrInsert & AddSqlText(cmdYear, UCase(Trim(cm.Item(Ai, 98) & ""))) & ","

                    StrColumn = StrColumn & "DiscVal,"
                    ' DiscVal is written as a quoted string literal, unlike the other numeric
                    ' columns.
                    StrInsert = StrInsert & "'" & Format(Val(cm.Item(Ai, 99) & ""), "0.000") & "',"

                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"


                    StrColumn = StrColumn & "PPrg,"
                    ' PPrg and the purchase-side columns 105 to 120 below are written for every
                    ' saved sales line, as zeros when their cells are blank.
                    StrInsert = StrInsert & AddSqlText(cmdYear, UCase(Trim(cm.Item(Ai, 105) & ""))) & ","

                    StrColumn = StrColumn & "PurRate,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 106) & ""), "0.00") & ","

                    StrColumn = StrColumn & "PPurity,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 107) & ""), "0.000") & ","

                    StrColumn = StrColumn & "PRate,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 108) & ""), "0.00") & ","

                    StrColumn = StrColumn & "PWasPer,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 109) & ""), "0.000") & ","

                    StrColumn = StrColumn & "PWasGm,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 110) & ""), "0.000") & ","

                    StrColumn = StrColumn & "PWasFix,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 111) & ""), "0.000") & ","

                    StrColumn = StrColumn & "PWasPcs,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 112) & ""), "0.000") & ","

                    StrColumn = StrColumn & "PMCPer,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 113) & ""), "0.00") & ","

                    StrColumn = StrColumn & "PMCGm,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 114) & ""), "0.00") & ","

                    StrColumn = StrColumn & "PMCFix,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 115) & ""), "0.00") & ","

                    StrColumn = StrColumn & "PMCPcs,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 116) & ""), "0.00") & ","

                    StrColumn = StrColumn & "PHMPer,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 117) & ""), "0.00") & ","

                    StrColumn = StrColumn & "PHMGm,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 118) & ""), "0.00") & ","

                    StrColumn = StrColumn & "PHMFix,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 119) & ""), "0.00") & ","

                    StrColumn = StrColumn & "PHMPcs,"
                    StrInsert = StrInsert & "" & Format(Val(cm.Item(Ai, 120) & ""), "0.00") & ","

                    ' StockDate and PlusDate are added only when their cells are non-empty, so a
                    ' blank cell leaves the column to the table default instead of storing ''.
                    If Trim(cm.Item(Ai, 121) & "") <> "" Then
                        ' StockDate text is passed as typed. SQL Server must be able to convert it
                        ' when the column holds a date.
                        StrColumn = StrColumn & "StockDate,"
                        StrInsert = StrInsert & AddSqlText(cmdYear, Trim(cm.Item(Ai, 121) & "")) & ","
                    End If
                    If Trim(cm.Item(Ai, 122) & "") <> "" Then
                        StrColumn = StrColumn & "PlusDate,"
                        StrInsert = StrInsert & AddSqlText(cmdYear, Trim(cm.Item(Ai, 122) & "")) & ","
                    End If

                    StrColumn = StrColumn & "WholeSale3,"
                    ' WholeSale3 is plain Val of column 124, so a blank cell gives 0.
                    StrInsert = StrInsert & "" & Val(Trim(cm.Item(Ai, 124) & "")) & ","

                    StrColumn = StrColumn & "Branch,"
                    ' The branch code is the number after the first backtick in the branch combo
                    ' text, or the whole text when there is no backtick.
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    ' EstNo is always the last column, so every column added before it ends with a
                    ' trailing comma.
                    StrColumn = StrColumn & "EstNo"
                    ' EstNo is the number chosen by the probe loop, so all rows of this save share
                    ' one estimate number and bill date.
                    StrInsert = StrInsert & "" & Val(txtEstNo.Text)

                    ' Worked example: a row with TagID "T1" and home "H" starts as insert into
                    ' Estimate(TagID,Home,GrsWeight,...) values (@p0,@p1,12.346,...), with the
                    ' text values in the parameters and the numbers in the SQL text.
                    cmdYear.CommandText = "insert into Estimate(" & StrColumn & ") values (" & StrInsert & ")"
                    ' A failure here jumps to ErrTran, which rolls back every row written so far
                    ' in this save.
                    cmdYear.ExecuteNonQuery()

                Next
                ' Drops the local reference only. The sales grid keeps its rows after the save.
                cm = Nothing

                Dim cs As C1.Win.C1FlexGrid.C1FlexGrid
                ' cs refers to the return grid MsfSR, whose rows go into the same Estimate table.
                cs = MsfSR


                ' Sales returns go into the same Estimate table as sales. Lines with a zero value
                ' in column 94 are skipped here too.
                For Ai = 1 To cs.Rows.Count - 1
                    ' Column 94 on the return grid is set on row change to column 90 plus column
                    ' 93, but only when column 82 differs from column 3. A row where the two are
                    ' equal keeps whatever column 94 already held.
                    If Val(cs.Item(Ai, 94) & "") = 0 Then Continue For
                    cmdYear.Parameters.Clear()

                    ' The return insert starts a new column list. Parameters were cleared just
                    ' above, so TagID is again @p0.
                    StrColumn = "TagID,"
                    StrInsert = AddSqlText(cmdYear, Trim(cs.Item(Ai, 1) & "")) & ","

                    StrColumn = StrColumn & "Home,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(cs.Item(Ai, 2) & "")) & ","

                    StrColumn = StrColumn & "GrsWeight,"
                    ' The return grid takes gross weight, net weight, pieces, amount, tax and
                    ' total from columns 82, 84, 81, 92, 93 and 94, not from the columns the sales
                    ' grid uses.
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 82) & ""), "0.000") & ","


                    StrColumn = StrColumn & "TagGrsWeight,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 61) & ""), "0.000") & ","

                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 4) & ""), "0.000") & ","

                    StrColumn = StrColumn & "NetWeight,"
                    ' Column 84 is kept by the return grid's edit handlers as column 82 minus
                    ' column 83. Worked example: 10.000 and 0.500 give 9.500.
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 84) & ""), "0.000") & ","

                    StrColumn = StrColumn & "TagNetWeight,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 62) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Purity,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 47) & ""), "0.00") & ","

                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 48) & ""), "0.000") & ","

                    StrColumn = StrColumn & "DiaWt,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 49) & ""), "0.000") & ","

                    StrColumn = StrColumn & "TagDiaWt,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 64) & ""), "0.000") & ","

                    StrColumn = StrColumn & "DiaWtCt,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 50) & ""), "0.000") & ","

                    StrColumn = StrColumn & "DiaWtGm,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 51) & ""), "0.000") & ","

                    StrColumn = StrColumn & "StnWt,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 52) & ""), "0.000") & ","

                    StrColumn = StrColumn & "TagStnWt,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 66) & ""), "0.000") & ","

                    StrColumn = StrColumn & "StnWtCt,"
                    ' StnWtCt is formatted to two decimals here, where the sales loop uses three.
                    ' Worked example: 1.2345 is written as 1.23.
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 53) & ""), "0.00") & ","

                    StrColumn = StrColumn & "StnWtGm,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 54) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Pieces,"
                    ' Pieces comes from column 81, one of the two return grid columns that accept
                    ' typing.
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 81) & ""), "0") & ","

                    StrColumn = StrColumn & "TagPieces,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 60) & ""), "0") & ","

                    StrColumn = StrColumn & "Wastage,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 7) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Making,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 8) & ""), "0.00") & ","

                    StrColumn = StrColumn & "HM,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 9) & ""), "0.00") & ","

                    StrColumn = StrColumn & "ProCode,"
                    StrInsert = StrInsert & "" & Val(Val(Mid(Trim(cs.Item(Ai, 10) & ""), InStr(Trim(cs.Item(Ai, 10) & ""), "`") + 1))) & ","

                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & "" & Val(Val(Mid(Trim(cs.Item(Ai, 11) & ""), InStr(Trim(cs.Item(Ai, 11) & ""), "`") + 1))) & ","

                    StrColumn = StrColumn & "Counter,"
                    StrInsert = StrInsert & "" & Val(cs.Item(Ai, 12) & "") & ","

                    StrColumn = StrColumn & "StoneLine,"
                    ' StoneLine comes from column 13 here, where the sales grid uses column 76.
                    StrInsert = StrInsert & "" & Val(cs.Item(Ai, 13) & "") & ","


                    StrColumn = StrColumn & "RateId,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 14) & ""), "0.00") & ","

                    StrColumn = StrColumn & "TagRateId,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 63) & ""), "0.00") & ","

                    StrColumn = StrColumn & "Type,"
                    StrInsert = StrInsert & "" & Val(cs.Item(Ai, 15) & "") & ","

                    StrColumn = StrColumn & "TagType,"
                    StrInsert = StrInsert & "" & Val(cs.Item(Ai, 15) & "") & ","


                    StrColumn = StrColumn & "SalesMan,"
                    ' SalesMan uses column 95 on the return grid as well.
                    StrInsert = StrInsert & "" & Val(cs.Item(Ai, 95) & "") & ","

                    StrColumn = StrColumn & "SizeCode,"
                    StrInsert = StrInsert & "" & Val(cs.Item(Ai, 17) & "") & ","

                    StrColumn = StrColumn & "MCfix,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 18) & ""), "0.00") & ","

                    StrColumn = StrColumn & "MCgm,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 19) & ""), "0.00") & ","

                    StrColumn = StrColumn & "MCpcs,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 20) & ""), "0.00") & ","

                    StrColumn = StrColumn & "MCper,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 21) & ""), "0.00") & ","

                    StrColumn = StrColumn & "HMfix,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 22) & ""), "0.00") & ","

                    StrColumn = StrColumn & "HMgm,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 23) & ""), "0.00") & ","

                    StrColumn = StrColumn & "HMpcs,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 24) & ""), "0.00") & ","

                    StrColumn = StrColumn & "HMper,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 25) & ""), "0.00") & ","

                    StrColumn = StrColumn & "Wasfix,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 26) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Wasgm,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 27) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Waspcs,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 28) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Wasper,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 29) & ""), "0.00") & ","

                    StrColumn = StrColumn & "StoneWt,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 30) & ""), "0.000") & ","

                    StrColumn = StrColumn & "DiamondWt,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 31) & ""), "0.000") & ","

                    StrColumn = StrColumn & "StoneAmt,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 32) & ""), "0.00") & ","

                    StrColumn = StrColumn & "TagStoneAmt,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 67) & ""), "0.00") & ","

                    StrColumn = StrColumn & "TagStonePcs,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 69) & ""), "0.00") & ","

                    StrColumn = StrColumn & "DiamondPcs,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 70) & ""), "0.00") & ","

                    StrColumn = StrColumn & "StonePcs,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 71) & ""), "0.00") & ","

                    StrColumn = StrColumn & "DiamondAmt,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 33) & ""), "0.00") & ","

                    StrColumn = StrColumn & "TagDiamondAmt,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 65) & ""), "0.00") & ","

                    StrColumn = StrColumn & "TagDiamondPcs,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 68) & ""), "0.00") & ","

                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 34) & ""), "0.00") & ","

                    StrColumn = StrColumn & "CateGoryCode,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(cs.Item(Ai, 35) & "")) & ","

                    StrColumn = StrColumn & "Amount,"
                    ' Column 92 is a copy of column 90, set by the return grid's row-change
                    ' calculation, so Amount is the recomputed return value.
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 92) & ""), "0.00") & ","

                    StrColumn = StrColumn & "TaxPer,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 37) & ""), "0.00") & ","

                    StrColumn = StrColumn & "Tax,"
                    ' Column 93 is column 38 less the derived wastage share, kept to two decimals.
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 93) & ""), "0.00") & ","

                    StrColumn = StrColumn & "Total,"
                    ' No discount or before-discount columns are written for returns, so those
                    ' fields are left to the table.
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 94) & ""), "0.00") & ","

                    StrColumn = StrColumn & "Grate,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 40) & ""), "0.00") & ","

                    StrColumn = StrColumn & "SRate,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 41) & ""), "0.00") & ","

                    StrColumn = StrColumn & "Metal,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(cs.Item(Ai, 42) & "")) & ","

                    StrColumn = StrColumn & "StoneTax,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 43) & ""), "0.00") & ","

                    StrColumn = StrColumn & "DiamondTax,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 44) & ""), "0.00") & ","


                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(Meno)) & ","

                    StrColumn = StrColumn & "BillType,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(cs.Item(Ai, 45) & "")) & ","

                    StrColumn = StrColumn & "RecIss,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(cs.Item(Ai, 46) & "")) & ","

                    StrColumn = StrColumn & "OpenCloseSet,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(cs.Item(Ai, 55) & "")) & ","

                    StrColumn = StrColumn & "SalesCode,"
                    StrInsert = StrInsert & "" & Val(cs.Item(Ai, 56) & "") & ","

                    StrColumn = StrColumn & "STaxCode,"
                    StrInsert = StrInsert & "" & Val(cs.Item(Ai, 57) & "") & ","

                    StrColumn = StrColumn & "DealerTagID,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(cs.Item(Ai, 58) & "")) & ","

                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(cs.Item(Ai, 59) & "")) & ","

                    StrColumn = StrColumn & "Maker,"
                    StrInsert = StrInsert & "" & Val(Trim(cs.Item(Ai, 72) & "")) & ","

                    StrColumn = StrColumn & "TagNo,"
                    StrInsert = StrInsert & "" & Val(Trim(cs.Item(Ai, 73) & "")) & ","


                    StrColumn = StrColumn & "Certificate,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, UCase(Trim(cs.Item(Ai, 74) & ""))) & ","

                    StrColumn = StrColumn & "PC,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 75) & ""), "0.00") & ","

                    StrColumn = StrColumn & "Estdate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "Duedate,"
                    StrInsert = StrInsert & "'" & Format(DtpDueDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Node_ID) & ","

                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "" & 0 & ","


                    StrColumn = StrColumn & "CusCode,"
                    ' A return line can carry its own customer code in column 100. When that is 0,
                    ' the estimate's customer is used.
                    If Val(cs.Item(Ai, 100) & "") = 0 Then
                        StrInsert = StrInsert & "" & Val(Cuscode) & ","
                    Else
                        ' On the return grid, column 100 holds a customer code. In the sales grid
                        ' the same number is the tax-before-discount column.
                        StrInsert = StrInsert & "" & Val(cs.Item(Ai, 100) & "") & ","
                    End If

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & "" & Val(lblUserCode.Text) & ","

                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    If Trim(CboTransactionType.Text) = "ORDER DELIVERY" Then
                        StrColumn = StrColumn & "OrderNo,"
                        StrInsert = StrInsert & AddSqlText(cmdYear, Trim(CboOrderNo.Text)) & ","

                        StrColumn = StrColumn & "Advance,"
                        StrInsert = StrInsert & "" & Format(Val(TxtBal.Text), "0.00") & ","
                    End If

                    StrColumn = StrColumn & "DiscFlag,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, UCase(Trim(cs.Item(Ai, 98) & ""))) & ","

                    StrColumn = StrColumn & "DiscVal,"
                    StrInsert = StrInsert & "'" & Format(Val(cs.Item(Ai, 99) & ""), "0.000") & "',"


                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"


                    StrColumn = StrColumn & "PPrg,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, UCase(Trim(cs.Item(Ai, 105) & ""))) & ","

                    StrColumn = StrColumn & "PurRate,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 106) & ""), "0.00") & ","

                    StrColumn = StrColumn & "PPurity,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 107) & ""), "0.000") & ","

                    StrColumn = StrColumn & "PRate,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 108) & ""), "0.00") & ","

                    StrColumn = StrColumn & "PWasPer,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 109) & ""), "0.000") & ","

                    StrColumn = StrColumn & "PWasGm,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 110) & ""), "0.000") & ","

                    StrColumn = StrColumn & "PWasFix,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 111) & ""), "0.000") & ","

                    StrColumn = StrColumn & "PWasPcs,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 112) & ""), "0.000") & ","

                    StrColumn = StrColumn & "PMCPer,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 113) & ""), "0.00") & ","

                    StrColumn = StrColumn & "PMCGm,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 114) & ""), "0.00") & ","

                    StrColumn = StrColumn & "PMCFix,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 115) & ""), "0.00") & ","

                    StrColumn = StrColumn & "PMCPcs,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 116) & ""), "0.00") & ","

                    StrColumn = StrColumn & "PHMPer,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 117) & ""), "0.00") & ","

                    StrColumn = StrColumn & "PHMGm,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 118) & ""), "0.00") & ","

                    StrColumn = StrColumn & "PHMFix,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 119) & ""), "0.00") & ","

                    StrColumn = StrColumn & "PHMPcs,"
                    StrInsert = StrInsert & "" & Format(Val(cs.Item(Ai, 120) & ""), "0.00") & ","

                    If Trim(cs.Item(Ai, 121) & "") <> "" Then
                        StrColumn = StrColumn & "StockDate,"
                        StrInsert = StrInsert & AddSqlText(cmdYear, Trim(cs.Item(Ai, 121) & "")) & ","
                    End If
                    If Trim(cs.Item(Ai, 122) & "") <> "" Then
                        StrColumn = StrColumn & "PlusDate,"
                        StrInsert = StrInsert & AddSqlText(cmdYear, Trim(cs.Item(Ai, 122) & "")) & ","
                    End If

                    StrColumn = StrColumn & "WholeSale3,"
                    StrInsert = StrInsert & "" & Val(Trim(cs.Item(Ai, 124) & "")) & ","

                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "EstNo"
                    StrInsert = StrInsert & "" & Val(txtEstNo.Text)

                    cmdYear.CommandText = "insert into Estimate(" & StrColumn & ") values (" & StrInsert & ")"
                    cmdYear.ExecuteNonQuery()
                Next
                cs = Nothing


                Dim cu As C1.Win.C1FlexGrid.C1FlexGrid
                ' cu refers to the purchase grid MsfPU. Its column layout differs from the sales
                ' and return grids, so each column is mapped by hand below.
                cu = MsfPU


                For Ai = 1 To cu.Rows.Count - 1
                    ' Purchase lines are saved only when their total (column 16) is nonzero.
                    If Val(cu.Item(Ai, 16) & "") = 0 Then Continue For
                    cmdYear.Parameters.Clear()

                    StrColumn = "TagID,"
                    ' Purchase rows have no tag, so TagID and Home are empty literals and all
                    ' tag-side and making or hallmark detail columns are 0.
                    StrInsert = "'',"

                    StrColumn = StrColumn & "Home,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "GrsWeight,"
                    ' GrsWeight comes from purchase column 6, and Pieces further down from column
                    ' 5.
                    StrInsert = StrInsert & "" & Format(Val(cu.Item(Ai, 6) & ""), "0.000") & ","

                    StrColumn = StrColumn & "TagGrsWeight,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & "" & Format(Val(cu.Item(Ai, 7) & ""), "0.000") & ","

                    StrColumn = StrColumn & "StoneWt,"
                    ' StoneWt is placed here, earlier than in the sales loop. The order is free as
                    ' long as column and value are appended together.
                    StrInsert = StrInsert & "" & Format(Val(cu.Item(Ai, 26) & ""), "0.000") & ","

                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & "" & Format(Val(cu.Item(Ai, 11) & ""), "0.000") & ","

                    StrColumn = StrColumn & "TagNetWeight,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "Purity,"
                    StrInsert = StrInsert & "" & Format(Val(cu.Item(Ai, 8) & ""), "0.00") & ","

                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & "" & Format(Val(cu.Item(Ai, 9) & ""), "0.000") & ","

                    StrColumn = StrColumn & "DiaWt,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "TagDiaWt,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "DiaWtCt,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "DiaWtGm,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "StnWt,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "TagStnWt,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "StnWtCt,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "StnWtGm,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & "" & Format(Val(cu.Item(Ai, 5) & ""), "0") & ","

                    StrColumn = StrColumn & "TagPieces,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "Wastage,"
                    ' Wastage and LessWeight are both filled from column 7 of the purchase grid.
                    StrInsert = StrInsert & "" & Format(Val(cu.Item(Ai, 7) & ""), "0.000") & ","

                    StrColumn = StrColumn & "HM,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "ProCode,"
                    ' ProCode is plain Val of column 23, with no backtick parse, and SubCode is
                    ' always 0 for purchases.
                    StrInsert = StrInsert & "" & Val(cu.Item(Ai, 23) & "") & ","

                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "Counter,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "StoneLine,"
                    ' StoneLine is the grid row number, so purchase lines are numbered 1, 2, 3 and
                    ' so on in grid order.
                    StrInsert = StrInsert & "" & Val(Ai) & ","


                    StrColumn = StrColumn & "RateId,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "TagRateId,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "Type,"
                    StrInsert = StrInsert & "" & 0 & ","


                    StrColumn = StrColumn & "SalesMan,"
                    ' The purchase salesman code is in column 27.
                    StrInsert = StrInsert & "" & Val(cu.Item(Ai, 27) & "") & ","

                    StrColumn = StrColumn & "SizeCode,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "MCfix,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "MCgm,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "MCpcs,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "MCper,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "HMfix,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "HMgm,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "HMpcs,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "HMper,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "Wasfix,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "Wasgm,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "Waspcs,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "Wasper,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "DiamondWt,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "Making,"
                    ' Making comes from column 12 and Rate from column 13.
                    StrInsert = StrInsert & "" & Format(Val(cu.Item(Ai, 12) & ""), "0.00") & ","

                    StrColumn = StrColumn & "TagStoneAmt,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "TagStonePcs,"
                    StrInsert = StrInsert & "" & 0 & ","


                    StrColumn = StrColumn & "DiamondPcs,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "StonePcs,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "DiamondAmt,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "TagDiamondAmt,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "TagDiamondPcs,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & "" & Format(Val(cu.Item(Ai, 13) & ""), "0.00") & ","

                    StrColumn = StrColumn & "CateGoryCode,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(cu.Item(Ai, 19) & "")) & ","

                    StrColumn = StrColumn & "Amount,"
                    ' Amount, Tax and Total come from columns 14, 15 and 16, and TaxPer from
                    ' column 20.
                    StrInsert = StrInsert & "" & Format(Val(cu.Item(Ai, 14) & ""), "0.00") & ","

                    StrColumn = StrColumn & "TaxPer,"
                    StrInsert = StrInsert & "" & Format(Val(cu.Item(Ai, 20) & ""), "0.00") & ","

                    StrColumn = StrColumn & "Tax,"
                    StrInsert = StrInsert & "" & Format(Val(cu.Item(Ai, 15) & ""), "0.00") & ","

                    StrColumn = StrColumn & "Total,"
                    StrInsert = StrInsert & "" & Format(Val(cu.Item(Ai, 16) & ""), "0.00") & ","

                    StrColumn = StrColumn & "Grate,"
                    ' Gold and silver rates come from the form's rate boxes, not from the row.
                    StrInsert = StrInsert & "" & Format(Val(TxtGoldRate.Text), "0.00") & ","

                    StrColumn = StrColumn & "SRate,"
                    StrInsert = StrInsert & "" & Format(Val(TxtSilverRate.Text), "0.00") & ","


                    StrColumn = StrColumn & "Metal,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(cu.Item(Ai, 18) & "")) & ","

                    StrColumn = StrColumn & "StoneTax,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "DiamondTax,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(Meno)) & ","


                    StrColumn = StrColumn & "BillType,"
                    ' BillType comes from columns 2 and 3: CASH with "BY %" gives PUP, CASH with
                    ' any other value gives PUR, any other column 2 value with "BY %" gives EXP,
                    ' and anything else gives EXR. The comparison is done in upper case.
                    If UCase(cu.Item(Ai, 2) & "") = "CASH" Then
                        If UCase(cu.Item(Ai, 3) & "") = "BY %" Then
                            StrInsert = StrInsert & "'PUP',"
                        Else
                            StrInsert = StrInsert & "'PUR',"
                        End If
                    Else
                        If UCase(cu.Item(Ai, 3) & "") = "BY %" Then
                            StrInsert = StrInsert & "'EXP',"
                        Else
                            StrInsert = StrInsert & "'EXR',"
                        End If
                    End If

                    StrColumn = StrColumn & "RecIss,"
                    ' Every purchase line is stored as received ('R').
                    StrInsert = StrInsert & "'R',"

                    StrColumn = StrColumn & "SalesCode,"
                    ' SalesCode and STaxCode come from purchase columns 21 and 22.
                    StrInsert = StrInsert & "" & Val(cu.Item(Ai, 21) & "") & ","


                    StrColumn = StrColumn & "STaxCode,"
                    StrInsert = StrInsert & "" & Val(cu.Item(Ai, 22) & "") & ","

                    StrColumn = StrColumn & "Remarks,"
                    ' Remarks comes from purchase column 24 as a parameter.
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(cu.Item(Ai, 24) & "")) & ","

                    StrColumn = StrColumn & "Maker,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "TagNo,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "PC,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "Estdate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "Duedate,"
                    StrInsert = StrInsert & "'" & Format(DtpDueDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Node_ID) & ","

                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "CusCode,"
                    ' Purchase rows always use the estimate's customer. They have no per-row code
                    ' like the return grid.
                    StrInsert = StrInsert & "" & Val(Cuscode) & ","

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & "" & Val(lblUserCode.Text) & ","

                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    If Trim(CboTransactionType.Text) = "ORDER DELIVERY" Then
                        StrColumn = StrColumn & "OrderNo,"
                        StrInsert = StrInsert & AddSqlText(cmdYear, Trim(CboOrderNo.Text)) & ","

                        StrColumn = StrColumn & "Advance,"
                        StrInsert = StrInsert & "" & Format(Val(TxtBal.Text), "0.00") & ","
                    End If


                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "EstNo"
                    StrInsert = StrInsert & "" & Val(txtEstNo.Text)

                    cmdYear.CommandText = "insert into Estimate(" & StrColumn & ") values (" & StrInsert & ")"
                    ' Purchase rows share this estimate's EstNo, so sales, returns and purchases
                    ' form one estimate.
                    cmdYear.ExecuteNonQuery()
                Next
                ' Drops the local reference only.
                cu = Nothing



                'Stone Things
                For Ai = 0 To LstStone.Items.Count - 1
                    ' Stone items are read from index 0 and every item is saved, with no
                    ' zero-value skip as the grids have.
                    cmdYear.Parameters.Clear()

                    StrColumn = "TagID,"
                    ' Subitem 0 of each stone item is never read. TagID and Home come from
                    ' subitems 1 and 2.
                    StrInsert = AddSqlText(cmdYear, Trim(LstStone.Items(Ai).SubItems(1).Text)) & ","

                    StrColumn = StrColumn & "Home,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(LstStone.Items(Ai).SubItems(2).Text)) & ","

                    'Group 3
                    StrColumn = StrColumn & "ProCode,"
                    ' Worked example: subitem text "ABC`12" gives 0 here, because Val stops at the
                    ' first letter, while the StoneProCode parse below would give 12.
                    StrInsert = StrInsert & "" & Val(LstStone.Items(Ai).SubItems(3).Text) & ","

                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & "" & Val(LstStone.Items(Ai).SubItems(4).Text) & ","

                    'Group 4
                    StrColumn = StrColumn & "Pieces,"
                    ' Pieces, weight, rate and amount come from subitems 5 to 8.
                    StrInsert = StrInsert & "" & Format(Val(LstStone.Items(Ai).SubItems(5).Text), "0") & ","

                    StrColumn = StrColumn & "GrsWeight,"
                    StrInsert = StrInsert & "" & Format(Val(LstStone.Items(Ai).SubItems(6).Text), "0.000") & ","

                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & "" & Format(Val(LstStone.Items(Ai).SubItems(7).Text), "0.00") & ","

                    StrColumn = StrColumn & "Amount,"
                    StrInsert = StrInsert & "" & Format(Val(LstStone.Items(Ai).SubItems(8).Text), "0.00") & ","

                    'Group 5 StoneCode
                    StrColumn = StrColumn & "StoneProCode,"
                    ' The stone product and sub-product codes use the after-the-backtick parse.
                    ' ProCode and SubCode above are plain Val of subitems 3 and 4.
                    StrInsert = StrInsert & "" & Val(Val(Mid(Trim(LstStone.Items(Ai).SubItems(9).Text), InStr(Trim(LstStone.Items(Ai).SubItems(9).Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "StoneSubCode,"
                    StrInsert = StrInsert & "" & Val(Val(Mid(Trim(LstStone.Items(Ai).SubItems(10).Text), InStr(Trim(LstStone.Items(Ai).SubItems(10).Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "SalesMan,"
                    StrInsert = StrInsert & "" & Val(LstStone.Items(Ai).SubItems(11).Text) & ","


                    'Group 6 Option
                    StrColumn = StrColumn & "StoneCalc,"
                    ' StoneCalc is text from subitem 12, passed as a parameter.
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(LstStone.Items(Ai).SubItems(12).Text)) & ","

                    StrColumn = StrColumn & "StoneLine,"
                    ' StoneLine from subitem 13 is stored as a plain number.
                    StrInsert = StrInsert & "" & Val(LstStone.Items(Ai).SubItems(13).Text) & ","


                    'Group 7
                    StrColumn = StrColumn & "Metal,"
                    ' Metal and DiaStone are both filled from subitem 14.
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(LstStone.Items(Ai).SubItems(14).Text)) & ","

                    StrColumn = StrColumn & "DiaStone,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(LstStone.Items(Ai).SubItems(14).Text)) & ","

                    'Hidden Fields

                    StrColumn = StrColumn & "CateGoryCode,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(LstStone.Items(Ai).SubItems(15).Text)) & ","

                    StrColumn = StrColumn & "TaxPer,"
                    StrInsert = StrInsert & "" & Format(Val(LstStone.Items(Ai).SubItems(16).Text), "0.00") & ","

                    StrColumn = StrColumn & "Tax,"
                    StrInsert = StrInsert & "" & Format(Val(LstStone.Items(Ai).SubItems(17).Text), "0.00") & ","

                    StrColumn = StrColumn & "Total,"
                    StrInsert = StrInsert & "" & Format(Val(LstStone.Items(Ai).SubItems(18).Text), "0.00") & ","

                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(Meno)) & ","

                    StrColumn = StrColumn & "BillType,"
                    ' BillType and RecIss for stones come from subitems 19 and 20, not fixed
                    ' values as for purchases.
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(LstStone.Items(Ai).SubItems(19).Text)) & ","

                    StrColumn = StrColumn & "RecIss,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(LstStone.Items(Ai).SubItems(20).Text)) & ","

                    StrColumn = StrColumn & "DiaStnWt,"
                    ' The three DiaStn weights come from subitems 21 to 23, each kept to three
                    ' decimals.
                    StrInsert = StrInsert & "" & Format(Val(LstStone.Items(Ai).SubItems(21).Text), "0.000") & ","

                    StrColumn = StrColumn & "DiaStnWtCt,"
                    StrInsert = StrInsert & "" & Format(Val(LstStone.Items(Ai).SubItems(22).Text), "0.000") & ","

                    StrColumn = StrColumn & "DiaStnWtGM,"
                    StrInsert = StrInsert & "" & Format(Val(LstStone.Items(Ai).SubItems(23).Text), "0.000") & ","

                    StrColumn = StrColumn & "OpenCloseSet,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(LstStone.Items(Ai).SubItems(24).Text)) & ","

                    StrColumn = StrColumn & "SalesCode,"
                    StrInsert = StrInsert & "" & Val(LstStone.Items(Ai).SubItems(25).Text) & ","

                    StrColumn = StrColumn & "STaxCode,"
                    StrInsert = StrInsert & "" & Val(LstStone.Items(Ai).SubItems(26).Text) & ","

                    StrColumn = StrColumn & "Counter,"
                    StrInsert = StrInsert & "" & Val(LstStone.Items(Ai).SubItems(27).Text) & ","
                    StrColumn = StrColumn & "SizeCode,"
                    StrInsert = StrInsert & "" & Val(LstStone.Items(Ai).SubItems(28).Text) & ","
                    StrColumn = StrColumn & "StSizeCode,"
                    ' StSizeCode and StTagType come from subitems 29 and 31, beside the SizeCode
                    ' and TagType from 28 and 30.
                    StrInsert = StrInsert & "" & Val(LstStone.Items(Ai).SubItems(29).Text) & ","

                    StrColumn = StrColumn & "TagType,"
                    StrInsert = StrInsert & "" & Val(LstStone.Items(Ai).SubItems(30).Text) & ","

                    StrColumn = StrColumn & "StTagType,"
                    StrInsert = StrInsert & "" & Val(LstStone.Items(Ai).SubItems(31).Text) & ","


                    StrColumn = StrColumn & "DealerTagID,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(LstStone.Items(Ai).SubItems(32).Text)) & ","

                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(LstStone.Items(Ai).SubItems(33).Text)) & ","

                    StrColumn = StrColumn & "Maker,"
                    StrInsert = StrInsert & "" & Val(Trim(LstStone.Items(Ai).SubItems(34).Text)) & ","

                    StrColumn = StrColumn & "TagNo,"
                    StrInsert = StrInsert & "" & Val(Trim(LstStone.Items(Ai).SubItems(35).Text)) & ","
                    StrColumn = StrColumn & "Certificate,"
                    ' Certificate is upper-cased here too.
                    StrInsert = StrInsert & AddSqlText(cmdYear, UCase(Trim(LstStone.Items(Ai).SubItems(36).Text))) & ","

                    StrColumn = StrColumn & "PC,"
                    StrInsert = StrInsert & "" & Format(Val(LstStone.Items(Ai).SubItems(37).Text), "0.00") & ","

                    StrColumn = StrColumn & "Discount,"
                    ' Discount and the before-discount values are written through Val without
                    ' Format, so they keep whatever precision the list holds.
                    StrInsert = StrInsert & "" & Val(LstStone.Items(Ai).SubItems(41).Text) & ","

                    StrColumn = StrColumn & "AmtBeforeDisc,"
                    ' Worked example: "123.456789" is written as 123.456789, not rounded to two
                    ' decimals.
                    StrInsert = StrInsert & "" & Val(LstStone.Items(Ai).SubItems(42).Text) & ","

                    StrColumn = StrColumn & "TaxBeforeDisc,"
                    StrInsert = StrInsert & "" & Val(LstStone.Items(Ai).SubItems(43).Text) & ","

                    StrColumn = StrColumn & "TotalBeforeDisc,"
                    StrInsert = StrInsert & "" & Val(LstStone.Items(Ai).SubItems(44).Text) & ","


                    StrColumn = StrColumn & "Estdate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "Duedate,"
                    StrInsert = StrInsert & "'" & Format(DtpDueDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Node_ID) & ","

                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "" & 0 & ","
                    StrColumn = StrColumn & "CusCode,"
                    StrInsert = StrInsert & "" & Val(Cuscode) & ","

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & "" & Val(lblUserCode.Text) & ","

                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    If Trim(CboTransactionType.Text) = "ORDER DELIVERY" Then
                        StrColumn = StrColumn & "OrderNo,"
                        StrInsert = StrInsert & AddSqlText(cmdYear, Trim(CboOrderNo.Text)) & ","

                        StrColumn = StrColumn & "Advance,"
                        StrInsert = StrInsert & "" & Format(Val(TxtBal.Text), "0.00") & ","
                    End If

                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "EstNo"
                    StrInsert = StrInsert & "" & Val(txtEstNo.Text)

                    ' Each stone item is one EstimateStone row, linked to the estimate by EstNo
                    ' and Estdate.
                    cmdYear.CommandText = "insert into EstimateStone(" & StrColumn & ") values (" & StrInsert & ")"
                    cmdYear.ExecuteNonQuery()

                Next
                'Purchase Stones
                For Ai = 0 To LstPurStone.Items.Count - 1
                    ' Purchase stones use the same layout as sale stones, but no Discount column
                    ' is written.
                    cmdYear.Parameters.Clear()

                    StrColumn = "TagID,"
                    ' Purchase stones map subitems 1 to 37 and 42 to 44 the same way as sale
                    ' stones.
                    StrInsert = AddSqlText(cmdYear, Trim(LstPurStone.Items(Ai).SubItems(1).Text)) & ","

                    StrColumn = StrColumn & "Home,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(LstPurStone.Items(Ai).SubItems(2).Text)) & ","

                    'Group 3
                    StrColumn = StrColumn & "ProCode,"
                    StrInsert = StrInsert & "" & Val(LstPurStone.Items(Ai).SubItems(3).Text) & ","

                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & "" & Val(LstPurStone.Items(Ai).SubItems(4).Text) & ","

                    'Group 4
                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & "" & Format(Val(LstPurStone.Items(Ai).SubItems(5).Text), "0") & ","

                    StrColumn = StrColumn & "GrsWeight,"
                    StrInsert = StrInsert & "" & Format(Val(LstPurStone.Items(Ai).SubItems(6).Text), "0.000") & ","

                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & "" & Format(Val(LstPurStone.Items(Ai).SubItems(7).Text), "0.00") & ","

                    StrColumn = StrColumn & "Amount,"
                    StrInsert = StrInsert & "" & Format(Val(LstPurStone.Items(Ai).SubItems(8).Text), "0.00") & ","

                    'Group 5 StoneCode
                    StrColumn = StrColumn & "StoneProCode,"
                    StrInsert = StrInsert & "" & Val(Val(Mid(Trim(LstPurStone.Items(Ai).SubItems(9).Text), InStr(Trim(LstPurStone.Items(Ai).SubItems(9).Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "StoneSubCode,"
                    StrInsert = StrInsert & "" & Val(Val(Mid(Trim(LstPurStone.Items(Ai).SubItems(10).Text), InStr(Trim(LstPurStone.Items(Ai).SubItems(10).Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "SalesMan,"
                    StrInsert = StrInsert & "" & Val(LstPurStone.Items(Ai).SubItems(11).Text) & ","


                    'Group 6 Option
                    StrColumn = StrColumn & "StoneCalc,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(LstPurStone.Items(Ai).SubItems(12).Text)) & ","

                    StrColumn = StrColumn & "StoneLine,"
                    StrInsert = StrInsert & "" & Val(LstPurStone.Items(Ai).SubItems(13).Text) & ","


                    'Group 7
                    StrColumn = StrColumn & "Metal,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(LstPurStone.Items(Ai).SubItems(14).Text)) & ","

                    StrColumn = StrColumn & "DiaStone,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(LstPurStone.Items(Ai).SubItems(14).Text)) & ","

                    'Hidden Fields

                    StrColumn = StrColumn & "CateGoryCode,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(LstPurStone.Items(Ai).SubItems(15).Text)) & ","

                    StrColumn = StrColumn & "TaxPer,"
                    StrInsert = StrInsert & "" & Format(Val(LstPurStone.Items(Ai).SubItems(16).Text), "0.00") & ","

                    StrColumn = StrColumn & "Tax,"
                    StrInsert = StrInsert & "" & Format(Val(LstPurStone.Items(Ai).SubItems(17).Text), "0.00") & ","

                    StrColumn = StrColumn & "Total,"
                    StrInsert = StrInsert & "" & Format(Val(LstPurStone.Items(Ai).SubItems(18).Text), "0.00") & ","

                    StrColumn = StrColumn & "AmtBeforeDisc,"
                    ' The before-discount values are Val of subitems 42 to 44, unformatted as in
                    ' the sale stone loop.
                    StrInsert = StrInsert & "" & Val(LstPurStone.Items(Ai).SubItems(42).Text) & ","

                    StrColumn = StrColumn & "TaxBeforeDisc,"
                    StrInsert = StrInsert & "" & Val(LstPurStone.Items(Ai).SubItems(43).Text) & ","

                    StrColumn = StrColumn & "TotalBeforeDisc,"
                    StrInsert = StrInsert & "" & Val(LstPurStone.Items(Ai).SubItems(44).Text) & ","

                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(Meno)) & ","

                    StrColumn = StrColumn & "BillType,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(LstPurStone.Items(Ai).SubItems(19).Text)) & ","


                    StrColumn = StrColumn & "RecIss,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(LstPurStone.Items(Ai).SubItems(20).Text)) & ","

                    StrColumn = StrColumn & "DiaStnWt,"
                    StrInsert = StrInsert & "" & Format(Val(LstPurStone.Items(Ai).SubItems(21).Text), "0.000") & ","

                    StrColumn = StrColumn & "DiaStnWtCt,"
                    StrInsert = StrInsert & "" & Format(Val(LstPurStone.Items(Ai).SubItems(22).Text), "0.000") & ","

                    StrColumn = StrColumn & "DiaStnWtGM,"
                    StrInsert = StrInsert & "" & Format(Val(LstPurStone.Items(Ai).SubItems(23).Text), "0.000") & ","

                    StrColumn = StrColumn & "OpenCloseSet,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(LstPurStone.Items(Ai).SubItems(24).Text)) & ","

                    StrColumn = StrColumn & "SalesCode,"
                    StrInsert = StrInsert & "" & Val(LstPurStone.Items(Ai).SubItems(25).Text) & ","

                    StrColumn = StrColumn & "STaxCode,"
                    StrInsert = StrInsert & "" & Val(LstPurStone.Items(Ai).SubItems(26).Text) & ","

                    StrColumn = StrColumn & "Counter,"
                    StrInsert = StrInsert & "" & Val(LstPurStone.Items(Ai).SubItems(27).Text) & ","
                    StrColumn = StrColumn & "SizeCode,"
                    StrInsert = StrInsert & "" & Val(LstPurStone.Items(Ai).SubItems(28).Text) & ","
                    StrColumn = StrColumn & "StSizeCode,"
                    StrInsert = StrInsert & "" & Val(LstPurStone.Items(Ai).SubItems(29).Text) & ","


                    StrColumn = StrColumn & "TagType,"
                    StrInsert = StrInsert & "" & Val(LstPurStone.Items(Ai).SubItems(30).Text) & ","

                    StrColumn = StrColumn & "StTagType,"
                    StrInsert = StrInsert & "" & Val(LstPurStone.Items(Ai).SubItems(31).Text) & ","

                    StrColumn = StrColumn & "DealerTagID,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(LstPurStone.Items(Ai).SubItems(32).Text)) & ","

                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(LstPurStone.Items(Ai).SubItems(33).Text)) & ","

                    StrColumn = StrColumn & "Maker,"
                    StrInsert = StrInsert & "" & Val(Trim(LstPurStone.Items(Ai).SubItems(34).Text)) & ","


                    StrColumn = StrColumn & "TagNo,"
                    StrInsert = StrInsert & "" & Val(Trim(LstPurStone.Items(Ai).SubItems(35).Text)) & ","

                    StrColumn = StrColumn & "Certificate,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, UCase(Trim(LstPurStone.Items(Ai).SubItems(36).Text))) & ","

                    StrColumn = StrColumn & "PC,"
                    StrInsert = StrInsert & "" & Format(Val(LstPurStone.Items(Ai).SubItems(37).Text), "0.00") & ","


                    StrColumn = StrColumn & "Estdate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "Duedate,"
                    StrInsert = StrInsert & "'" & Format(DtpDueDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Node_ID) & ","

                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "" & 0 & ","
                    StrColumn = StrColumn & "CusCode,"
                    StrInsert = StrInsert & "" & Val(Cuscode) & ","

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & "" & Val(lblUserCode.Text) & ","

                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    If Trim(CboTransactionType.Text) = "ORDER DELIVERY" Then
                        StrColumn = StrColumn & "OrderNo,"
                        StrInsert = StrInsert & AddSqlText(cmdYear, Trim(CboOrderNo.Text)) & ","

                        StrColumn = StrColumn & "Advance,"
                        StrInsert = StrInsert & "" & Format(Val(TxtBal.Text), "0.00") & ","
                    End If

                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "EstNo"
                    StrInsert = StrInsert & "" & Val(txtEstNo.Text)

                    ' Purchase stone rows also go into EstimateStone, told apart from sale stones
                    ' only by the values the list supplies.
                    cmdYear.CommandText = "insert into EstimateStone(" & StrColumn & ") values (" & StrInsert & ")"
                    cmdYear.ExecuteNonQuery()

                Next

                ' Customer-supplied items are saved only for order booking and order delivery.
                If Trim(CboTransactionType.Text) = "ORDER BOOKING" Or Trim(CboTransactionType.Text) = "ORDER DELIVERY" Then
                    ' The loop ends at Count - 2, so the last item in the list is not saved.
                    For Ai = 0 To LstCustomerThings.Items.Count - 2
                        cmdYear.Parameters.Clear()
                        StrColumn = "CusCode,"
                        ' CusCode leads the list here, so StrInsert starts with the number and a
                        ' comma and no parameter.
                        StrInsert = "" & Val(Cuscode) & ","

                        StrColumn = StrColumn & "EstDate,"
                        ' EstDate, RDate and BillDate all take the same bill date.
                        StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "RDate,"
                        StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "BillDate,"
                        StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "ProCode,"
                        ' ProCode and SubCode are plain Val of subitems 3 and 4.
                        StrInsert = StrInsert & "" & Val(LstCustomerThings.Items(Ai).SubItems(3).Text) & ","

                        StrColumn = StrColumn & "SubCode,"
                        StrInsert = StrInsert & "" & Val(LstCustomerThings.Items(Ai).SubItems(4).Text) & ","

                        StrColumn = StrColumn & "Pieces,"
                        StrInsert = StrInsert & "" & Format(Val(LstCustomerThings.Items(Ai).SubItems(5).Text), "0") & ","

                        StrColumn = StrColumn & "Weight,"
                        StrInsert = StrInsert & "" & Format(Val(LstCustomerThings.Items(Ai).SubItems(6).Text), "0.000") & ","

                        StrColumn = StrColumn & "Amount,"
                        ' Amount comes from subitem 11. The counts and weights come from subitems
                        ' 7 to 10, in the order diamond pieces, diamond weight, stone pieces,
                        ' stone weight.
                        StrInsert = StrInsert & "" & Format(Val(LstCustomerThings.Items(Ai).SubItems(11).Text), "0.00") & ","

                        StrColumn = StrColumn & "StoneLine,"
                        ' StoneLine is 1-based here, being the list index plus one.
                        StrInsert = StrInsert & "" & Val(Ai + 1) & ","

                        StrColumn = StrColumn & "YearControl,"
                        StrInsert = StrInsert & AddSqlText(cmdYear, Trim(Meno)) & ","

                        StrColumn = StrColumn & "BillType,"
                        ' BillType is always 'OR' for these rows.
                        StrInsert = StrInsert & "" & "'OR',"

                        StrColumn = StrColumn & "RecIss,"
                        ' Within this block a booking is stored as received ('R') and a delivery
                        ' as issued ('I').
                        If Trim(CboTransactionType.Text) = "ORDER BOOKING" Or Trim(CboTransactionType.Text) = "REPAIR BOOKING" Then
                            StrInsert = StrInsert & "" & "'R',"
                        Else
                            StrInsert = StrInsert & "" & "'I',"
                        End If

                        StrColumn = StrColumn & "DiamondPcs,"
                        StrInsert = StrInsert & "" & Format(Val(LstCustomerThings.Items(Ai).SubItems(7).Text), "0.00") & ","

                        StrColumn = StrColumn & "StonePcs,"
                        StrInsert = StrInsert & "" & Format(Val(LstCustomerThings.Items(Ai).SubItems(9).Text), "0.00") & ","

                        StrColumn = StrColumn & "DiamondWt,"
                        StrInsert = StrInsert & "" & Format(Val(LstCustomerThings.Items(Ai).SubItems(8).Text), "0.000") & ","

                        StrColumn = StrColumn & "StoneWt,"
                        StrInsert = StrInsert & "" & Format(Val(LstCustomerThings.Items(Ai).SubItems(10).Text), "0.000") & ","

                        StrColumn = StrColumn & "Remarks,"
                        StrInsert = StrInsert & AddSqlText(cmdYear, Trim(LstCustomerThings.Items(Ai).SubItems(12).Text)) & ","

                        StrColumn = StrColumn & "Node_Id,"
                        StrInsert = StrInsert & AddSqlText(cmdYear, Node_ID) & ","

                        StrColumn = StrColumn & "RefNo,"
                        StrInsert = StrInsert & "" & 0 & ","
                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "upstaff,"
                        StrInsert = StrInsert & "" & Val(lblUserCode.Text) & ","

                        StrColumn = StrColumn & "uptime,"
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                        StrColumn = StrColumn & "edi,"
                        StrInsert = StrInsert & "'N',"

                        StrColumn = StrColumn & "de,"
                        StrInsert = StrInsert & "'N',"

                        StrColumn = StrColumn & "Branch,"
                        StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                        StrColumn = StrColumn & "EstNo"
                        StrInsert = StrInsert & "" & Val(txtEstNo.Text)

                        ' A failure on any item rolls back the whole estimate through ErrTran.
                        cmdYear.CommandText = "insert into EstJewelCustRecd(" & StrColumn & ") values (" & StrInsert & ")"
                        cmdYear.ExecuteNonQuery()
                    Next
                End If

                ' Scheme rows start at grid row 1 and stop before the last row, so the last grid
                ' row is not saved. CusCode is always 0, and the customer goes into TCusCode
                ' instead.
                For Ai = 1 To MsfChit.Rows.Count - 2
                    ' Parameters are cleared per scheme row, so BillNo is @p0 on each one.
                    cmdYear.Parameters.Clear()
                    StrColumn = "CusCode,"
                    StrInsert = "" & 0 & ","
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    ' StrBillNo is stored as the bill number. RecIssNo carries the estimate
                    ' number.
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(StrBillNo)) & ","
                    ' Weight comes from scheme column 2 and SavNo from column 1, upper-cased.
                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & "" & Format(Val(MsfChit.Item(Ai, 2) & ""), "0.000") & ","
                    StrColumn = StrColumn & "SavNo,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, UCase(Trim(MsfChit.Item(Ai, 1) & ""))) & ","
                    StrColumn = StrColumn & "Wastage,"
                    StrInsert = StrInsert & "" & Format(Val(MsfChit.Item(Ai, 5) & ""), "0.000") & ","
                    StrColumn = StrColumn & "Makcharge,"
                    StrInsert = StrInsert & "" & Format(Val(MsfChit.Item(Ai, 6) & ""), "0.00") & ","
                    StrColumn = StrColumn & "MCgm,"
                    StrInsert = StrInsert & "" & Format(Val(MsfChit.Item(Ai, 9) & ""), "0.00") & ","
                    StrColumn = StrColumn & "Wasgm,"
                    StrInsert = StrInsert & "" & Format(Val(MsfChit.Item(Ai, 10) & ""), "0.000") & ","
                    StrColumn = StrColumn & "Wasper,"
                    StrInsert = StrInsert & "" & Format(Val(MsfChit.Item(Ai, 11) & ""), "0.000") & ","
                    StrColumn = StrColumn & "WasVal,"
                    StrInsert = StrInsert & "" & Format(Val(MsfChit.Item(Ai, 7) & ""), "0.00") & ","
                    StrColumn = StrColumn & "MCVal,"
                    StrInsert = StrInsert & "" & Format(Val(MsfChit.Item(Ai, 8) & ""), "0.00") & ","
                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & "" & Format(Val(MsfChit.Item(Ai, 12) & ""), "0.00") & ","
                    StrColumn = StrColumn & "AdjtWt,"
                    StrInsert = StrInsert & "" & Format(Val(MsfChit.Item(Ai, 13) & ""), "0.000") & ","
                    StrColumn = StrColumn & "AdjtWasPer,"
                    ' AdjtWasPer comes from column 3, while Wasper comes from column 11.
                    StrInsert = StrInsert & "" & Format(Val(MsfChit.Item(Ai, 3) & ""), "0.000") & ","
                    StrColumn = StrColumn & "Amount,"
                    ' Amount and Total are both the sum of WasVal (column 7) and MCVal (column 8).
                    ' Worked example: 150.5 and 49.5 give "200.00".
                    StrInsert = StrInsert & "" & Format(Val(MsfChit.Item(Ai, 7) & "") + Val(MsfChit.Item(Ai, 8) & ""), "0.00") & ","
                    StrColumn = StrColumn & "Total,"
                    StrInsert = StrInsert & "" & Format(Val(MsfChit.Item(Ai, 7) & "") + Val(MsfChit.Item(Ai, 8) & ""), "0.00") & ","
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "" & 0 & ","
                    StrColumn = StrColumn & "TCusCode,"
                    ' Cuscode is written without Val here, but it already holds a number from the
                    ' assignment near the start of the transaction.
                    StrInsert = StrInsert & "" & Cuscode & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    ' RecIssNo ties the scheme row to the estimate number.
                    StrInsert = StrInsert & "" & Val(txtEstNo.Text) & ","
                    StrColumn = StrColumn & "SerNo,"
                    StrInsert = StrInsert & "" & 0 & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Meno) & ","
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Node_ID) & ","
                    StrColumn = StrColumn & "CashCounterCode,"
                    ' The cash counter code is the text after the first backtick in the combo,
                    ' stored as a string parameter.
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "ProjectCode,"
                    ' ProjectCode 4 matches the DateSession lookup that set the bill date.
                    StrInsert = StrInsert & "" & 4 & ","
                    StrColumn = StrColumn & "upStaff,"
                    StrInsert = StrInsert & "" & Val(lblUserCode.Text) & ","
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "Release,"
                    ' Release is the trimmed TimeCaption value, passed as a parameter.
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(TimeCaption)) & ","
                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'ESTIMATE',"
                    StrColumn = StrColumn & "RecIss"
                    ' RecIss is the last column and is always 'I' for scheme grid rows.
                    StrInsert = StrInsert & "'I'"
                    ' Rows go into SalesChitWast, marked EntryPoint 'ESTIMATE'.
                    cmdYear.CommandText = "insert into SalesChitWast(" & StrColumn & ") values (" & StrInsert & ")"
                    cmdYear.ExecuteNonQuery()
                Next

                ' Each scheme item is read into working variables that are reset first, so no
                ' value carries over from the previous item.
                For Ai = 0 To LstChit.Items.Count - 1
                    ' Each item starts a fresh parameter list, so REMARKS is @p0.
                    cmdYear.Parameters.Clear()
                    MnyDiff = 0
                    TotRcd = 0
                    LDUIpWt = 0
                    MnyUsed = 0
                    MnyTot = 0
                    MnyNet = 0
                    LDPiece = 0

                    LDBilnoo = ""
                    PreIssRec = ""

                    ' MnyDiff is set from subitem 8 and becomes the leading CusCode value.
                    MnyDiff = Val(LstChit.Items(Ai).SubItems(8).Text)
                    ' TotRcd from subitem 2 is both the Amount column and the test for whether the
                    ' row is inserted.
                    TotRcd = Val(LstChit.Items(Ai).SubItems(2).Text)
                    LDBilnoo = Trim(LstChit.Items(Ai).SubItems(10).Text)
                    ' PreIssRec from subitem 3 becomes the RecIss parameter at the end of the
                    ' list.
                    PreIssRec = Trim(LstChit.Items(Ai).SubItems(3).Text)

                    StrColumn = "CusCode,"
                    ' The CusCode column receives subitem 8 of the item. The value has no trailing
                    ' comma, and the RDate step adds the leading comma. Worked example: 0 followed
                    ' by the RDate piece gives "0,'<date>',".
                    StrInsert = CStr(MnyDiff)
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & ",'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "REMARKS,"
                    ' REMARKS comes from subitem 6 and SavNo from subitem 1, both as parameters.
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(LstChit.Items(Ai).SubItems(6).Text)) & ","

                    StrColumn = StrColumn & "SavNo,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(LstChit.Items(Ai).SubItems(1).Text)) & ","

                    StrColumn = StrColumn & "SlipNo,"
                    ' SlipNo, Schemecode, Bonus and DiffAmt come from subitems 9, 7, 4 and 11.
                    StrInsert = StrInsert & "" & Val(Trim(LstChit.Items(Ai).SubItems(9).Text)) & ","

                    StrColumn = StrColumn & "Schemecode,"
                    StrInsert = StrInsert & "" & Val(Trim(LstChit.Items(Ai).SubItems(7).Text)) & ","

                    StrColumn = StrColumn & "Bonus,"
                    StrInsert = StrInsert & "" & Format(Val(Trim(LstChit.Items(Ai).SubItems(4).Text)), "0.00") & ","

                    StrColumn = StrColumn & "DiffAmt,"
                    StrInsert = StrInsert & "" & Format(Val(Trim(LstChit.Items(Ai).SubItems(11).Text)), "0.00") & ","

                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(StrBillNo)) & ","

                    StrColumn = StrColumn & "Pieces,"
                    ' Pieces, Weight, LessWeight, NetWeight and PureWeight are always 0 here,
                    ' because their variables are only reset in this loop and never set from the
                    ' item.
                    StrInsert = StrInsert & "" & Format(Val(LDPiece), "0.0") & ","

                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & "" & Format(Val(LDUIpWt), "0.00") & ","

                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & "" & Format(Val(MnyUsed), "0.00") & ","

                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & "" & Format(Val(MnyTot), "0.00") & ","

                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & "" & Format(Val(MnyNet), "0.00") & ","

                    StrColumn = StrColumn & "Amount,"
                    ' Worked example: subitem 2 holding "1500" gives Amount 1500.00 and the row is
                    ' inserted. A blank subitem gives 0 and the row is skipped.
                    StrInsert = StrInsert & "" & Format(Val(TotRcd), "0.00") & ","
                    StrColumn = StrColumn & "flag,"
                    ' The flag column holds subitem 10, upper-cased.
                    StrInsert = StrInsert & AddSqlText(cmdYear, UCase(Trim(LDBilnoo))) & ","

                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & "" & Val(Cuscode) & ","

                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "RecIssNo,"  'RecissNo is Estimate No in this field
                    ' The estimate number is stored in RecIssNo, as the trailing note says.
                    StrInsert = StrInsert & "" & Val(txtEstNo.Text) & ","

                    StrColumn = StrColumn & "SerNo,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Meno) & ","

                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Node_ID) & ","

                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & "" & Val(lblUserCode.Text) & ","

                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"


                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "ProjectCode,"
                    ' ProjectCode is 4 here as for the scheme grid rows.
                    StrInsert = StrInsert & "" & 4 & ","


                    StrColumn = StrColumn & "Release,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(TimeCaption)) & ","

                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'ESTIMATE',"

                    StrColumn = StrColumn & "RecIss"
                    ' RecIss comes from subitem 3 of the item, so this one row type can be either
                    ' receipt or issue.
                    StrInsert = StrInsert & AddSqlText(cmdYear, PreIssRec)

                    ' An item with a zero amount (subitem 2) is not inserted.
                    If Val(TotRcd) <> 0 Then
                        ' Parameters are built before this test, so a skipped item leaves them on
                        ' cmdYear. The next item clears them first.
                        cmdYear.CommandText = "insert into CollectionEst(" & StrColumn & ") values (" & StrInsert & ")"
                        cmdYear.ExecuteNonQuery()
                    End If
                Next

                ' Collection items are always inserted, even with a zero amount, and they are
                ' marked EntryPoint 'SALES' where scheme items are marked 'ESTIMATE'.
                For Ai = 0 To LstCollection.Items.Count - 1
                    ' Collection items clear parameters and reset the working variables in the
                    ' same way as scheme items.
                    cmdYear.Parameters.Clear()

                    MnyDiff = 0
                    TotRcd = 0
                    LDUIpWt = 0
                    MnyUsed = 0
                    MnyTot = 0
                    MnyNet = 0
                    LDPiece = 0

                    LDBilnoo = ""
                    PreIssRec = ""

                    ' CusCode again comes from the list (subitem 1), and the estimate's customer
                    ' goes into TCusCode.
                    MnyDiff = Val(LstCollection.Items(Ai).SubItems(1).Text)
                    ' Amount comes from subitem 2, the flag text from subitem 3 and RecIss from
                    ' subitem 4.
                    TotRcd = Val(LstCollection.Items(Ai).SubItems(2).Text)
                    LDBilnoo = Trim(LstCollection.Items(Ai).SubItems(3).Text)
                    PreIssRec = Trim(LstCollection.Items(Ai).SubItems(4).Text)

                    StrColumn = "CusCode,"
                    StrInsert = CStr(MnyDiff)
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & ",'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(StrBillNo)) & ","

                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & "" & Format(Val(LDPiece), "0.0") & ","

                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & "" & Format(Val(LDUIpWt), "0.00") & ","

                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & "" & Format(Val(MnyUsed), "0.00") & ","

                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & "" & Format(Val(MnyTot), "0.00") & ","

                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & "" & Format(Val(MnyNet), "0.00") & ","

                    StrColumn = StrColumn & "Amount,"
                    ' Collection rows carry no remarks, scheme code or bonus columns. Only the
                    ' amount and the fixed fields are written.
                    StrInsert = StrInsert & "" & Format(Val(TotRcd), "0.00") & ","
                    StrColumn = StrColumn & "flag,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, UCase(Trim(LDBilnoo))) & ","

                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & "" & Val(Cuscode) & ","

                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "RecIssNo,"  'RecissNo is Estimate No in this field
                    StrInsert = StrInsert & "" & Val(txtEstNo.Text) & ","

                    StrColumn = StrColumn & "SerNo,"
                    StrInsert = StrInsert & "" & 0 & ","

                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Meno) & ","

                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Node_ID) & ","

                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & "" & Val(lblUserCode.Text) & ","

                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"


                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & "" & 4 & ","


                    StrColumn = StrColumn & "Release,"
                    StrInsert = StrInsert & AddSqlText(cmdYear, Trim(TimeCaption)) & ","

                    StrColumn = StrColumn & "EntryPoint,"
                    ' EntryPoint 'SALES' tells these rows apart from the scheme item rows in the
                    ' same CollectionEst table.
                    StrInsert = StrInsert & "'SALES',"

                    StrColumn = StrColumn & "RecIss"
                    StrInsert = StrInsert & AddSqlText(cmdYear, PreIssRec)

                    ' No amount test wraps this insert, so a zero-amount item still becomes a row.
                    cmdYear.CommandText = "insert into CollectionEst(" & StrColumn & ") values (" & StrInsert & ")"
                    cmdYear.ExecuteNonQuery()
                Next


                ' The home-tag alert is written only for these codes and only when a home-tag line
                ' was found. It is inserted inside the transaction, so a rollback removes it too.
                If UCase(Trim(ObviTo.compcode)) = "SRRA4" Or UCase(Trim(ObviTo.compcode)) = "SRRE8" Or UCase(Trim(ObviTo.compcode)) = "SRRH0" Or UCase(Trim(ObviTo.compcode)) = "SRRI0" Or UCase(Trim(ObviTo.compcode)) = "SRRC8" Or UCase(Trim(ObviTo.compcode)) = "SRR83" Or UCase(Trim(ObviTo.compcode)) = "SRRL0" Then
                    ' vbl comes from the tag loop. Only its list of company codes decided which
                    ' lines could set it.
                    If vbl = True Then
                        'HOME TAGS....

                        Dim MailMsg, MailSMS As String
                        ' MailMsg is built only when the alert is written.
                        MailMsg = ""

                        ' The message always holds the estimate number and date. ID, name, cell
                        ' and each amount or weight are appended only when non-blank or nonzero,
                        ' followed by the user name.
                        MailMsg = "[HOME TAG Estimate Details] "
                        ' Worked example: estimate 4 gives "[HOME TAG Estimate Details]  Estimate
                        ' No : 4 Date : " followed by the bill date in dd/MMM/yyyy.
                        MailMsg = MailMsg & " Estimate No : " & Val(txtEstNo.Text) & " Date : " & Format(DtpBillDate.Value, "dd/MMM/yyyy")
                        If Trim(TxtCusID.Text) <> "" Then MailMsg = MailMsg & " ID : " & Trim(TxtCusID.Text)
                        If Trim(TxtNames.Text) <> "" Then MailMsg = MailMsg & " Name : " & Trim(TxtNames.Text)
                        If Trim(TxtCell.Text) <> "" Then MailMsg = MailMsg & " Cell : " & Trim(TxtCell.Text)

                        If Val(TxtEstSAmount.Text) <> 0 Then
                            ' Worked example: "1234.5" in the sales box adds " Sales : 1234.50". A
                            ' blank or zero box adds nothing.
                            MailMsg = MailMsg & " Sales : " & Format(Val(TxtEstSAmount.Text), "0.00")
                        End If
                        If Val(TxtEstSRAmount.Text) <> 0 Then
                            MailMsg = MailMsg & " SR : " & Format(Val(TxtEstSRAmount.Text), "0.00")
                        End If
                        If Val(TxtEstPAmount.Text) <> 0 Then
                            MailMsg = MailMsg & " Purchase : " & Format(Val(TxtEstPAmount.Text), "0.00")
                        End If
                        If Val(TxtTSalNetWt.Text) <> 0 Then
                            MailMsg = MailMsg & " Sal.Net.Wt : " & Format(Val(TxtTSalNetWt.Text), "0.000")
                        End If
                        If Val(TxtPurNetWt.Text) <> 0 Then
                            MailMsg = MailMsg & " Pur.Net.Wt : " & Format(Val(TxtPurNetWt.Text), "0.000")
                        End If
                        If Val(TxtTSalNetWtSR.Text) <> 0 Then
                            MailMsg = MailMsg & " Sal.Ret.Net.Wt : " & Format(Val(TxtTSalNetWtSR.Text), "0.000")
                        End If

                        ' The user name is read from the main form's label, so the message names
                        ' whoever is logged in there.
                        MailMsg = MailMsg & " By : " & Trim(frmSKSUNMAIN.LBLUSERNAME.Text)

                        ' Clears the parameters left by the last insert, so the message becomes
                        ' @p0.
                        cmdYear.Parameters.Clear()
                        ' The values list is positional and must stay in the same order as the
                        ' LogReport column list below. The message and Node_Id go in as
                        ' parameters, Send is 'N', PortNo is empty and CusCode is 0.
                        StrColumn = AddSqlText(cmdYear, MailMsg)
                        ' InsertDate and InsertTime use the clock, with the same unpadded time
                        ' pattern as uptime.
                        StrColumn = StrColumn & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                        StrColumn = StrColumn & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                        StrColumn = StrColumn & ",'N'"
                        StrColumn = StrColumn & ",''"
                        StrColumn = StrColumn & "," & AddSqlText(cmdYear, Trim(Node_ID))
                        ' CusCode is always 0 in the alert row.
                        StrColumn = StrColumn & ",0"
                        ' The Mobile value is chosen by company code.
                        If UCase(Trim(ObviTo.compcode)) = "SRR83" Or UCase(Trim(ObviTo.compcode)) = "SRRL0" Or UCase(Trim(ObviTo.compcode)) = "SRRA4" Or UCase(Trim(ObviTo.compcode)) = "SRRE8" Or UCase(Trim(ObviTo.compcode)) = "SRRH0" Or UCase(Trim(ObviTo.compcode)) = "SRRI0" Or UCase(Trim(ObviTo.compcode)) = "SRRC8" Then
                            StrColumn = StrColumn & ",'5550100001'"
                        Else
                            StrColumn = StrColumn & ",'5550100002'"
                        End If

                        ' Eight columns are listed, and eight values were built above in the same
                        ' order.
                        cmdYear.CommandText = "insert into LogReport(Message,InsertDate,InsertTime,Send,PortNo,Node_Id,CusCode,Mobile) values (" & StrColumn & ")"
                        ' The alert is part of the transaction, so a later commit failure removes
                        ' it with everything else.
                        cmdYear.ExecuteNonQuery()

                    End If
                End If

0:
' ErrTran is reached in two ways: by the error jump, or by running on after the last write. On the
' run-on path Err.Description is empty, so the code goes on to commit.
ErrTran:

                ' Before commit, a non-empty Err.Description with sj = 1 rolls the whole
                ' transaction back, shows the message and leaves without printing or resetting the
                ' form.
                If Trim(Err.Description) <> "" Then

                    ' When the error came before BeginTransaction, sj is 0 and SQLTran is
                    ' unassigned, so no rollback is tried.
                    If sj = 1 Then
                        SQLTran.Rollback()
                    End If
                    ' ConYear is Nothing only when the error came before the connection was
                    ' created. Otherwise it is closed, which also ends its pending transaction.
                    If ConYear IsNot Nothing Then ConYear.Close()

                    ' The user sees only the error text. The form keeps its data, so the save can
                    ' be tried again.
                    MsgBox(Err.Description)
                    Exit Sub
                End If

                ' Commit makes the Bcontrol number, the customer update and all inserted rows
                ' visible together.
                SQLTran.Commit()
                ' The connection is closed only after the commit succeeds.
                ConYear.Close()
                ' Turns off the error jump, so a failure while printing raises normally instead of
                ' returning to ErrTran after the commit.
                On Error GoTo 0


                ' Answering No skips the print file and the print calls, but the form is still
                ' reset below.
                If MsgBox("Saved Estimate No  " & txtEstNo.Text & "  Print", MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro") = MsgBoxResult.Yes Then
                    ' The print request is written as "key : value" lines to SupSalPrint.txt in
                    ' SKCurDir on file number 1. It is written only after the commit, so a
                    ' declined or failed save never produces this file.
                    FileOpen(1, SKCurDir & "\" & "SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                    ' Each key is padded with spaces to the same width before the colon.
                    PrintLine(1, "RefNo" & Space(7) & ":" & 0)
                    ' RecIssNo holds the estimate number, matching how the collection rows store
                    ' it.
                    PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(txtEstNo.Text))
                    ' BillType is always written as "I", and RefNo as 0, whatever lines the
                    ' estimate holds.
                    PrintLine(1, "BillType" & Space(4) & ":" & "I")
                    ' YearControl is the Meno value written into every row of this save.
                    PrintLine(1, "YearControl" & Space(1) & ":" & Trim(Meno))
                    PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpBillDate.Value, "dd/MMM/yyyy"))

                    ' Closing the file flushes it and frees file number 1 before the print calls
                    ' run.
                    FileClose(1)
                    ' ViewShowTF is set only for the ViewShow and RecPrint calls and cleared right
                    ' after.
                    ViewShowTF = True
                    ' ViewShow runs before RecPrint, both while ViewShowTF is True.
                    ViewShow()
                    RecPrint()
                    ViewShowTF = False
                End If
                ' After a save, with or without printing, the form goes back to a new entry by
                ' raising the New radio button's click.
                RadioNew.Focus()
                ' The New radio button's click handler is called directly, with SKClick as its
                ' event arguments, to reset the form for a new estimate.
                RadioNew_Click(RadioNew, SKClick)

            End If

        End If

    End Sub

End Class
