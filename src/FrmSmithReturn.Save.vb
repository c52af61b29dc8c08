' Saves a smith-return entry from the form's grids into the transaction database inside a single
' SQL transaction. Save first checks the mode, asks the user to confirm, and validates the date
' and the party. It then fills each grid line with product, category, purchase account and metal
' values looked up from the line's sub-product code. Next it locks the BControl counter row and
' takes the next return and reference numbers. In modify mode it instead reuses the selected
' entry's numbers and marks that entry's old DPurchase and SusTrans rows deleted. It writes two
' mirrored DPurchase rows per grid line plus one SusTrans row per matching detail line. Any
' runtime error goes to a handler that rolls back and then either retries from the top or gives
' up; success commits and resets the form for a new entry.
Imports System.Data.SqlClient
Partial Public Class FrmSmithReturn
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Relies on state held outside this method: TRANS, StrColumn, StrInsert, RsCategory, the
    ''' lookup fields cleared in the first loop, and the connections MainCon and TranCon.
    ''' </summary>
    Private Sub Save()
        ' Holds the current grid line's purchase account code, which is written as both CRDRCode
        ' and AgainstCusCode on that line's SusTrans rows.
        Dim CRDRCODE As Double
        ' Is 0 until BeginTransaction succeeds and 1 afterwards; the error handler rolls back only
        ' when it is 1, so a failure before the transaction exists does not touch TRANS.
        Dim ER As Integer = 0
        Dim K As Integer = 0
        ' Return number; it becomes BControl.SuspRetNo + 1 for a new entry or the selected bill's
        ' number when modifying, and it is embedded in the BillNo text.
        Dim SmitRet As Long
        Dim RefNo As Double
        Dim yearcode As String

        ' Show mode is view-only, so nothing is written.
        If RadioShow.Checked = True Then MsgBox("This is Show Only") : Exit Sub
        ' Every loop starts at row 1, so row 0 is never saved; a grid holding only that row passes
        ' here and is stopped by the CYES check below.
        If Msf.Rows.Count < 1 Then MsgBox("No Record Found") : Exit Sub
        If RadioModify.Checked = True Then
            If MsgBox("Do You Want Modify Changes", MsgBoxStyle.YesNo, "J.Sample") = MsgBoxResult.No Then
                MsgBox("No Record Changes", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "J.Sample")
                Exit Sub
            End If
        Else
            If MsgBox("Do You Want Save", MsgBoxStyle.YesNo, "J.Sample") = MsgBoxResult.No Then
                MsgBox("No Record Save", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "J.Sample")
                Exit Sub
            End If
        End If
        ' Round-trips the date through a "dd/MMM/yyyy" string, which drops the time of day so the
        ' future-date test compares whole dates.
        DtpBillDate.Value = Format(DtpBillDate.Value, "dd/MMM/yyyy")
        If DtpBillDate.Value > MainForm.DtpServerDate.Value Then MsgBox("Not Accept Future Date ") : DtpBillDate.Focus() : Exit Sub
        ' Party combo text is expected as "name`code"; the number after the first backtick is the
        ' party code. For example, "ABC`125" gives InStr 4, Mid from 5 "125", Val 125. With no
        ' backtick, Mid returns the whole text and Val of a name is usually 0, so the entry is
        ' rejected.
        If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then MsgBox("Invalid Party Name") : Exit Sub

        ' Becomes True once any line has a sub-product code; without one the save stops before any
        ' transaction is opened.
        Dim CYES As Boolean = False
        With Msf
            For K = 1 To .Rows.Count - 1
                ' Column 16 holds the sub-product code; lines with none are skipped here and again
                ' in the save loop.
                If Val(.Item(K, 16) & "") > 0 Then
                    Dim BrStr As String = ""
                    '---StockTypeCode,MetalCode,Metal_Code,Purity,Category,PurAcCode
                    BrStr = "Select (Select top 1 StockTypeCode from stockgroup where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=(Select top 1 ProductGroupCode from Product where Procode=D.ProCode)))StockTypeCode,(select top 1 MetalCode from Metal where metal_code=(select top 1 Metal_Code from StockType where StockTypeCode="
                    BrStr = BrStr & "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
                    BrStr = BrStr & "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
                    BrStr = BrStr & "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) MetalCode,"
                    BrStr = BrStr & "(select top 1 Metal_Code from Metal where metal_code=(select top 1 Metal_Code from StockType where StockTypeCode="
                    BrStr = BrStr & "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
                    BrStr = BrStr & "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
                    BrStr = BrStr & "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) Metal_Code,"
                    BrStr = BrStr & "(select top 1 Purity from StockType where StockTypeCode="
                    BrStr = BrStr & "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
                    BrStr = BrStr & "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
                    BrStr = BrStr & "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))Purity,(Select top 1 Category from Product where ProCode=D.ProCode) Category,(Select top 1 PurchaseCode from Category where CategoryCode=(Select top 1 Category from Product where ProCode=D.ProCode)) PurAcCode,ProCode "
                    ' The sub-product code is put through Val before being concatenated into the
                    ' query, so non-numeric text becomes 0.
                    BrStr = BrStr & " from SubProduct D where subcode =" & Val(.Item(K, 16) & "")

                    RsCategory = SKDATA(BrStr, MainCon)
                    ' These shared fields are reset for every line, but only the grid columns
                    ' below receive values from the reader.
                    Metal_code = 0 : MetalCode = "" : StockTypeCode = 0 : ProCode = 0 : Purity = 0 : CategoryCode = ""
                    ' When no SubProduct row matches, columns 17–20 keep whatever they held
                    ' before, and the line still counts as valid.
                    If RsCategory.Read = True Then
                        ' Columns 17 (product code), 18 (category), 19 (purchase account) and 20
                        ' (metal code) are filled here so that the insert loop can read them back.
                        .Item(K, 17) = Val(RsCategory!ProCode & "")
                        .Item(K, 18) = Trim(RsCategory!Category & "")
                        .Item(K, 19) = Val(RsCategory!PurAcCode & "")
                        .Item(K, 20) = Trim(RsCategory!metalcode & "")
                    End If
                    ' The reader must be closed before the next lookup, because an open
                    ' SqlDataReader blocks other commands on the same connection.
                    RsCategory.Close()
                    CYES = True
                End If
            Next

        End With
        If Not CYES = True Then MsgBox("Invalid Records") : Exit Sub

        ' From here on, every runtime error jumps to EE, where the user can retry from ReDo or
        ' abandon.
        On Error GoTo EE
