' Saves a smith receipt-balance entry as pairs of DPurchase rows inside one SQL transaction on
' TranCon; in modify mode it first voids the rows of the selected bill and releases its tags. Save
' checks the form, then takes the next receipt and reference numbers from BControl under an update
' lock and builds one bill number that every row shares. It then walks four sources in order: the
' amount grid, the optional rate conversion, the tag grid and the separate-weight grid. Each
' movement is written as a row marked R and a mirror row marked I, and each tag is stamped as
' issued on the head office stock database. Errors jump to ERR1, which rolls back and either
' retries from EndMYStr or gives up; a clean run commits and resets the form through
' RadioNew_Click.
Partial Public Class FrmSmithReceiptBalance
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every check runs before On Error GoTo ERR1, so a failed check, a declined prompt or an error
    ''' in the tag lookup returns with nothing written and no transaction open. After the checks,
    ''' all writes go through one SqlCommand on TranCon inside TRANS, and the form is reset only
    ''' after a successful commit.
    ''' </summary>
    Private Sub Save()
        Dim I As Integer
        Dim K As Integer
        Dim FLAG As Boolean
        Dim STRSQLQRY As String
        ' Receipt number: SuspRecNo + 1 from BControl for a new entry (1 when the column is null
        ' or no row comes back), or the BillNo of the selected MsfShow row when modifying. It
        ' fills every RecIssNo and sits inside the bill number.
        Dim RETURNNO As Long
        ' Account code read from the DTRANSFERACCODE parameter. The conversion rows and the
        ' MsfSeperate rows post against it as CusCode, AgainstCusCode or PurchaseCode.
        Dim REFNO1 As Double
        ' Year control text from BControl.YearControl, or from the selected MsfShow row on modify.
        ' It is empty when the column is null or no row comes back, and it fills YearControl and
        ' ends the bill number.
        Dim YEARCODE1 As String
        ' Holds a reference number, not a weight: RefNo + 1 from BControl (1 when null or no row),
        ' or the selected row's RefNo on modify. Every RefNo column and the tag IRefNo take this
        ' value.
        Dim OPENWEIGHT As Double
        I = 0
        ' Show mode only browses saved entries, so Save refuses to write anything there.
        If RadioShow.Checked = True Then
            MsgBox("This is Show Only")
            Exit Sub
        End If

        ' The Then branch is empty, so only the Else acts: the save goes on when either the
        ' current amount or the current weight is positive. Val gives 0 for blank or non-numeric
        ' text, so TxtCurAmt "" together with TxtCurWt "0.000" stops here.
        If Val(TxtCurAmt.Text) > 0 Or Val(TxtCurWt.Text) > 0 Then
        Else
            MsgBox("No Record Found")
            Exit Sub
        End If
        Dim SUSPCODE As Double = 0
        Dim YEARCODE As String = ""
        ' A missing or non-numeric JOURNALACCODE gives Val 0 and stops the save before anything is
        ' written.
        YEARCODE = conset.SKPARAMCONTROL("JOURNALACCODE", "ParamLong")
        If Val(YEARCODE) = 0 Then
            MsgBox("Please Set JOURNALACCODE in ParamControl")
            Exit Sub
        End If
        SUSPCODE = Val(YEARCODE)
        ' DTRANSFERACCODE must be non-zero because REFNO1 becomes the counter-party of every
        ' conversion row and every separate-weight row. With 0, those rows would post to account
        ' 0.
        REFNO1 = CDbl(Val(conset.SKPARAMCONTROL("DTRANSFERACCODE", "ParamLong")))
        If Val(REFNO1) = 0 Then
            MsgBox("Please Set DTRANSFERACCODE in ParamControl")
            Exit Sub
        End If

        ' Modify and new entries get different prompts. Answering No leaves the database untouched
        ' and tells the user so.
        If RadioModify.Checked = True Then
            If MsgBox("Do You Want Modify Changes", MsgBoxStyle.YesNo, "Jewel Desk") = MsgBoxResult.No Then
                MsgBox("No Record Changes", MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "Jewel Desk")
                Exit Sub
            End If
        Else
            If MsgBox("Do You Want Save", MsgBoxStyle.YesNo, "Jewel Desk") = MsgBoxResult.No Then
                MsgBox("No Record Save", MsgBoxStyle.MsgBoxSetForeground + MsgBoxStyle.Information, "Jewel Desk")
                Exit Sub
            End If
        End If

        ' Formatting the date to dd/MMM/yyyy and assigning it back drops the time of day. The
        ' picker then holds midnight of the chosen day, so the check against the server date works
        ' at day level: a bill dated on the server's own day passes and the next day fails.
        DtpBillDate.Value = Format(DtpBillDate.Value, "dd/MMM/yyyy")
        If DtpBillDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            DtpBillDate.Focus()
            Exit Sub
        End If
        ' The party combo text ends with a backtick and the party code, and only the part after
        ' the backtick is parsed. For "Party`105", InStr finds the backtick at 6 and Mid from 7
        ' gives "105". With no backtick, InStr returns 0 and Mid starts at 1, so a name beginning
        ' with a letter gives Val 0 and is rejected.
        If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Party Name")
            Exit Sub
        End If

        FLAG = False
        ' First pass over the tag grid, outside any transaction. For each line with a pure weight
        ' (column 9) or an amount (column 11), it looks up product data and stores it in columns
        ' 17 to 20 of the same row. A sub-code with no SubProduct row leaves those columns as they
        ' were.
        With MsfTagNonTag
            ' Row 0 is the header, so lines run from 1 to Rows.Count - 1, and an empty grid runs
            ' no iterations. Every grid loop below uses the same bounds.
            For I = 1 To .Rows.Count - 1
                If Val(.Item(I, 11) & "") > 0 Or Val(.Item(I, 9) & "") > 0 Then
                    ' The query walks from SubProduct to Product, ProductGroup, StockGroup,
                    ' StockType and Metal through nested top 1 subqueries, each keyed by the code
                    ' found one step earlier. It also returns the product's category and that
                    ' category's PurReturnCode as PurAcCode. Only ProCode, Category, PurAcCode and
                    ' MetalCode are read below.
                    STRSQLQRY = "Select (Select top 1 StockTypeCode from stockgroup where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=(Select top 1 ProductGroupCode from Product where Procode=D.ProCode)))StockTypeCode,(select top 1 MetalCode from Metal where metal_code=(select top 1 Metal_Code from StockType where StockTypeCode="
                    STRSQLQRY = STRSQLQRY & "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
                    STRSQLQRY = STRSQLQRY & "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
                    STRSQLQRY = STRSQLQRY & "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) MetalCode,"
                    STRSQLQRY = STRSQLQRY & "(select top 1 Metal_Code from Metal where metal_code=(select top 1 Metal_Code from StockType where StockTypeCode="
                    STRSQLQRY = STRSQLQRY & "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
                    STRSQLQRY = STRSQLQRY & "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
                    STRSQLQRY = STRSQLQRY & "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) Metal_Code,"
                    STRSQLQRY = STRSQLQRY & "(select top 1 Purity from StockType where StockTypeCode="
                    STRSQLQRY = STRSQLQRY & "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
                    STRSQLQRY = STRSQLQRY & "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
                    STRSQLQRY = STRSQLQRY & "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))"
                    STRSQLQRY = STRSQLQRY & "Purity,"
                    STRSQLQRY = STRSQLQRY & "(Select top 1 Category from Product where ProCode=D.ProCode) Category,"
                    STRSQLQRY = STRSQLQRY & "(Select top 1 PurReturnCode from Category where CategoryCode=(Select top 1 Category from Product where ProCode=D.ProCode)) PurAcCode,"
                    STRSQLQRY = STRSQLQRY & "ProCode "
                    ' Column 12 holds the sub-code, and Val turns a blank cell into 0.
                    STRSQLQRY = STRSQLQRY & " from SubProduct D where subcode =" & Val(.Item(I, 12) & "")
                    ' SKDATA runs the query on MainCon and returns a reader. Only its first row is
                    ' used, and the reader is closed before the next grid line.
                    RsCategory = SKDATA(STRSQLQRY, MainCon)
                    Metal_code = 0 : MetalCode = "" : StockTypeCode = 0 : ProCode = 0 : Purity = 0 : CategoryCode = ""
                    If RsCategory.Read Then
                        ' Column 17 receives the ProCode. Column 18 receives the category, later
                        ' bound as @Category. Column 19 receives the category's purchase-return
                        ' account, later used as contra account and PurchaseCode. Column 20
                        ' receives the metal code, later bound as @Metal. All four are used by the
                        ' second tag loop.
                        .Item(I, 17) = Val(RsCategory!ProCode & "")
                        .Item(I, 18) = Trim(RsCategory!Category & "")
                        .Item(I, 19) = Val(RsCategory!PurAcCode & "")
                        .Item(I, 20) = Trim(RsCategory!metalcode & "")
                    End If
                    RsCategory.Close()
                    FLAG = True
                End If
            Next
        End With
        ' From here on, any run-time error jumps to ERR1, which decides between rollback and
        ' retry. The checks above stay outside this handler.
        On Error GoTo ERR1
        'Sustrans
