' Saves an order issue to a smith. It checks the logged-in user, branch, smith and the CASHCODE
' parameter, then asks for confirmation. In one SQL transaction it reserves the next RefNo and
' issue number in Bcontrol, inserts one JewelRepairSmith row with RecIss 'I' for each grid row
' that has a weight, and stamps the matching JewelOrder line with the issue details. Combo boxes
' hold their code after a backtick, and that code is parsed out the same way wherever it is used.
' A failure rolls back and shows the error; success commits, can write a print-request file, and
' resets the form through RadioNew_Click.
Imports System.Data.SqlClient
Partial Public Class FrmOrderIssue
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Runs the whole save in one pass; the form fields EntMode, SkCon, cuscode, StrColumn and
    ''' StrInsert are overwritten here.
    ''' </summary>
    Private Sub save()
        Dim CashValue As Double
        Dim I, J As Integer
        Dim BillCon As SqlConnection
        Dim trans As SqlTransaction
        Dim SqlCmd As SqlCommand
        Dim dbread1, DbRead As SqlDataReader
        Dim YearCode As String
        Dim CashCode As String
        J = 0
        Dim REFNO As Double = 0
        ' Val gives 0 for empty or non-numeric label text, so a missing login stops the save
        ' before anything is written.
        If Val(mainform.lblUserCode.Text) = 0 Then
            MsgBox("Invalid User Please Login In Estimate Menu") : Exit Sub
        End If
        ' The code is the text after the backtick. For example, "MAIN`3" has the backtick at 5,
        ' Mid from 6 gives "3", and Val gives 3. With no backtick InStr returns 0 and Mid takes
        ' the whole text, so a plain name gives Val 0 and is rejected.
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) <= 0 Then MsgBox("Invalid Branch") : Exit Sub
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) <= 0 Then MsgBox("Invalid Smith") : Exit Sub
        CashCode = ""
        CashCode = ""
        ' The CASHCODE parameter must be numeric and nonzero; otherwise the message is shown
        ' through FrmMsgBox and nothing is saved.
        CashCode = SKPARAMCONTROL("CASHCODE", "ParamLong")
        If Val(CashCode) = 0 Then
            MsgMessage = "Please Set CASHCODE in ParamControl"
            MsgTitle = "T.Arun"
            MsgShow = "1"
            FrmMsgBox.ShowDialog()
            Exit Sub
        End If
        CashValue = Val(CashCode)
        ' cuscode is later written as TCusCode, and EntMode is forced to 1, so only the save
        ' prompt and the insert path below can run.
        cuscode = 0
        EntMode = 1

        ' Assigns the date its own dd/MMM/yyyy text, which converts back to a Date with no time of
        ' day.
        DtpBillDate.Value = Format(DtpBillDate.Value, "dd/MMM/yyyy")
        If EntMode = 1 Then
            SkCon = MsgBox("Do You Want Save", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "T.ARUN")
        End If
        If EntMode = 2 Then
            SkCon = MsgBox("Do You Want Edit", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.Critical, "T.ARUN")
        End If

        ' Any answer other than Yes leaves without touching the database.
        If SkCon = MsgBoxResult.Yes Then
            If EntMode = 1 Then

                ' Grid columns used below: 3 pieces, 4 weight, 5 less weight, 6 net weight, 7
                ' remarks, 8 making charge, 9 due date, 10 ProCode, 11 SubCode, 12 metal, 13
                ' category, 14 order number, 15 stone line.
                Dim FlxGrid As C1.Win.C1FlexGrid.C1FlexGrid = MsfSA
                On Error GoTo DbErrHand
                YearCode = ""
                BillCon = New SqlConnection(TranStr)
                BillCon.Open()
                ' YearControl is read before the transaction starts and stays empty when Bcontrol
                ' has no row or the value is null. It becomes part of the bill number and of every
                ' row written.
                SqlCmd = New SqlCommand("select * from Bcontrol", BillCon)
                dbread1 = SqlCmd.ExecuteReader
                If dbread1.Read = True Then
                    YearCode = IIf(dbread1.Item("YearControl") & "" = "", "", dbread1.Item("YearControl"))
                End If
                I = 0
                ' The reader has to be closed before the connection can begin a transaction or run
                ' another command.
                If dbread1.IsClosed = False Then dbread1.Close()
                trans = BillCon.BeginTransaction
                I = 1
                ' The reused command has to be enlisted, because a connection with a pending
                ' transaction rejects commands that carry none.
                SqlCmd.Transaction = trans
                ' The last used numbers are read inside the transaction under an update lock, so
                ' another save waits here until this one commits. RefNo is advanced by one, or
                ' starts at 1 when missing. SOrdIssNO starts at 0 when missing.
                SqlCmd.CommandText = "select RefNo,SOrdIssNO from Bcontrol with (updlock)"
                dbread1 = SqlCmd.ExecuteReader
                TxtRecIssNo.Text = 0
                REFNO = 1
                If dbread1.Read Then
                    If dbread1.Item("RefNo") Is DBNull.Value = False Then REFNO = Val(dbread1.Item("RefNo")) + 1
                    If dbread1.Item("SOrdIssNO") Is DBNull.Value = False Then TxtRecIssNo.Text = Val(dbread1.Item("SOrdIssNO"))
                End If
                If dbread1.IsClosed = False Then dbread1.Close()
                ' Writes RefNo back already advanced, with SOrdIssNO unchanged. For example,
                ' stored 41 and 17 give REFNO 42 and a starting issue number of 17.
                SqlCmd.CommandText = "update Bcontrol Set SOrdIssNO=" & Val(TxtRecIssNo.Text) & ",RefNo=" & REFNO
                SqlCmd.ExecuteNonQuery()