' Retry point: everything below runs again on a retry, including the locked counter read, so each
' attempt takes fresh numbers.
ReDo:
        With Msf
            ' Cleared on every attempt so that a failure before the new transaction starts does
            ' not roll back the previous attempt's transaction again.
            ER = 0
            ' Any open reader is closed and both connections are brought to the closed state. An
            ' open reader would block the connection, and opening an already-open SqlConnection
            ' throws.
            MainForm.RSS = SKDATA("select * from Sustrans where 1=2", TranCon)
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            MainForm.StrSql = New SqlCommand("select * from " & TRANDB & ".Dbo.BControl", MainCon)
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSqlT = New SqlCommand("select * from SusTrans where 1=2", TranCon)
            If MainForm.StrSqlT.Connection.State <> ConnectionState.Closed Then MainForm.StrSqlT.Connection.Close()
            ' TranCon is opened fresh here so the transaction below starts on a new session.
            MainForm.StrSqlT.Connection.Open()

            ' The where 1=2 query returns no rows and changes nothing; it only runs a statement on
            ' the newly opened connection before the transaction begins.
            MainForm.StrSqlT.ExecuteNonQuery()
            ' Every later command on TranCon must have its Transaction set to TRANS, because
            ' SqlClient refuses to run a command without it while a local transaction is pending.
            TRANS = TranCon.BeginTransaction
            ER = 1

            ' UPDLOCK keeps BControl locked until commit or rollback, so two saves running at once
            ' cannot read the same counters and issue the same return number.
            MainForm.StrSql = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl with (UPDLOCK)", TranCon)
            MainForm.StrSql.Transaction = TRANS
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader

            ' Defaults used when BControl has no row or null counters: return 1, reference 1,
            ' empty year code.
            SmitRet = 1
            RefNo = 1
            yearcode = ""
            If MainForm.RSS.Read = True Then
                ' For example, a stored SuspRetNo of 41 makes this entry return 42.
                If Not MainForm.RSS!SuspRetNo Is DBNull.Value Then SmitRet = MainForm.RSS!SuspRetNo + 1
                If Not MainForm.RSS!RefNo Is DBNull.Value Then RefNo = MainForm.RSS!RefNo + 1
                yearcode = IIf(MainForm.RSS!YearControl & "" = "", "", MainForm.RSS!YearControl)
            End If
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            ' A new command starts with no parameters; it is reused for every update and insert in
            ' this attempt.
            MainForm.StrSqlT = New SqlCommand("select * from SusTrans where 1=2", TranCon)
            MainForm.StrSqlT.Transaction = TRANS
            ' Modify keeps the original numbers, so the BControl counters are not advanced.
            If RadioModify.Checked = True Then
                ' Assigns each counter to itself, so the values stay the same; the statement still
                ' runs inside this transaction.
                MainForm.StrSqlT.CommandText = "Update Bcontrol set SuspRetNo=SuspRetNo,RefNo=RefNo"
                MainForm.StrSqlT.ExecuteNonQuery()
                ' The numbers and year code come from the row selected in MsfShow, so the
                ' rewritten rows keep the original RefNo, RecIssNo and YearControl.
                RefNo = MsfShow.Item(MsfShow.Row, "RefNo")
                SmitRet = MsfShow.Item(MsfShow.Row, "BillNo")
                yearcode = Trim(MsfShow.Item(MsfShow.Row, "YearControl") & "")
                MainForm.StrSqlT.Parameters.Clear()
                MainForm.StrSqlT.Parameters.AddWithValue("@BillNos", Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""))
                MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""))
                ' Soft-deletes the old DPurchase rows of the selected bill. It sets de='Y' with
                ' reason EDIT and the date, time and staff code, matching on bill text, reference,
                ' return number, year, date and branch, and it only affects rows not already
                ' deleted. The fresh rows inserted below carry de='N'.
                MainForm.StrSqlT.CommandText = "Update DPurchase set de='Y',DelReason='EDIT',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where BillNo=@BillNos and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' "
                MainForm.StrSqlT.ExecuteNonQuery()
                ' Applies the same soft delete to the old SusTrans detail rows, with the same
                ' match rules.
                MainForm.StrSqlT.CommandText = "Update SusTrans set de='Y',DelReason='EDIT',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where BillNo=@BillNos and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl=@YearControl and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' "
                MainForm.StrSqlT.ExecuteNonQuery()
            Else
                ' A new entry writes the incremented counters back while the update lock is still
                ' held, which reserves these numbers for this save.
                MainForm.StrSqlT.CommandText = "Update Bcontrol set SuspRetNo=" & SmitRet & ",RefNo=" & RefNo
                MainForm.StrSqlT.ExecuteNonQuery()
            End If

            ' Unlike the lookup pass, this pass also needs the grid row to be visible, so hidden
            ' lines are not saved even though they satisfied the CYES check.
            For K = 1 To .Rows.Count - 1
                If Val(.Item(K, 16) & "") > 0 And .Rows(K).Visible = True Then
                    ' Parameters are cleared before each insert because the same names are added
                    ' again for every row.
                    MainForm.StrSqlT.Parameters.Clear()
                    ' StrColumn and StrInsert are built in step, one column name and one value at
                    ' a time, so their order must stay matched. This first row has the party as
                    ' CusCode and the purchase account as AgainstCusCode; the second row swaps
                    ' them.
                    StrColumn = "CusCode," : StrInsert = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "RDate," : StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "AgainstCusCode," : StrInsert = StrInsert & Val(.Item(K, 19) & "") & ","

                    StrColumn = StrColumn & "BillDate," : StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    ' BillNo is "SM" + the counter text after the backtick + the return number +
                    ' "-" + year code + the branch number. For example, counter "X`C1", return 42,
                    ' year "Y", branch "B`3" give "SMC142-Y3".
                    StrColumn = StrColumn & "BillNo," : StrInsert = StrInsert & "@BillNo," : MainForm.StrSqlT.Parameters.AddWithValue("@BillNo", "SM" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(SmitRet) & "-" & yearcode & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))

                    StrColumn = StrColumn & "ProCode," : StrInsert = StrInsert & Val(.Item(K, 17)) & ","
                    StrColumn = StrColumn & "SubCode," : StrInsert = StrInsert & Val(.Item(K, 16)) & ","
                    ' Grid columns used: 2 pieces, 3 weight, 4 less weight, 5 net weight, 6
                    ' wastage, 8 purity, 9 wastage percent, 11 pure weight, 12 making charge, 13
                    ' others, 14 hallmark.
                    StrColumn = StrColumn & "Purity," : StrInsert = StrInsert & Format(Val(.Item(K, 8)), "0.00") & ","
                    StrColumn = StrColumn & "Pieces," : StrInsert = StrInsert & Format(Val(.Item(K, 2)), "0.0") & ","
                    StrColumn = StrColumn & "Weight," : StrInsert = StrInsert & Format(Val(.Item(K, 3)), "0.000") & ","
                    StrColumn = StrColumn & "PureWeight," : StrInsert = StrInsert & Format(Val(.Item(K, 11)), "0.000") & ","
                    StrColumn = StrColumn & "Rate," : StrInsert = StrInsert & Val(TxtRate.Text) & ","
                    StrColumn = StrColumn & "MakCharge," : StrInsert = StrInsert & Format(Val(.Item(K, 12) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Others," : StrInsert = StrInsert & Format(Val(.Item(K, 13) & ""), "0.000") & ","
                    ' With a rate, Amount is others + making + hallmark + rate × pure weight
                    ' rounded to a whole number. For example, rate 5000 and pure weight 1.234 give
                    ' 6170; plus 200 + 50 + 45 this is 6465.00. With no rate, only the three
                    ' charges are summed.
                    StrColumn = StrColumn & "Amount," : If Val(TxtRate.Text) > 0 Then StrInsert = StrInsert & Format(Val(.Item(K, 13) & "") + Val(.Item(K, 12) & "") + Val(.Item(K, 14) & "") + Val(Format(Val(TxtRate.Text) * Val(.Item(K, 11) & ""), "0")), "0.00") & "," Else StrInsert = StrInsert & Format(Val(.Item(K, 13) & "") + Val(.Item(K, 12) & "") + Val(.Item(K, 14) & ""), "0.00") & ","


                    ' TotalAmt repeats the Amount formula; tax is written as 0, so nothing else is
                    ' added.
                    StrColumn = StrColumn & "TotalAmt," : If Val(TxtRate.Text) > 0 Then StrInsert = StrInsert & Format(Val(.Item(K, 13) & "") + Val(.Item(K, 12) & "") + Val(.Item(K, 14) & "") + Val(Format(Val(TxtRate.Text) * Val(.Item(K, 11) & ""), "0")), "0.00") & "," Else StrInsert = StrInsert & Format(Val(.Item(K, 13) & "") + Val(.Item(K, 12) & "") + Val(.Item(K, 14) & ""), "0.00") & ","
                    StrColumn = StrColumn & "Wastage," : StrInsert = StrInsert & Format(Val(.Item(K, 6) & ""), "0.000") & ","
                    StrColumn = StrColumn & "LessWeight," : StrInsert = StrInsert & Format(Val(.Item(K, 4)), "0.000") & ","
                    StrColumn = StrColumn & "NetWeight," : StrInsert = StrInsert & Format(Val(.Item(K, 5)), "0.000") & ","
                    StrColumn = StrColumn & "Hallmark," : StrInsert = StrInsert & Format(Val(.Item(K, 14) & ""), "0.000") & ","
                    ' The grid row index is stored as IntLineSet; the same K ties this line to its
                    ' MsfDetails rows and their SusTrans records.
                    StrColumn = StrColumn & "IntLineSet," : StrInsert = StrInsert & K & ","
                    StrColumn = StrColumn & "TranType," : StrInsert = StrInsert & "'MF',"
                    StrColumn = StrColumn & "Wasper," : StrInsert = StrInsert & Format(Val(.Item(K, 9) & ""), "0.00") & ","
                    StrColumn = StrColumn & "TaxPer," : StrInsert = StrInsert & 0 & ","
                    StrColumn = StrColumn & "Metal," : StrInsert = StrInsert & "@Metal," : MainForm.StrSqlT.Parameters.AddWithValue("@Metal", Trim(.Item(K, 20) & ""))
                    StrColumn = StrColumn & "Remarks," : StrInsert = StrInsert & "@Remarks," : MainForm.StrSqlT.Parameters.AddWithValue("@Remarks", Trim(TxtRemarks.Text))
                    StrColumn = StrColumn & "MetalType," : StrInsert = StrInsert & "'O',"
                    StrColumn = StrColumn & "Categorycode," : StrInsert = StrInsert & "@Categorycode," : MainForm.StrSqlT.Parameters.AddWithValue("@Categorycode", Trim(.Item(K, 18) & ""))
                    StrColumn = StrColumn & "PurchaseCode," : StrInsert = StrInsert & Val(.Item(K, 19) & "") & ","
                    StrColumn = StrColumn & "Tax," : StrInsert = StrInsert & 0 & ","
                    StrColumn = StrColumn & "Flag," : StrInsert = StrInsert & "'D',"
                    ' 'WC' marks a line saved without a rate; rated lines get an empty string.
                    StrColumn = StrColumn & "ConvertString," : StrInsert = StrInsert & "'" & IIf(Val(TxtRate.Text) = 0, "WC", "") & "',"

                    StrColumn = StrColumn & "Node_ID," : StrInsert = StrInsert & "@Node_ID," : MainForm.StrSqlT.Parameters.AddWithValue("@Node_ID", Trim(Node_ID))
                    StrColumn = StrColumn & "RefNo," : StrInsert = StrInsert & "" & RefNo & ","
                    StrColumn = StrColumn & "RecIssNo," : StrInsert = StrInsert & "" & SmitRet & ","
                    StrColumn = StrColumn & "YearControl," : StrInsert = StrInsert & "@YearControl," : MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", yearcode)
                    StrColumn = StrColumn & "Branch," : StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    ' The update date and time come from the client clock. The time parts are not
                    ' zero-padded, so 9:05:07 is stored as "9:5:7".
                    StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    ' EntMode 2 marks the row as edited with 'Y'; any other mode writes 'N'.
                    StrColumn = StrColumn & "edi," : If EntMode = 2 Then StrInsert = StrInsert & "'Y'," Else StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "de," : StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "Projectcode," : StrInsert = StrInsert & "4,"
                    StrColumn = StrColumn & "EntryPoint," : StrInsert = StrInsert & "'SMITH RETUEN',"
                    StrColumn = StrColumn & "RecIss" : StrInsert = StrInsert & "'I'"

                    MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()

                    MainForm.StrSqlT.Parameters.Clear()
                    ' The second DPurchase row mirrors the first, with the purchase account as
                    ' CusCode and the party as AgainstCusCode, Flag 'P' and RecIss 'R' instead of
                    ' 'D' and 'I'.
                    StrColumn = "CusCode," : StrInsert = Val(.Item(K, 19) & "") & ","
                    StrColumn = StrColumn & "RDate," : StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "AgainstCusCode," : StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "BillDate," : StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "BillNo," : StrInsert = StrInsert & "@BillNo," : MainForm.StrSqlT.Parameters.AddWithValue("@BillNo", "SM" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(SmitRet) & "-" & yearcode & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))

                    StrColumn = StrColumn & "ProCode," : StrInsert = StrInsert & Val(.Item(K, 17)) & ","
                    StrColumn = StrColumn & "SubCode," : StrInsert = StrInsert & Val(.Item(K, 16)) & ","
                    StrColumn = StrColumn & "Purity," : StrInsert = StrInsert & Format(Val(.Item(K, 8)), "0.00") & ","
                    StrColumn = StrColumn & "Pieces," : StrInsert = StrInsert & Format(Val(.Item(K, 2)), "0.0") & ","
                    StrColumn = StrColumn & "Weight," : StrInsert = StrInsert & Format(Val(.Item(K, 3)), "0.000") & ","
                    StrColumn = StrColumn & "PureWeight," : StrInsert = StrInsert & Format(Val(.Item(K, 11)), "0.000") & ","
                    StrColumn = StrColumn & "Rate," : StrInsert = StrInsert & Val(TxtRate.Text) & ","
                    StrColumn = StrColumn & "MakCharge," : StrInsert = StrInsert & Format(Val(.Item(K, 12) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Others," : StrInsert = StrInsert & Format(Val(.Item(K, 13) & ""), "0.000") & ","
                    StrColumn = StrColumn & "Amount," : If Val(TxtRate.Text) > 0 Then StrInsert = StrInsert & Format(Val(.Item(K, 13) & "") + Val(.Item(K, 12) & "") + Val(.Item(K, 14) & "") + Val(Format(Val(TxtRate.Text) * Val(.Item(K, 11) & ""), "0")), "0.00") & "," Else StrInsert = StrInsert & Format(Val(.Item(K, 13) & "") + Val(.Item(K, 12) & "") + Val(.Item(K, 14) & ""), "0.00") & ","
                    StrColumn = StrColumn & "TotalAmt," : If Val(TxtRate.Text) > 0 Then StrInsert = StrInsert & Format(Val(.Item(K, 13) & "") + Val(.Item(K, 12) & "") + Val(.Item(K, 14) & "") + Val(Format(Val(TxtRate.Text) * Val(.Item(K, 11) & ""), "0")), "0.00") & "," Else StrInsert = StrInsert & Format(Val(.Item(K, 13) & "") + Val(.Item(K, 12) & "") + Val(.Item(K, 14) & ""), "0.00") & ","
                    StrColumn = StrColumn & "Wastage," : StrInsert = StrInsert & Format(Val(.Item(K, 6) & ""), "0.000") & ","
                    StrColumn = StrColumn & "LessWeight," : StrInsert = StrInsert & Format(Val(.Item(K, 4)), "0.000") & ","
                    StrColumn = StrColumn & "NetWeight," : StrInsert = StrInsert & Format(Val(.Item(K, 5)), "0.000") & ","
                    StrColumn = StrColumn & "Hallmark," : StrInsert = StrInsert & Format(Val(.Item(K, 14) & ""), "0.000") & ","
                    StrColumn = StrColumn & "IntLineSet," : StrInsert = StrInsert & K & ","
                    StrColumn = StrColumn & "TranType," : StrInsert = StrInsert & "'MF',"
                    StrColumn = StrColumn & "Wasper," : StrInsert = StrInsert & Format(Val(.Item(K, 9) & ""), "0.00") & ","
                    StrColumn = StrColumn & "TaxPer," : StrInsert = StrInsert & 0 & ","
                    StrColumn = StrColumn & "Metal," : StrInsert = StrInsert & "@Metal," : MainForm.StrSqlT.Parameters.AddWithValue("@Metal", Trim(.Item(K, 20) & ""))
                    StrColumn = StrColumn & "Remarks," : StrInsert = StrInsert & "@Remarks," : MainForm.StrSqlT.Parameters.AddWithValue("@Remarks", Trim(TxtRemarks.Text))
                    StrColumn = StrColumn & "MetalType," : StrInsert = StrInsert & "'O',"
                    StrColumn = StrColumn & "Categorycode," : StrInsert = StrInsert & "@Categorycode," : MainForm.StrSqlT.Parameters.AddWithValue("@Categorycode", Trim(.Item(K, 18) & ""))
                    StrColumn = StrColumn & "PurchaseCode," : StrInsert = StrInsert & Val(.Item(K, 19) & "") & ","
                    StrColumn = StrColumn & "Tax," : StrInsert = StrInsert & 0 & ","
                    StrColumn = StrColumn & "Flag," : StrInsert = StrInsert & "'P',"
                    StrColumn = StrColumn & "ConvertString," : StrInsert = StrInsert & "'" & IIf(Val(TxtRate.Text) = 0, "WC", "") & "',"

                    StrColumn = StrColumn & "Node_ID," : StrInsert = StrInsert & "@Node_ID," : MainForm.StrSqlT.Parameters.AddWithValue("@Node_ID", Trim(Node_ID))
                    StrColumn = StrColumn & "RefNo," : StrInsert = StrInsert & "" & RefNo & ","
                    StrColumn = StrColumn & "RecIssNo," : StrInsert = StrInsert & "" & SmitRet & ","
                    StrColumn = StrColumn & "YearControl," : StrInsert = StrInsert & "@YearControl," : MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", yearcode)
                    StrColumn = StrColumn & "Branch," : StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi," : If EntMode = 2 Then StrInsert = StrInsert & "'Y'," Else StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "de," : StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "Projectcode," : StrInsert = StrInsert & "4,"
                    StrColumn = StrColumn & "EntryPoint," : StrInsert = StrInsert & "'SMITH RETUEN',"
                    StrColumn = StrColumn & "RecIss" : StrInsert = StrInsert & "'R'"
                    MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()

                    ' Kept for the detail rows below, which post against the line's purchase
                    ' account.
                    CRDRCODE = Val(.Item(K, 19) & "")
                    For jj As Integer = 1 To MsfDetails.Rows.Count - 1
                        ' A detail row belongs to this line when its column 1 equals K and it has
                        ' pieces (column 4) or stock (column 3) above zero.
                        If (Val(MsfDetails.Item(jj, 4) & "") > 0 Or Val(MsfDetails.Item(jj, 3) & "") > 0) And Val(MsfDetails.Item(jj, 1) & "") = K Then
                            MainForm.StrSqlT.Parameters.Clear()
                            StrColumn = "CusCode," : StrInsert = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "RDate," : StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "Intlineset," : StrInsert = StrInsert & Val(K) & ","

                            StrColumn = StrColumn & "BillDate," : StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                            StrColumn = StrColumn & "BillNo," : StrInsert = StrInsert & "@BillNo," : MainForm.StrSqlT.Parameters.AddWithValue("@BillNo", "SM" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(SmitRet) & "-" & yearcode & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))

                            StrColumn = StrColumn & "ProCode," : StrInsert = StrInsert & Val(.Item(K, 17)) & ","
                            StrColumn = StrColumn & "SubCode," : StrInsert = StrInsert & Val(.Item(K, 16)) & ","
                            ' Detail columns used: 3 stock, 4 pieces, 5 weight (also written as
                            ' net, pure and converted weight), 7 wastage percent, 8 fixed wastage,
                            ' 9 making per gram, 10 making per piece, 11 wastage per piece, 12
                            ' purity, 13 wastage, 14 making charge, 15 hallmark pieces, 16
                            ' hallmark.
                            StrColumn = StrColumn & "Purity," : StrInsert = StrInsert & Format(Val(MsfDetails.Item(jj, 12)), "0.00") & ","
                            StrColumn = StrColumn & "ConPurity," : StrInsert = StrInsert & Format(Val(MsfDetails.Item(jj, 12)), "0.00") & ","

                            StrColumn = StrColumn & "Pieces," : StrInsert = StrInsert & Format(Val(MsfDetails.Item(jj, 4)), "0.0") & ","
                            StrColumn = StrColumn & "Weight," : StrInsert = StrInsert & Format(Val(MsfDetails.Item(jj, 5)), "0.000") & ","
                            StrColumn = StrColumn & "NetWeight," : StrInsert = StrInsert & Format(Val(MsfDetails.Item(jj, 5)), "0.000") & ","
                            StrColumn = StrColumn & "PureWeight," : StrInsert = StrInsert & Format(Val(MsfDetails.Item(jj, 5)), "0.000") & ","

                            StrColumn = StrColumn & "ConWeight," : StrInsert = StrInsert & Format(Val(MsfDetails.Item(jj, 5)), "0.000") & ","
                            StrColumn = StrColumn & "Detail," : StrInsert = StrInsert & "@Detail," : MainForm.StrSqlT.Parameters.AddWithValue("@Detail", Trim(TxtRemarks.Text))
                            StrColumn = StrColumn & "Wastage," : StrInsert = StrInsert & Format(Val(MsfDetails.Item(jj, 13) & ""), "0.000") & ","
                            StrColumn = StrColumn & "HM," : StrInsert = StrInsert & Format(Val(MsfDetails.Item(jj, 16) & ""), "0.000") & ","

                            StrColumn = StrColumn & "Rate," : StrInsert = StrInsert & Val(TxtRate.Text) & ","
                            StrColumn = StrColumn & "MakCharge," : StrInsert = StrInsert & Format(Val(MsfDetails.Item(jj, 14) & ""), "0.000") & ","
                            ' Amount is computed from the parent grid line, not the detail row, so
                            ' every detail row of one line carries that line's full amount.
                            StrColumn = StrColumn & "Amount," : If Val(TxtRate.Text) > 0 Then StrInsert = StrInsert & Format(Val(.Item(K, 13) & "") + Val(.Item(K, 12) & "") + Val(.Item(K, 14) & "") + Val(Format(Val(TxtRate.Text) * Val(.Item(K, 11) & ""), "0")), "0.00") & "," Else StrInsert = StrInsert & Format(Val(.Item(K, 13) & "") + Val(.Item(K, 12) & "") + Val(.Item(K, 14) & ""), "0.00") & ","

                            ' Remarks is stored in upper case, while Detail keeps the text as
                            ' typed.
                            StrColumn = StrColumn & "Remarks," : StrInsert = StrInsert & "@Remarks," : MainForm.StrSqlT.Parameters.AddWithValue("@Remarks", UCase(Trim(TxtRemarks.Text)))
                            StrColumn = StrColumn & "SalesCode," : StrInsert = StrInsert & 0 & ","

                            StrColumn = StrColumn & "STaxCode," : StrInsert = StrInsert & 0 & ","
                            StrColumn = StrColumn & "Tax," : StrInsert = StrInsert & 0 & ","
                            StrColumn = StrColumn & "Flag," : StrInsert = StrInsert & "'SMIT',"
                            StrColumn = StrColumn & "ConvertString," : StrInsert = StrInsert & "'CON',"
                            StrColumn = StrColumn & "Stock," : StrInsert = StrInsert & Format(Val(MsfDetails.Item(jj, 3) & ""), "0.00") & ","
                            StrColumn = StrColumn & "Wasper," : StrInsert = StrInsert & Format(Val(MsfDetails.Item(jj, 7) & ""), "0.000") & ","
                            StrColumn = StrColumn & "WasFix," : StrInsert = StrInsert & Format(Val(MsfDetails.Item(jj, 8) & ""), "0.00") & ","
                            StrColumn = StrColumn & "MCgm," : StrInsert = StrInsert & Format(Val(MsfDetails.Item(jj, 9) & ""), "0.00") & ","
                            StrColumn = StrColumn & "MCpcs," : StrInsert = StrInsert & Format(Val(MsfDetails.Item(jj, 10) & ""), "0.00") & ","
                            StrColumn = StrColumn & "WasPcs," : StrInsert = StrInsert & Format(Val(MsfDetails.Item(jj, 11) & ""), "0.00") & ","
                            StrColumn = StrColumn & "HMPcs," : StrInsert = StrInsert & Format(Val(MsfDetails.Item(jj, 15) & ""), "0.00") & ","
                            StrColumn = StrColumn & "RefNo," : StrInsert = StrInsert & "" & RefNo & ","
                            StrColumn = StrColumn & "RecIssNo," : StrInsert = StrInsert & "" & SmitRet & ","
                            StrColumn = StrColumn & "YearControl," : StrInsert = StrInsert & "@YearControl," : MainForm.StrSqlT.Parameters.AddWithValue("@YearControl", yearcode)
                            StrColumn = StrColumn & "EntryPoint," : StrInsert = StrInsert & "'SMITH RETUEN',"
                            StrColumn = StrColumn & "Branch," : StrInsert = StrInsert & "" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                            StrColumn = StrColumn & "CRDRCode," : StrInsert = StrInsert & "" & Val(CRDRCODE) & ","
                            StrColumn = StrColumn & "AgainstCusCode," : StrInsert = StrInsert & "" & Val(CRDRCODE) & ","
                            ' The staff name is taken from the main window's user label.
                            StrColumn = StrColumn & "upstaff," : StrInsert = StrInsert & "@upstaff," : MainForm.StrSqlT.Parameters.AddWithValue("@upstaff", UCase(Trim(frmSKSUNMAIN.LBLUSERNAME.Text)))
                            StrColumn = StrColumn & "updated," : StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "uptime," : StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                            StrColumn = StrColumn & "edi," : StrInsert = StrInsert & "'N',"
                            StrColumn = StrColumn & "de," : StrInsert = StrInsert & "'N',"
                            StrColumn = StrColumn & "Projectcode," : StrInsert = StrInsert & "4,"
                            StrColumn = StrColumn & "RecIss" : StrInsert = StrInsert & "'I'"
                            MainForm.StrSqlT.CommandText = "insert into SusTrans(" & StrColumn & ") values (" & StrInsert & ")"
                            MainForm.StrSqlT.ExecuteNonQuery()
                        End If
                    Next
                End If
            Next
        End With
' Normal completion also falls through to this label; Err.Description is then empty, so control
' goes straight to the commit.
EE:
        If Not Trim(Err.Description) = "" Then
            ' Either answer rolls back first. Yes resumes at ReDo, which clears the error and
            ' reruns the whole save with a new transaction and counter read. No leaves the form as
            ' it was.
            If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If ER = 1 Then TRANS.Rollback()
                ' The description is cleared so that a later pass through this label does not
                ' treat the old error as a new one.
                Err.Description = ""

                Resume ReDo
            Else
                If ER = 1 Then TRANS.Rollback()
                Err.Description = ""
                Exit Sub
            End If
        End If
        ' The commit makes all inserts and soft deletes permanent together and releases the
        ' BControl lock.
        TRANS.Commit()
        RadioNew.Focus()
        If RadioModify.Checked = True Then
            MsgBox("Modify Success")
            RadioNew.Checked = True
            RadioNew.Focus()
            ' Modify mode switches back to new mode and runs its click handler to reset the form.
            RadioNew_Click(RadioNew, SKClick)
        Else
            ' A new entry shows the issued return number before the form is reset.
            MsgBox("Return No : " & SmitRet, MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "J.Sample")
            RadioNew_Click(RadioNew, SKClick)
        End If

    End Sub
End Class