EndMYStr:
        ' EndMYStr is the restart point for a retry from ERR1. K stays 0 until BeginTransaction
        ' has run, so ERR1 rolls back only a transaction that actually exists.
        K = 0
        ' Prepares the connections. The empty probe reader is closed at once, the MainCon
        ' command's connection is closed if open, and TranCon is closed and reopened. The
        ' transaction therefore always starts on a freshly opened TranCon, even after a retry.
        MainForm.RSS = SKDATA("select * from Sustrans where 1=2", TranCon)
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
        MainForm.StrSql = New SqlClient.SqlCommand("select * from " & TRANDB & ".Dbo.BControl", MainCon)
        If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
        MainForm.StrSqlT = New SqlClient.SqlCommand("select * from SusTrans where 1=2", TranCon)
        If MainForm.StrSqlT.Connection.State <> ConnectionState.Closed Then MainForm.StrSqlT.Connection.Close()
        MainForm.StrSqlT.Connection.Open()
        ' The where 1=2 select returns no rows and changes nothing.
        MainForm.StrSqlT.ExecuteNonQuery()
        ' With XACT_ABORT ON, a run-time error in any statement rolls back the whole transaction
        ' on the server. SQL Server also expects this setting for the linked-server updates of
        ' Taged and TagStone made inside the transaction. ERR1 and the success path switch it off
        ' again.
        MainForm.RSS = SKDATA("SET XACT_ABORT ON", TranCon)
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
        ' Every command from here on must have TRANS assigned, because SqlClient refuses to run a
        ' command on a connection with a pending transaction unless the command is enlisted in it.
        TRANS = TranCon.BeginTransaction
        ' K = 1 tells ERR1 that TRANS exists and must be rolled back.
        K = 1
        ' UPDLOCK keeps the BControl row locked until commit or rollback. A save on another
        ' station therefore waits here instead of reading the same SuspRecNo and RefNo.
        MainForm.StrSql = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl with (UPDLOCK)", TranCon)
        MainForm.StrSql.Transaction = TRANS
        MainForm.StrSql.ExecuteNonQuery()
        ' This reader supplies the counters. It is closed before any other command runs, because a
        ' SqlConnection without multiple active result sets allows only one open reader.
        MainForm.RSS = MainForm.StrSql.ExecuteReader
        ' Defaults used when BControl has no row or null counters, so the first receipt and
        ' reference numbers are then 1.
        RETURNNO = 1
        OPENWEIGHT = 1
        YEARCODE1 = ""
        If MainForm.RSS.Read Then
            ' The next numbers are the stored values plus one. For example, SuspRecNo 41 and RefNo
            ' 17 give RETURNNO 42 and OPENWEIGHT 18, while a null column keeps the default 1.
            If Not MainForm.RSS.Item("SuspRecNo") Is DBNull.Value Then RETURNNO = MainForm.RSS.Item("SuspRecNo") + 1
            If Not MainForm.RSS.Item("RefNo") Is DBNull.Value Then OPENWEIGHT = MainForm.RSS.Item("RefNo") + 1
            ' A null YearControl joined with "" becomes an empty string, so YEARCODE1 is never
            ' null.
            YEARCODE1 = IIf(MainForm.RSS.Item("YearControl") & "" = "", "", MainForm.RSS.Item("YearControl"))
        End If
        If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()

        ' One SqlCommand is created here, enlisted in TRANS and reused for every write by changing
        ' its CommandText. Because it is created anew on each pass, a retry does not add the
        ' parameters twice. Parameters are added once, and the per-line ones (@ChqNo, @TagID,
        ' @Category, @Metal) get new values before each insert.
        MainForm.StrSqlT = New SqlClient.SqlCommand("select * from SusTrans where 1=2", TranCon)
        MainForm.StrSqlT.Transaction = TRANS
        ' @Remarks is the trimmed TxtRemarks text. Since it is bound as a parameter, a quote
        ' inside the remark does not break the generated SQL text.
        MainForm.StrSqlT.Parameters.AddWithValue("@Remarks", Trim(TxtRemarks.Text))
        MainForm.StrSqlT.Parameters.AddWithValue("@ChqNo", "")
        ' The cash counter code is the text after the backtick in the cash counter combo; for
        ' example, "Front`2" gives "2". It is bound as @CashCounter and also goes into the bill
        ' number.
        MainForm.StrSqlT.Parameters.AddWithValue("@CashCounter", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
        MainForm.StrSqlT.Parameters.AddWithValue("@BillNo", "")
        MainForm.StrSqlT.Parameters.AddWithValue("@TagID", "")
        MainForm.StrSqlT.Parameters.AddWithValue("@Category", "")
        MainForm.StrSqlT.Parameters.AddWithValue("@Metal", "")
        ' @OldBillNo and @OldYearControl are filled only on modify, where they pick out the rows
        ' being replaced.
        MainForm.StrSqlT.Parameters.AddWithValue("@OldBillNo", "")
        MainForm.StrSqlT.Parameters.AddWithValue("@OldYearControl", "")
        ' Modify reuses the numbers of the selected MsfShow row and first undoes that entry. A new
        ' entry takes the next numbers from BControl instead.
        If RadioModify.Checked = True Then
            ' Setting the counters to themselves leaves their values unchanged, so a modify does
            ' not use up a receipt or reference number. The row is still written inside TRANS.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set SuspRecNo=SuspRecNo,RefNo=RefNo" : MainForm.StrSqlT.ExecuteNonQuery()
            ' The selected row supplies RefNo, BillNo and YearControl, replacing the BControl
            ' values read above, so the replacement rows carry the old numbers.
            OPENWEIGHT = MsfShow.Item(MsfShow.Row, "RefNo")
            RETURNNO = MsfShow.Item(MsfShow.Row, "BillNo")
            YEARCODE1 = Trim(MsfShow.Item(MsfShow.Row, "YearControl") & "")
            ' The old bill number and year go in as parameters for the void and release statements
            ' that follow.
            MainForm.StrSqlT.Parameters("@OldBillNo").Value = Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "")
            MainForm.StrSqlT.Parameters("@OldYearControl").Value = Trim(MsfShow.Item(MsfShow.Row, "YearControl") & "")
            ' Marks the entry's existing DPurchase rows as deleted, with reason EDIT, the current
            ' date and time, and the staff code. Rows are matched on the selected row's bill
            ' number, reference, receipt number, year, date and branch, and rows already marked
            ' de='Y' are left alone. The rows inserted below take their place.
            MainForm.StrSqlT.CommandText = "Update DPurchase set de='Y',DelReason='EDIT',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where BillNo=@OldBillNo and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl=@OldYearControl and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' " : MainForm.StrSqlT.ExecuteNonQuery()
            ' Releases the tags issued under the old entry on the head office stock database by
            ' clearing IDate, IRefNo and RecIssNo. The tag stamp further down matches only tags
            ' whose IDate is empty, so without this release a tag kept in the modified entry would
            ' not be stamped again.
            MainForm.StrSqlT.CommandText = "Update [" & HOServer & "]." & STOCKDB & ".Dbo.Taged set IDate=Null ,Transfered='',IRefNo=0,RecIssNo=0 where BillNo=@OldBillNo and IRefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and IYearControl=@OldYearControl and IDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and IBranch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & "  " : MainForm.StrSqlT.ExecuteNonQuery()
        Else
            ' A new entry writes the incremented counters back. Because this happens inside TRANS,
            ' a rollback restores the previous values and the numbers are not consumed.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set SuspRecNo=" & RETURNNO & ",RefNo=" & OPENWEIGHT : MainForm.StrSqlT.ExecuteNonQuery()
        End If
        ' The bill number is "SB", then the cash counter code, the receipt number, a hyphen, the
        ' year code and the branch code. For counter "Front`2", RETURNNO 42, YEARCODE1 "A" and
        ' branch "City`3", it becomes "SB242-A3". Every row below shares it through @BillNo.
        MainForm.StrSqlT.Parameters("@BillNo").Value = "SB" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(RETURNNO) & "-" & YEARCODE1 & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        ' Amount grid: each visible line with a positive amount in column 2 becomes a pair of CPAY
        ' rows. One is the party's row marked R; the other is a mirror row for the account in
        ' column 5, marked I.
        With MsfAmount
            For I = 1 To .Rows.Count - 1
                ' Hidden lines are skipped even when they hold an amount, so a line removed from
                ' view is left out of the save.
                If Val(.Item(I, 2) & "") > 0 And .Rows(I).Visible = True Then
                    ' Column 3 is the cheque number. It goes in as a parameter, while most other
                    ' values are spliced into the SQL text.
                    MainForm.StrSqlT.Parameters("@ChqNo").Value = Trim(.Item(I, 3) & "")
                    StrColumn = "CusCode,"
                    ' StrColumn and StrInsert are built in step, one column name and one value per
                    ' pair of lines, and the last pair has no trailing comma. Adding or dropping a
                    ' column therefore means changing both strings at the same point.
                    StrInsert = CDbl(Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))) & ","
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "AgainstCusCode,"
                    ' Column 5 of the amount grid is the other account. Here it is the
                    ' AgainstCusCode; in the mirror row it becomes the CusCode.
                    StrInsert = StrInsert & Val(.Item(I, 5) & "") & ","
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "@BillNo,"
                    StrColumn = StrColumn & "Purity,"
                    ' This side stores Purity 100 and no ProCode or SubCode. The mirror row stores
                    ' Purity 0 with ProCode and SubCode 0.
                    StrInsert = StrInsert & "100" & ","
                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & "0" & ","
                    StrColumn = StrColumn & "BillType,"
                    StrInsert = StrInsert & "'CPAY',"
                    StrColumn = StrColumn & "ChqNo,"
                    StrInsert = StrInsert & "@ChqNo,"
                    ' ChqDate is added, column and value together, only when the converted text of
                    ' column 4 is a date. A blank cheque date therefore leaves the column out of
                    ' the insert rather than sending a bad value.
                    If IsDate(SKDateMachineNew(Trim(.Item(I, 4) & ""))) = True Then
                        StrColumn = StrColumn & "ChqDate,"
                        StrInsert = StrInsert & "'" & SKDateMachineNew(Trim(.Item(I, 4) & "")) & "',"
                    End If

                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & "0" & ","
                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & "0" & ","
                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & "0" & ","
                    StrColumn = StrColumn & "Amount,"
                    ' Amount and TotalAmt both take the line amount to two decimals; for example,
                    ' 1250.5 becomes 1250.50.
                    StrInsert = StrInsert & Format(Val(.Item(I, 2) & ""), "0.00") & ","
                    StrColumn = StrColumn & "metal,"
                    ' metal stores the upper-cased first letter of the metal combo; for example,
                    ' "silver" gives "S".
                    StrInsert = StrInsert & "'" & UCase(Trim(Mid(CboMetal.Text, 1, 1))) & "',"

                    StrColumn = StrColumn & "TotalAmt,"
                    StrInsert = StrInsert & Format(Val(.Item(I, 2) & ""), "0.00") & ","
                    StrColumn = StrColumn & "IntLineSet,"
                    ' IntLineSet is the grid row index, so both rows of a pair carry the same line
                    ' number.
                    StrInsert = StrInsert & I & ","
                    StrColumn = StrColumn & "TranType,"
                    StrInsert = StrInsert & "'MF',"
                    StrColumn = StrColumn & "TaxPer,"
                    StrInsert = StrInsert & "0" & ","
                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "@Remarks,"
                    StrColumn = StrColumn & "Tax,"
                    StrInsert = StrInsert & "0" & ","
                    StrColumn = StrColumn & "Flag,"
                    StrInsert = StrInsert & "'D',"
                    StrColumn = StrColumn & "ConvertString,"
                    StrInsert = StrInsert & "'',"
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_ID & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "@CashCounter,"

                    StrColumn = StrColumn & "RefNo,"
                    ' RefNo, RecIssNo, YearControl and Branch tie each row to this entry. The
                    ' modify path matches old rows on these same columns when it voids them.
                    StrInsert = StrInsert & CDbl(OPENWEIGHT) & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & RETURNNO & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YEARCODE1 & "',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime,"
                    ' The time is built from unpadded parts, so 9:05:07 is stored as "9:5:7".
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    ' edi is 'Y' when EntMode is 2 and 'N' otherwise. The conversion rows further
                    ' down always store 'N'.
                    If EntMode = 2 Then
                        StrInsert = StrInsert & "'Y',"
                    Else
                        StrInsert = StrInsert & "'N',"
                    End If
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "Projectcode,"
                    StrInsert = StrInsert & 4 & ","

                    StrColumn = StrColumn & "EntryPoint,"
                    ' EntryPoint names this screen, and Projectcode is 4 on every row written
                    ' here.
                    StrInsert = StrInsert & "'SMITH RECEIPT BALANCE',"
                    StrColumn = StrColumn & "RecIss"
                    StrInsert = StrInsert & "'R'"
                    ' First row of the pair: the party as CusCode, with Flag 'D' and RecIss 'R'.
                    MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")" : MainForm.StrSqlT.ExecuteNonQuery()

                    ' Mirror row: the column 5 account becomes CusCode and the party becomes
                    ' AgainstCusCode, with Flag 'P' and RecIss 'I'. The same amount thus appears
                    ' once on each side.
                    StrColumn = "CusCode,"
                    StrInsert = Val(.Item(I, 5) & "") & ","
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "AgainstCusCode,"
                    StrInsert = StrInsert & CDbl(Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))) & ","
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "@BillNo,"
                    StrColumn = StrColumn & "ProCode,"
                    StrInsert = StrInsert & "0" & ","
                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & "0" & ","
                    StrColumn = StrColumn & "Purity,"
                    StrInsert = StrInsert & "0" & ","
                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & "0" & ","
                    StrColumn = StrColumn & "BillType,"
                    StrInsert = StrInsert & "'CPAY',"
                    StrColumn = StrColumn & "ChqNo,"
                    StrInsert = StrInsert & "@ChqNo,"
                    If IsDate(SKDateMachineNew(Trim(.Item(I, 4) & ""))) = True Then
                        StrColumn = StrColumn & "ChqDate,"
                        StrInsert = StrInsert & "'" & SKDateMachineNew(Trim(.Item(I, 4) & "")) & "',"
                    End If

                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & "0" & ","
                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & "0" & ","
                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & "0" & ","
                    StrColumn = StrColumn & "Amount,"
                    StrInsert = StrInsert & Format(Val(.Item(I, 2) & ""), "0.00") & ","
                    StrColumn = StrColumn & "metal,"
                    StrInsert = StrInsert & "'" & UCase(Trim(Mid(CboMetal.Text, 1, 1))) & "',"

                    StrColumn = StrColumn & "TotalAmt,"
                    StrInsert = StrInsert & Format(Val(.Item(I, 2) & ""), "0.00") & ","
                    StrColumn = StrColumn & "IntLineSet,"
                    StrInsert = StrInsert & I & ","
                    StrColumn = StrColumn & "TranType,"
                    StrInsert = StrInsert & "'MF',"
                    StrColumn = StrColumn & "TaxPer,"
                    StrInsert = StrInsert & "0" & ","
                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "@Remarks,"
                    StrColumn = StrColumn & "Tax,"
                    StrInsert = StrInsert & "0" & ","
                    StrColumn = StrColumn & "Flag,"
                    StrInsert = StrInsert & "'P',"
                    StrColumn = StrColumn & "ConvertString,"
                    StrInsert = StrInsert & "'',"
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_ID & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "@CashCounter,"
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & OPENWEIGHT & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & RETURNNO & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YEARCODE1 & "',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    If EntMode = 2 Then
                        StrInsert = StrInsert & "'Y',"
                    Else
                        StrInsert = StrInsert & "'N',"
                    End If
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "Projectcode,"
                    StrInsert = StrInsert & 4 & ","
                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'SMITH RECEIPT BALANCE',"
                    StrColumn = StrColumn & "RecIss"
                    StrInsert = StrInsert & "'I'"
                    ' If this insert fails, ERR1 rolls back the R row written just before it as
                    ' well.
                    MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")" : MainForm.StrSqlT.ExecuteNonQuery()
                End If
            Next
        End With

        ' The conversion rows are written only when the rate is positive, which also keeps the
        ' amount-to-weight division below from dividing by zero.
        If Val(TxtRate.Text) > 0 Then

            ' Any convert type other than CASH TO WEIGHT, including an empty combo, takes the
            ' Weight To Cash branch. Each branch writes three rows with ConvertString 'WR' and
            ' AdjFlag 'A': an amount row and a weight row for the party, and a row for the REFNO1
            ' account carrying both.
            If UCase(Trim(CboConvertType.Text)) = "CASH TO WEIGHT" Then

                ' Cash to weight, first row: the party's R row with the issue amount and no
                ' weight.
                StrColumn = "CusCode,"
                StrInsert = CDbl(Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))) & ","
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "@BillNo,"
                StrColumn = StrColumn & "ProCode,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "SubCode,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Purity,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Weight,"
                StrInsert = StrInsert & "0" & ","

                StrColumn = StrColumn & "LessWeight,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "NetWeight,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "PureWeight,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Wastage,"
                StrInsert = StrInsert & "0" & ","

                StrColumn = StrColumn & "Rate,"
                StrInsert = StrInsert & Format(Val(TxtRate.Text), "0.00") & ","

                StrColumn = StrColumn & "MakCharge,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Others,"
                StrInsert = StrInsert & "0" & ","

                StrColumn = StrColumn & "Amount,"
                StrInsert = StrInsert & Format(Val(TxtIssueAmt.Text), "0.00") & ","
                StrColumn = StrColumn & "metal,"
                StrInsert = StrInsert & "'" & UCase(Trim(Mid(CboMetal.Text, 1, 1))) & "',"
                StrColumn = StrColumn & "pcg,"
                StrInsert = StrInsert & "'G',"

                StrColumn = StrColumn & "Tax,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "ConvertString,"
                StrInsert = StrInsert & "'WR',"
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'Cash To Weight',"

                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & OPENWEIGHT & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & RETURNNO & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YEARCODE1 & "',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "Projectcode,"
                StrInsert = StrInsert & 4 & ","
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'SMITH RECEIPT BALANCE',"
                StrColumn = StrColumn & "RecIss,"
                StrInsert = StrInsert & "'R',"
                StrColumn = StrColumn & "AdjFlag"
                StrInsert = StrInsert & "'A'"

                MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")" : MainForm.StrSqlT.ExecuteNonQuery()

                ' Second row: the party's R row with the converted weight and a zero amount.
                StrColumn = "CusCode,"
                StrInsert = CDbl(Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))) & ","
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "@BillNo,"
                StrColumn = StrColumn & "ProCode,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "SubCode,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Purity,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "TranType,"
                StrInsert = StrInsert & "'MF',"

                StrColumn = StrColumn & "Weight,"
                ' The weight is the issue amount divided by the rate, to three decimals. For
                ' example, TxtIssueAmt 5000 at TxtRate 2500 gives 2.000, and 1000 at 3000 gives
                ' 0.333. Weight, NetWeight and PureWeight all take this figure.
                StrInsert = StrInsert & Format((Val(TxtIssueAmt.Text) / Val(TxtRate.Text)), "0.000") & ","
                StrColumn = StrColumn & "LessWeight,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "NetWeight,"
                StrInsert = StrInsert & Format((Val(TxtIssueAmt.Text) / Val(TxtRate.Text)), "0.000") & ","
                StrColumn = StrColumn & "PureWeight,"
                StrInsert = StrInsert & Format((Val(TxtIssueAmt.Text) / Val(TxtRate.Text)), "0.000") & ","
                StrColumn = StrColumn & "Wastage,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Rate,"
                StrInsert = StrInsert & Format(Val(TxtRate.Text), "0.00") & ","

                StrColumn = StrColumn & "MakCharge,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Others,"
                StrInsert = StrInsert & "0" & ","

                StrColumn = StrColumn & "Amount,"
                ' The amount is 0 on the weight row, so the amount appears only on the first and
                ' third rows of this branch.
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "metal,"
                StrInsert = StrInsert & "'" & UCase(Trim(Mid(CboMetal.Text, 1, 1))) & "',"
                StrColumn = StrColumn & "pcg,"
                ' pcg takes the first letter of CboPCW here, while the amount rows store 'G'.
                StrInsert = StrInsert & "'" & UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) & "',"
                StrColumn = StrColumn & "Tax,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "ConvertString,"
                StrInsert = StrInsert & "'WR',"
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'Cash To Weight',"

                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & OPENWEIGHT & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & RETURNNO & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YEARCODE1 & "',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "Projectcode,"
                StrInsert = StrInsert & 4 & ","
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'SMITH RECEIPT BALANCE',"
                StrColumn = StrColumn & "RecIss,"
                StrInsert = StrInsert & "'R',"
                StrColumn = StrColumn & "AdjFlag"
                StrInsert = StrInsert & "'A'"

                MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")" : MainForm.StrSqlT.ExecuteNonQuery()

                ' Third row: the transfer account REFNO1 as CusCode, holding both the converted
                ' weight and the issue amount, again marked R.
                StrColumn = "CusCode,"
                StrInsert = Val(REFNO1) & ","
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "@BillNo,"
                StrColumn = StrColumn & "ProCode,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "SubCode,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Purity,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Weight,"
                StrInsert = StrInsert & Format((Val(TxtIssueAmt.Text) / Val(TxtRate.Text)), "0.000") & ","

                StrColumn = StrColumn & "LessWeight,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "NetWeight,"
                StrInsert = StrInsert & Format((Val(TxtIssueAmt.Text) / Val(TxtRate.Text)), "0.000") & ","
                StrColumn = StrColumn & "PureWeight,"
                StrInsert = StrInsert & Format((Val(TxtIssueAmt.Text) / Val(TxtRate.Text)), "0.000") & ","
                StrColumn = StrColumn & "Wastage,"
                StrInsert = StrInsert & "0" & ","

                StrColumn = StrColumn & "Rate,"
                StrInsert = StrInsert & Format(Val(TxtRate.Text), "0.00") & ","

                StrColumn = StrColumn & "MakCharge,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Others,"
                StrInsert = StrInsert & "0" & ","

                StrColumn = StrColumn & "Amount,"
                StrInsert = StrInsert & Format(Val(TxtIssueAmt.Text), "0.00") & ","
                StrColumn = StrColumn & "Tax,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "ConvertString,"
                StrInsert = StrInsert & "'WR',"
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'Cash To Weight',"

                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & OPENWEIGHT & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & RETURNNO & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YEARCODE1 & "',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "Projectcode,"
                StrInsert = StrInsert & 4 & ","
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'SMITH RECEIPT BALANCE',"
                StrColumn = StrColumn & "RecIss,"
                StrInsert = StrInsert & "'R',"
                StrColumn = StrColumn & "AdjFlag"
                StrInsert = StrInsert & "'A'"

                MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")" : MainForm.StrSqlT.ExecuteNonQuery()

            Else

                StrColumn = "CusCode,"
                StrInsert = CDbl(Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))) & ","
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "@BillNo,"
                StrColumn = StrColumn & "ProCode,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "SubCode,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Purity,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Weight,"
                StrInsert = StrInsert & "0" & ","

                StrColumn = StrColumn & "LessWeight,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "NetWeight,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "PureWeight,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Wastage,"
                StrInsert = StrInsert & "0" & ","

                StrColumn = StrColumn & "Rate,"
                StrInsert = StrInsert & Format(Val(TxtRate.Text), "0.00") & ","

                StrColumn = StrColumn & "MakCharge,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Others,"
                StrInsert = StrInsert & "0" & ","

                StrColumn = StrColumn & "Amount,"
                ' The amount in this branch comes from TxtCurAmt, whereas the cash-to-weight
                ' branch uses TxtIssueAmt.
                StrInsert = StrInsert & Format(Val(TxtCurAmt.Text), "0.00") & ","
                StrColumn = StrColumn & "metal,"
                StrInsert = StrInsert & "'" & UCase(Trim(Mid(CboMetal.Text, 1, 1))) & "',"
                StrColumn = StrColumn & "pcg,"
                StrInsert = StrInsert & "'G',"

                StrColumn = StrColumn & "Tax,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "ConvertString,"
                StrInsert = StrInsert & "'WR',"
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'Weight To Cash',"

                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & OPENWEIGHT & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & RETURNNO & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YEARCODE1 & "',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "Projectcode,"
                StrInsert = StrInsert & 4 & ","
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'SMITH RECEIPT BALANCE',"
                StrColumn = StrColumn & "RecIss,"
                StrInsert = StrInsert & "'I',"
                StrColumn = StrColumn & "AdjFlag"
                StrInsert = StrInsert & "'A'"

                MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")" : MainForm.StrSqlT.ExecuteNonQuery()

                StrColumn = "CusCode,"
                StrInsert = CDbl(Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))) & ","
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "@BillNo,"
                StrColumn = StrColumn & "ProCode,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "SubCode,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Purity,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "0" & ","

                StrColumn = StrColumn & "TranType,"
                StrInsert = StrInsert & "'MF',"
                StrColumn = StrColumn & "Weight,"
                StrInsert = StrInsert & Format(Val(TxtIssuePureWt.Text), "0.000") & ","
                StrColumn = StrColumn & "LessWeight,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "NetWeight,"
                StrInsert = StrInsert & Format(Val(TxtIssuePureWt.Text), "0.000") & ","
                StrColumn = StrColumn & "PureWeight,"
                StrInsert = StrInsert & Format(Val(TxtIssuePureWt.Text), "0.000") & ","
                StrColumn = StrColumn & "Wastage,"
                StrInsert = StrInsert & "0" & ","

                StrColumn = StrColumn & "Rate,"
                StrInsert = StrInsert & Format(Val(TxtRate.Text), "0.00") & ","

                StrColumn = StrColumn & "MakCharge,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Others,"
                StrInsert = StrInsert & "0" & ","

                StrColumn = StrColumn & "Amount,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "metal,"
                StrInsert = StrInsert & "'" & UCase(Trim(Mid(CboMetal.Text, 1, 1))) & "',"
                StrColumn = StrColumn & "pcg,"
                StrInsert = StrInsert & "'G',"
                StrColumn = StrColumn & "Tax,"
                StrInsert = StrInsert & "0" & ","

                StrColumn = StrColumn & "ConvertString,"
                StrInsert = StrInsert & "'WR',"
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'Weight To Cash',"

                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & OPENWEIGHT & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & RETURNNO & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YEARCODE1 & "',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "Projectcode,"
                StrInsert = StrInsert & 4 & ","
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'SMITH RECEIPT BALANCE',"
                StrColumn = StrColumn & "RecIss,"
                StrInsert = StrInsert & "'I',"
                StrColumn = StrColumn & "AdjFlag"
                StrInsert = StrInsert & "'A'"

                MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")" : MainForm.StrSqlT.ExecuteNonQuery()

                ' Third row: the transfer account REFNO1 with both TxtIssuePureWt and TxtCurAmt,
                ' marked I.
                StrColumn = "CusCode,"
                StrInsert = Val(REFNO1) & ","
                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "@BillNo,"
                StrColumn = StrColumn & "ProCode,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "SubCode,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Purity,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Weight,"
                StrInsert = StrInsert & Format(Val(TxtIssuePureWt.Text), "0.000") & ","

                StrColumn = StrColumn & "LessWeight,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "NetWeight,"
                StrInsert = StrInsert & Format(Val(TxtIssuePureWt.Text), "0.000") & ","
                StrColumn = StrColumn & "PureWeight,"
                StrInsert = StrInsert & Format(Val(TxtIssuePureWt.Text), "0.000") & ","
                StrColumn = StrColumn & "Wastage,"
                StrInsert = StrInsert & "0" & ","

                StrColumn = StrColumn & "Rate,"
                StrInsert = StrInsert & Format(Val(TxtRate.Text), "0.00") & ","

                StrColumn = StrColumn & "MakCharge,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "Others,"
                StrInsert = StrInsert & "0" & ","

                StrColumn = StrColumn & "Amount,"
                StrInsert = StrInsert & Format(Val(TxtCurAmt.Text), "0.00") & ","

                StrColumn = StrColumn & "Tax,"
                StrInsert = StrInsert & "0" & ","
                StrColumn = StrColumn & "ConvertString,"
                StrInsert = StrInsert & "'WR',"
                StrColumn = StrColumn & "Remarks,"
                StrInsert = StrInsert & "'Weight To Cash',"

                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & OPENWEIGHT & ","
                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & RETURNNO & ","
                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & YEARCODE1 & "',"
                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "updated,"
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                StrColumn = StrColumn & "edi,"
                StrInsert = StrInsert & "'N',"
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "Projectcode,"
                StrInsert = StrInsert & 4 & ","
                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'SMITH RECEIPT BALANCE',"
                StrColumn = StrColumn & "RecIss,"
                StrInsert = StrInsert & "'I',"
                StrColumn = StrColumn & "AdjFlag"
                StrInsert = StrInsert & "'A'"

                MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")" : MainForm.StrSqlT.ExecuteNonQuery()

            End If

        End If
        ' Second tag pass. It uses the same column 9 or column 11 test as the lookup pass, so
        ' columns 17 to 20 were already filled for each line written here. Each line gives a BARC
        ' pair with ConvertString 'WC' and then stamps the tag as issued on the stock database.
        With MsfTagNonTag
            For I = 1 To .Rows.Count - 1
                If Val(.Item(I, 9) & "") > 0 Or Val(.Item(I, 11) & "") > 0 Then
                    ' Column 1 is the tag ID. It is bound as a parameter together with the stored
                    ' category and metal before the pair is built.
                    MainForm.StrSqlT.Parameters("@TagID").Value = Trim(.Item(I, 1) & "")
                    MainForm.StrSqlT.Parameters("@Category").Value = Trim(.Item(I, 18) & "")
                    MainForm.StrSqlT.Parameters("@Metal").Value = Trim(.Item(I, 20) & "")

                    StrColumn = "CusCode,"
                    StrInsert = CDbl(Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))) & ","
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "AgainstCusCode,"
                    ' Column 19, the category's purchase-return account, is the contra account for
                    ' this tag line and also fills PurchaseCode.
                    StrInsert = StrInsert & Val(.Item(I, 19) & "") & ","
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "@BillNo,"
                    StrColumn = StrColumn & "ProCode,"
                    StrInsert = StrInsert & Val(.Item(I, 17)) & ","
                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & Val(.Item(I, 12)) & ","
                    StrColumn = StrColumn & "Purity,"
                    ' Purity, pieces, gross weight, pure weight, rate and amount come from grid
                    ' columns 8, 4, 5, 9, 10 and 11, each rounded by its format.
                    StrInsert = StrInsert & Format(Val(.Item(I, 8)), "0.00") & ","
                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & Format(Val(.Item(I, 4)), "0.0") & ","
                    StrColumn = StrColumn & "BillType,"
                    StrInsert = StrInsert & "'BARC',"
                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & Format(Val(.Item(I, 5)), "0.000") & ","
                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & Format(Val(.Item(I, 9)), "0.000") & ","
                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & Format(Val(.Item(I, 10)), "0.00") & ","
                    StrColumn = StrColumn & "Amount,"
                    StrInsert = StrInsert & Format(Val(.Item(I, 11)), "0.00") & ","
                    StrColumn = StrColumn & "TotalAmt,"
                    StrInsert = StrInsert & Format(Val(.Item(I, 11)), "0.00") & ","
                    StrColumn = StrColumn & "IntLineSet,"
                    StrInsert = StrInsert & I & ","

                    StrColumn = StrColumn & "TranType,"
                    StrInsert = StrInsert & "'MF',"
                    StrColumn = StrColumn & "TaxPer,"
                    StrInsert = StrInsert & "0" & ","

                    StrColumn = StrColumn & "Metal,"
                    StrInsert = StrInsert & "@Metal,"
                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "@Remarks,"
                    StrColumn = StrColumn & "MetalType,"
                    StrInsert = StrInsert & "'O',"

                    StrColumn = StrColumn & "Categorycode,"
                    StrInsert = StrInsert & "@Category,"
                    StrColumn = StrColumn & "PurchaseCode,"
                    StrInsert = StrInsert & Val(.Item(I, 19) & "") & ","
                    StrColumn = StrColumn & "Tax,"
                    StrInsert = StrInsert & "0" & ","
                    StrColumn = StrColumn & "Flag,"
                    StrInsert = StrInsert & "'D',"
                    StrColumn = StrColumn & "ConvertString,"
                    StrInsert = StrInsert & "'WC',"
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_ID & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "@CashCounter,"
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & CDbl(OPENWEIGHT) & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & RETURNNO & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YEARCODE1 & "',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    If EntMode = 2 Then
                        StrInsert = StrInsert & "'Y',"
                    Else
                        StrInsert = StrInsert & "'N',"
                    End If
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "Projectcode,"
                    StrInsert = StrInsert & 4 & ","

                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'SMITH RECEIPT BALANCE',"
                    StrColumn = StrColumn & "RecIss"
                    StrInsert = StrInsert & "'R'"

                    ' Party row of the tag pair: CusCode is the party, with Flag 'D' and RecIss
                    ' 'R'.
                    MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")" : MainForm.StrSqlT.ExecuteNonQuery()

                    ' Mirror row: the column 19 account as CusCode and the party as
                    ' AgainstCusCode, with Flag 'P' and RecIss 'I' and the same weights and
                    ' amount.
                    StrColumn = "CusCode,"
                    StrInsert = Val(.Item(I, 19) & "") & ","
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "AgainstCusCode,"
                    StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "@BillNo,"
                    StrColumn = StrColumn & "ProCode,"
                    StrInsert = StrInsert & Val(.Item(I, 17)) & ","
                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & Val(.Item(I, 12)) & ","
                    StrColumn = StrColumn & "Purity,"
                    StrInsert = StrInsert & Format(Val(.Item(I, 8)), "0.00") & ","
                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & Format(Val(.Item(I, 4)), "0.0") & ","
                    StrColumn = StrColumn & "BillType,"
                    StrInsert = StrInsert & "'BARC',"

                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & Format(Val(.Item(I, 5)), "0.000") & ","
                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & Format(Val(.Item(I, 9)), "0.000") & ","
                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & Format(Val(.Item(I, 10) & ""), "0.00") & ","
                    StrColumn = StrColumn & "Amount,"
                    StrInsert = StrInsert & Format(Val(.Item(I, 11) & ""), "0.00") & ","
                    StrColumn = StrColumn & "TotalAmt,"
                    StrInsert = StrInsert & Format(Val(.Item(I, 11) & ""), "0.00") & ","
                    StrColumn = StrColumn & "IntLineSet,"
                    StrInsert = StrInsert & I & ","
                    StrColumn = StrColumn & "TranType,"
                    StrInsert = StrInsert & "'MF',"
                    StrColumn = StrColumn & "TaxPer,"
                    StrInsert = StrInsert & "0" & ","

                    StrColumn = StrColumn & "Metal,"
                    StrInsert = StrInsert & "@Metal,"
                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "@Remarks,"
                    StrColumn = StrColumn & "MetalType,"
                    StrInsert = StrInsert & "'O',"

                    StrColumn = StrColumn & "Categorycode,"
                    StrInsert = StrInsert & "@Category,"
                    StrColumn = StrColumn & "PurchaseCode,"
                    StrInsert = StrInsert & Val(.Item(I, 19) & "") & ","
                    StrColumn = StrColumn & "Tax,"
                    StrInsert = StrInsert & "0" & ","
                    StrColumn = StrColumn & "Flag,"
                    StrInsert = StrInsert & "'P',"
                    StrColumn = StrColumn & "ConvertString,"
                    StrInsert = StrInsert & "'WC',"
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_ID & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "@CashCounter,"

                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & CDbl(OPENWEIGHT) & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & RETURNNO & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YEARCODE1 & "',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    If EntMode = 2 Then
                        StrInsert = StrInsert & "'Y',"
                    Else
                        StrInsert = StrInsert & "'N',"
                    End If
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"
                    StrColumn = StrColumn & "Projectcode,"
                    StrInsert = StrInsert & 4 & ","
                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'SMITH RECEIPT BALANCE',"
                    StrColumn = StrColumn & "RecIss"
                    StrInsert = StrInsert & "'I'"
                    MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")" : MainForm.StrSqlT.ExecuteNonQuery()

                    ' Stamps the tag on the head office stock database with this bill number,
                    ' branch, date, receipt and reference numbers, node and staff. Only a tag
                    ' whose IDate is empty is matched. A tag already issued elsewhere is therefore
                    ' updated zero times without raising an error, and the DPurchase rows above
                    ' are kept.
                    MainForm.StrSqlT.CommandText = "UpDate [" & HOServer & "]." & STOCKDB & ".Dbo.Taged Set Transfered='',BillNo=@BillNo,IBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ",TCuscode=" & Val(CUSCODE) & ",IDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',Itype='SB',RecIssNo=" & RETURNNO & ",IYearControl='" & YEARCODE1 & "',IRefNo=" & OPENWEIGHT & ",INode_Id='" & Trim(Node_ID) & "',IUpDated='" & Now.ToString("dd/MMM/yyyy") & "',IUpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',IStaff=" & Val(lblUserCode.Text) & " where TagID=@TagID and ProCode=" & Val(Trim(.Item(I, 17) & "")) & " and SubCode=" & Val(Trim(.Item(I, 12) & "")) & " and isnull(Idate,'')='' " : MainForm.StrSqlT.ExecuteNonQuery()
                    ' TagStone gets the same stamp under the same conditions, keyed by tag ID,
                    ' product and sub-code.
                    MainForm.StrSqlT.CommandText = "UpDate [" & HOServer & "]." & STOCKDB & ".Dbo.TagStone Set Transfered='',BillNo=@BillNo,IBranch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ",TCusCode=" & Val(CUSCODE) & ",IDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',Itype='SB',RecIssNo=" & RETURNNO & ",IYearControl='" & YEARCODE1 & "',IRefNo=" & OPENWEIGHT & ",INode_Id='" & Trim(Node_ID) & "',IUpDated='" & Now.ToString("dd/MMM/yyyy") & "',IUpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',IStaff=" & Val(lblUserCode.Text) & " where TagID=@TagID and ProCode=" & Val(Trim(.Item(I, 17) & "")) & " and SubCode=" & Val(Trim(.Item(I, 12) & "")) & " and isnull(Idate,'')='' " : MainForm.StrSqlT.ExecuteNonQuery()
                End If
            Next
        End With
        ' Separate grid: each visible line with a positive pure weight in column 4 becomes an OLD
        ' pair between the party and the transfer account REFNO1. These rows carry weights only;
        ' rate, amount and total stay 0.
        With MsfSeperate
            For I = 1 To .Rows.Count - 1
                If Val(.Item(I, 4) & "") > 0 And .Rows(I).Visible = True Then
                    StrColumn = "CusCode,"
                    StrInsert = CDbl(Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))) & ","
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "AgainstCusCode,"
                    ' Here the transfer account is both AgainstCusCode and PurchaseCode, where the
                    ' tag pairs use the column 19 account.
                    StrInsert = StrInsert & Val(REFNO1) & ","
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "@BillNo,"
                    StrColumn = StrColumn & "ProCode,"
                    ' Column 5 is the product code, column 3 the purity, column 2 the gross weight
                    ' and column 4 the pure weight.
                    StrInsert = StrInsert & Val(.Item(I, 5) & "") & ","

                    StrColumn = StrColumn & "Purity,"
                    StrInsert = StrInsert & Format(Val(.Item(I, 3) & ""), "0.00") & ","

                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & Format(Val(.Item(I, 2) & ""), "0.000") & ","
                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & Format(Val(.Item(I, 4) & ""), "0.000") & ","
                    StrColumn = StrColumn & "BillType,"

                    StrInsert = StrInsert & "'OLD',"
                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & 0 & ","
                    StrColumn = StrColumn & "Amount,"
                    StrInsert = StrInsert & 0 & ","
                    StrColumn = StrColumn & "TotalAmt,"
                    StrInsert = StrInsert & 0 & ","
                    StrColumn = StrColumn & "IntLineSet,"
                    StrInsert = StrInsert & I & ","

                    StrColumn = StrColumn & "TranType,"
                    StrInsert = StrInsert & "'MF',"
                    StrColumn = StrColumn & "TaxPer,"
                    StrInsert = StrInsert & "0" & ","

                    StrColumn = StrColumn & "Metal,"
                    StrInsert = StrInsert & "'" & Mid(Trim(CboMetal.Text), 1, 1) & "',"
                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "@Remarks,"
                    StrColumn = StrColumn & "MetalType,"
                    StrInsert = StrInsert & "'O',"

                    StrColumn = StrColumn & "Categorycode,"
                    StrInsert = StrInsert & "'OLD',"
                    StrColumn = StrColumn & "PurchaseCode,"
                    StrInsert = StrInsert & Val(REFNO1) & ","
                    StrColumn = StrColumn & "Tax,"
                    StrInsert = StrInsert & "0" & ","
                    StrColumn = StrColumn & "Flag,"
                    StrInsert = StrInsert & "'D',"
                    StrColumn = StrColumn & "ConvertString,"
                    StrInsert = StrInsert & "'WC',"
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_ID & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "@CashCounter,"

                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & CDbl(OPENWEIGHT) & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & RETURNNO & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YEARCODE1 & "',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    If EntMode = 2 Then
                        StrInsert = StrInsert & "'Y',"
                    Else
                        StrInsert = StrInsert & "'N',"
                    End If
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "Projectcode,"
                    StrInsert = StrInsert & 4 & ","

                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'SMITH RECEIPT BALANCE',"
                    StrColumn = StrColumn & "RecIss"
                    StrInsert = StrInsert & "'R'"

                    MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")" : MainForm.StrSqlT.ExecuteNonQuery()

                    ' Mirror row: REFNO1 as CusCode and the party as AgainstCusCode, with Flag 'P'
                    ' and RecIss 'I'. Unlike the first row, it also stores Pieces 0.
                    StrColumn = "CusCode,"
                    StrInsert = Val(REFNO1) & ","
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "AgainstCusCode,"
                    StrInsert = StrInsert & CDbl(Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))) & ","
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "@BillNo,"
                    StrColumn = StrColumn & "ProCode,"
                    StrInsert = StrInsert & Val(.Item(I, 5) & "") & ","

                    StrColumn = StrColumn & "Purity,"
                    StrInsert = StrInsert & Format(Val(.Item(I, 3) & ""), "0.00") & ","
                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & 0 & ","
                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & Format(Val(.Item(I, 2) & ""), "0.000") & ","
                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & Format(Val(.Item(I, 4) & ""), "0.000") & ","
                    StrColumn = StrColumn & "BillType,"

                    StrInsert = StrInsert & "'OLD',"
                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & 0 & ","
                    StrColumn = StrColumn & "Amount,"
                    StrInsert = StrInsert & 0 & ","
                    StrColumn = StrColumn & "TotalAmt,"
                    StrInsert = StrInsert & 0 & ","
                    StrColumn = StrColumn & "IntLineSet,"
                    StrInsert = StrInsert & I & ","

                    StrColumn = StrColumn & "TranType,"
                    StrInsert = StrInsert & "'MF',"
                    StrColumn = StrColumn & "TaxPer,"
                    StrInsert = StrInsert & "0" & ","

                    StrColumn = StrColumn & "Metal,"
                    StrInsert = StrInsert & "'" & Mid(Trim(CboMetal.Text), 1, 1) & "',"
                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "@Remarks,"
                    StrColumn = StrColumn & "MetalType,"
                    StrInsert = StrInsert & "'O',"

                    StrColumn = StrColumn & "Categorycode,"
                    StrInsert = StrInsert & "'OLD',"
                    StrColumn = StrColumn & "PurchaseCode,"
                    StrInsert = StrInsert & Val(REFNO1) & ","
                    StrColumn = StrColumn & "Tax,"
                    StrInsert = StrInsert & "0" & ","
                    StrColumn = StrColumn & "Flag,"
                    StrInsert = StrInsert & "'P',"
                    StrColumn = StrColumn & "ConvertString,"
                    StrInsert = StrInsert & "'WC',"
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_ID & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "@CashCounter,"
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & CDbl(OPENWEIGHT) & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & RETURNNO & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YEARCODE1 & "',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    If EntMode = 2 Then
                        StrInsert = StrInsert & "'Y',"
                    Else
                        StrInsert = StrInsert & "'N',"
                    End If
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "Projectcode,"
                    StrInsert = StrInsert & 4 & ","

                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'SMITH RECEIPT BALANCE',"
                    StrColumn = StrColumn & "RecIss"
                    StrInsert = StrInsert & "'I'"

                    MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")" : MainForm.StrSqlT.ExecuteNonQuery()
                End If
            Next
        End With