0:
                ' Takes the next candidate issue number and looks for an existing SI bill with
                ' that RecIssNo in the same year. If one exists, control jumps back to label 0 and
                ' tries the next number, so 17 becomes 18, then 19 if 18 is taken. The lookup runs
                ' through SKDATA on TranCon with nolock, not through this transaction.
                TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
                DbRead = SKDATA("Select * from JewelRepairSmith with (nolock) where RecIssNo=" & Val(TxtRecIssNo.Text) & " and BillNo like 'SI%' and YearControl='" & Replace(YearCode, "'", "''") & "'", TranCon)
                If DbRead.Read = True Then GoTo 0
                ' Stores the number actually chosen, so the next save starts its search from it.
                SqlCmd.CommandText = "update Bcontrol set SOrdIssNO=" & Val(TxtRecIssNo.Text) & ",RefNo=" & REFNO
                SqlCmd.ExecuteNonQuery()

                ' Row 0 is the grid header. Only rows with a nonzero weight in column 4 produce an
                ' insert and an update. Parameters are cleared for each row because the same
                ' command object is reused.
                For J = 1 To FlxGrid.Rows.Count - 1
                    If Val(FlxGrid.Item(J, 4) & "") <> 0 Then
                        SqlCmd.Parameters.Clear()
                        SqlCmd.Parameters.AddWithValue("@OrderNo", Trim(FlxGrid.Item(J, 14) & ""))
                        SqlCmd.Parameters.AddWithValue("@Remarks", Trim(FlxGrid.Item(J, 7) & ""))
                        SqlCmd.Parameters.AddWithValue("@Categorycode", Trim(FlxGrid.Item(J, 13) & ""))
                        SqlCmd.Parameters.AddWithValue("@Metal", Trim(FlxGrid.Item(J, 12) & ""))
                        SqlCmd.Parameters.AddWithValue("@DueDate", FlxGrid.Item(J, 9) & "")
                        ' The bill number is "SI", then the cash counter code, the issue number,
                        ' "-", YearCode and the branch code. For example, counter "C`2", issue 18,
                        ' YearCode "A" and branch 3 give "SI218-A3". Every row of this save gets
                        ' the same bill number.
                        SqlCmd.Parameters.AddWithValue("@BillNo", "SI" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(TxtRecIssNo.Text) & "-" & YearCode & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))))
                        SqlCmd.Parameters.AddWithValue("@YearControl", YearCode & "")
                        SqlCmd.Parameters.AddWithValue("@Node_Id", Node_ID & "")
                        ' Node_ID goes into the inserted row untrimmed and into the JewelOrder
                        ' update trimmed.
                        SqlCmd.Parameters.AddWithValue("@SINode_Id", Trim(Node_ID))
                        SqlCmd.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))

                        ' StrColumn and StrInsert are built in parallel, so each column name must
                        ' be matched by exactly one value at the same position. Free text comes in
                        ' through parameters, while numbers are inlined as Val or Format results
                        ' so they always read as numbers.
                        StrColumn = "CusCode,"
                        StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                        StrColumn = StrColumn & "RDate,"
                        ' RDate, BillDate and EstDate all take the issue date as a quoted
                        ' dd/MMM/yyyy literal.
                        StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "BillDate,"
                        StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "EstDate,"
                        StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "BillNo,"
                        StrInsert = StrInsert & "@BillNo,"

                        StrColumn = StrColumn & "OrderNo,"
                        StrInsert = StrInsert & "@OrderNo,"
                        StrColumn = StrColumn & "TagNo,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "Home,"
                        StrInsert = StrInsert & "'',"

                        StrColumn = StrColumn & "Weight,"
                        ' The three weights are rounded to three decimals, so 12.3456 is written
                        ' as 12.346. Pieces uses the same format.
                        StrInsert = StrInsert & Format(Val(FlxGrid.Item(J, 4) & ""), "0.000") & ","

                        StrColumn = StrColumn & "LessWeight,"
                        StrInsert = StrInsert & Format(Val(FlxGrid.Item(J, 5) & ""), "0.000") & ","

                        StrColumn = StrColumn & "NetWeight,"
                        StrInsert = StrInsert & Format(Val(FlxGrid.Item(J, 6) & ""), "0.000") & ","

                        StrColumn = StrColumn & "Pieces,"
                        StrInsert = StrInsert & Format(Val(FlxGrid.Item(J, 3) & ""), "0.000") & ","

                        StrColumn = StrColumn & "Wastage,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Makcharge,"
                        ' The making charge comes from column 8, rounded to two decimals.
                        StrInsert = StrInsert & Format(Val(FlxGrid.Item(J, 8) & ""), "0.00") & ","

                        StrColumn = StrColumn & "HM,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "ProCode,"
                        StrInsert = StrInsert & Val(FlxGrid.Item(J, 10) & "") & ","

                        StrColumn = StrColumn & "SubCode,"
                        StrInsert = StrInsert & Val(FlxGrid.Item(J, 11) & "") & ","

                        StrColumn = StrColumn & "StoneTax,"
                        StrInsert = StrInsert & "0,"


                        StrColumn = StrColumn & "DiamondTax,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "Counter,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "IntlineSet,"
                        ' IntlineSet is the grid row index, so skipped rows leave gaps; saving
                        ' rows 1 and 3 stores 1 and 3.
                        StrInsert = StrInsert & Val(J) & ","

                        StrColumn = StrColumn & "StoneLine,"
                        ' The stone line from column 15 is also part of the WHERE clause that
                        ' picks the JewelOrder line to stamp.
                        StrInsert = StrInsert & Val(FlxGrid.Item(J, 15) & "") & ","

                        StrColumn = StrColumn & "RateId,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "TagType,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "SalesMan,"
                        StrInsert = StrInsert & Val(SalManCod) & ","

                        StrColumn = StrColumn & "SizeCode,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "MCfix,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "MCgm,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "MCpcs,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "MCper,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "HMfix,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "HMgm,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "HMpcs,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "HMper,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "Wasfix,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Wasgm,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Waspcs,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Wasper,"
                        StrInsert = StrInsert & "0,"


                        StrColumn = StrColumn & "StoneWt,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "DiamondWt,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "StoneAmt,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "DiamondAmt,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "TagId,"
                        StrInsert = StrInsert & "'',"
                        StrColumn = StrColumn & "BillType,"
                        StrInsert = StrInsert & "'RE',"
                        StrColumn = StrColumn & "OpenCloseSet,"
                        StrInsert = StrInsert & "'',"

                        StrColumn = StrColumn & "DiaWt,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "StnWt,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "DiaWtCt,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "StnWtCt,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "DiaWtGm,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "StnWtGm,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "SalesCode,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "STaxCode,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "DealerTagID,"
                        StrInsert = StrInsert & "'',"
                        StrColumn = StrColumn & "Remarks,"
                        StrInsert = StrInsert & "@Remarks,"

                        StrColumn = StrColumn & "TagPieces,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "TagGrsweight,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Tagnetweight,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "TagRateid,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "TagDiaWt,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "TagDiamondAmt,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "TagStnWt,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "TagStoneAmt,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "TagDiamondPcs,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "TagStonePcs,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "DiamondPcs,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "StonePcs,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Maker,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Certificate,"
                        StrInsert = StrInsert & "'',"
                        StrColumn = StrColumn & "PC,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Discount,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "AmtBeforeDisc,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "TaxBeforeDisc,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "TotalBeforeDisc,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Rate,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Categorycode,"
                        StrInsert = StrInsert & "@Categorycode,"

                        StrColumn = StrColumn & "Others,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Amount,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "TaxPer,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Tax,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Total,"
                        StrInsert = StrInsert & "0,"
                        StrColumn = StrColumn & "Grate,"
                        ' The gold and silver rates come from ServerGRate and ServerSRate, rounded
                        ' to two decimals.
                        StrInsert = StrInsert & Format(Val(ServerGRate), "0.00") & ","
                        StrColumn = StrColumn & "Srate,"
                        StrInsert = StrInsert & Format(Val(ServerSRate), "0.00") & ","
                        StrColumn = StrColumn & "Metal,"
                        StrInsert = StrInsert & "@Metal,"

                        StrColumn = StrColumn & "RefNo,"
                        ' RefNo and RecIssNo are the same for every row of one save, which ties
                        ' the rows together as one issue.
                        StrInsert = StrInsert & REFNO & ","

                        StrColumn = StrColumn & "TCusCode,"
                        StrInsert = StrInsert & cuscode & ","

                        StrColumn = StrColumn & "RecIssNo,"
                        StrInsert = StrInsert & Val(TxtRecIssNo.Text) & ","

                        StrColumn = StrColumn & "YearControl,"
                        StrInsert = StrInsert & "@YearControl,"

                        StrColumn = StrColumn & "Node_Id,"
                        StrInsert = StrInsert & "@Node_Id,"

                        StrColumn = StrColumn & "CashCounterCode,"
                        StrInsert = StrInsert & "@CashCounterCode,"

                        StrColumn = StrColumn & "Branch,"
                        StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                        StrColumn = StrColumn & "ProjectCode,"
                        StrInsert = StrInsert & "4,"

                        StrColumn = StrColumn & "upStaff,"
                        StrInsert = StrInsert & Val(mainform.lblUserCode.Text) & ","

                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "uptime,"
                        ' The time is built from unpadded parts, so 9:05:07 is stored as '9:5:7'.
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                        StrColumn = StrColumn & "edi,"
                        StrInsert = StrInsert & "'N',"

                        StrColumn = StrColumn & "de,"
                        StrInsert = StrInsert & "'N',"

                        StrColumn = StrColumn & "EntryPoint,"
                        StrInsert = StrInsert & "'ORDER SMITH ISSUE',"

                        StrColumn = StrColumn & "DueDate,"
                        StrInsert = StrInsert & "@DueDate,"

                        ' The last pair has no trailing comma and closes both lists. RecIss 'I'
                        ' marks the row as an issue.
                        StrColumn = StrColumn & "RecIss"
                        StrInsert = StrInsert & "'I'"


                        SqlCmd.CommandText = "insert into JewelRepairSmith(" & StrColumn & ") values (" & StrInsert & ")"
                        SqlCmd.ExecuteNonQuery()
                        ' Stamps the issue onto the order line with this order number and stone
                        ' line. Lines marked deleted (de = 'Y') or already issued (SIDate set) are
                        ' not matched, so the update then changes nothing while the
                        ' JewelRepairSmith row is still inserted. The update also clears
                        ' Transfered.
                        SqlCmd.CommandText = "Update JewelOrder set Transfered='',SDueDate=@DueDate,SIDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',SmithCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & _
                                                 ",SIRecIssNo=" & Val(TxtRecIssNo.Text) & ",SIRefNo=" & REFNO & ",SIYearControl=@YearControl,SICashcounter=@CashCounterCode,SINode_Id=@SINode_Id,SIStaff=" & Val(mainform.lblUserCode.Text) & _
                                                 " where OrderNo=@OrderNo and isnull(de,'')<>'Y' and Stoneline=" & Val(FlxGrid.Item(J, 15) & "") & " and isnull(SIDate,'')='' "
                        SqlCmd.ExecuteNonQuery()
                    End If
                Next
                ' On the normal path Err.Description is empty and this block is skipped. The block
                ' is entered through the DbErrHand label when the On Error jump fires. It rolls
                ' back only if the transaction began, closes the connection and leaves after
                ' showing the error.
                If Trim(Err.Description) <> "" Then
DbErrHand:
                    If I = 1 Then
                        trans.Rollback()
                    End If
                    If BillCon IsNot Nothing Then BillCon.Close()
                    MsgBox(Err.Description) : Exit Sub
                End If
                trans.Commit()
                I = 0
                BillCon.Close()

                If MsgBox("Saved Order Issue No  " & TxtRecIssNo.Text & "  Print", MsgBoxStyle.YesNo + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton1 + MsgBoxStyle.MsgBoxSetForeground, ("T.Arun")) = MsgBoxResult.Yes Then
                    ' File number 1 is opened for output, so any earlier SupSalPrint.txt in
                    ' SkCurDir is replaced.
                    FileOpen(1, SkCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                    ' Each key is padded to twelve characters so every colon falls in column 13;
                    ' for example, "RefNo" plus seven spaces makes twelve.
                    PrintLine(1, "RefNo" & Space(7) & ":" & 0)
                    PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(TxtRecIssNo.Text))
                    PrintLine(1, "BillType" & Space(4) & ":I")
                    PrintLine(1, "YearControl" & Space(1) & ":" & Trim(YearCode))
                    PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpBillDate.Value, "dd/MMM/yyyy"))
                    FileClose(1)
                    ViewShowTF = True
                    ViewShowTF = False
                End If
                ' Moves focus to RadioNew and runs its click handler to prepare the form for the
                ' next entry.
                RadioNew.Focus()
                RadioNew_Click(RadioNew, SKClick)

            End If
        End If


    End Sub
End Class