' ERR1 is reached in two ways: by a jump on error, or by falling through after the last insert. On
' a clean run Err.Description is empty, so control passes on to the commit.
ERR1:
        If Trim(Err.Description) <> "" Then
            ' The user chooses between retrying the whole save and giving up.
            If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' Retry: rolls back if the transaction was opened, and only then switches
                ' XACT_ABORT off, because the single-line If covers both statements. Resume
                ' EndMYStr then reopens TranCon, starts a new transaction, rereads the counters
                ' and repeats every write.
                If K = 1 Then TRANS.Rollback() : MainForm.RSS = SKDATA("SET XACT_ABORT OFF", TranCon)
                Err.Description = "" : Resume EndMYStr
            Else
                ' Give up: rolls back an opened transaction, always resets XACT_ABORT, and leaves
                ' the form as it was so the user can correct it.
                If K = 1 Then TRANS.Rollback()
                MainForm.RSS = SKDATA("SET XACT_ABORT OFF", TranCon)
                Err.Description = "" : Exit Sub
            End If
        End If

        ' The commit makes all rows, the counter update and the tag stamps permanent together.
        ' XACT_ABORT is then reset for other work on TranCon.
        TRANS.Commit()
        MainForm.RSS = SKDATA("SET XACT_ABORT OFF", TranCon)

        RadioNew.Focus()

        ' After a modify, the form switches to new mode; after a new save, the receipt number is
        ' shown. Both paths then call the new-entry option's click handler with SKClick.
        If RadioModify.Checked = True Then
            MsgBox("Modify Success")
            RadioNew.Checked = True
            RadioNew.Focus()
            RadioNew_Click(RadioNew, SKClick)
        Else
            MsgBox("Return No : " & RETURNNO, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "Jewel Desk")
            RadioNew_Click(RadioNew, SKClick)
        End If

    End Sub
End Class
