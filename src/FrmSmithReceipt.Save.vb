' Saves a smith receipt from the main item grid and the details grid inside one database
' transaction, either as a new receipt or as a rewrite of the receipt selected in the show list.
' Checks run first: show mode, bill date, rights, branch and, when editing, whether tagged lot
' quantities still allow the change; then each line's product data is looked up into hidden grid
' columns 17 to 20. The transaction locks and reads the BControl counters, marks the old rows
' deleted when editing, and for each visible line writes two DPurchase rows, a Lot row, a
' JewelOrder update and SusTrans rows for its details. Errors go to one handler that rolls back
' and retries or stops; success commits and resets the form.
Imports ADODB
Imports System.Data.SqlClient
Partial Public Class FrmSmithReceipt
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Main grid columns read here: 2 pieces, 3 gross weight, 4 less weight, 5 net weight, 6
    ''' wastage, 8 purity, 9 wastage percent, 11 pure weight, 12 making charge, 13 others, 14
    ''' hallmark, 16 SubCode, 17 to 20 product code, category, purchase account and metal code
    ''' (filled below), 21 line key, 22 order number and 23 stone line.
    ''' </summary>
    Private Sub Save()
        Dim LaCCode As Double
        Dim K As Integer = 0
        Dim RsLot As SqlDataReader
        ' Saved stays False on every early exit and on any failed or abandoned save; only the
        ' commit path at the end sets it True, so a caller can test it after Save returns.
        Saved = False
        ' Show mode only browses saved receipts, so nothing is written from it.
        If RadioShow.Checked = True Then
            MsgBox("This is Show Only")
            Exit Sub
        End If
        ' A grid holding only its header row has a count of 1 and passes here; it is stopped later
        ' by the SubCode check, because the loop over rows 1 onward finds nothing.
        If Msf.Rows.Count < 1 Then
            MsgBox("No Record Found")
            Exit Sub
        End If
        ' The bill date is checked against the server date and then against the financial year's
        ' from and to dates on the main form, before any rights check or confirmation.
        If DtpBillDate.Value > MainForm.DtpServerDate.Value Then
            MsgBox("Not Accept Future Date ")
            Exit Sub
        End If
        If DtpBillDate.Value > MainForm.DtpFinancialYearToDate.Value Then
            MsgBox("Mis Matching Financial Year")
            DtpBillDate.Focus()
            Exit Sub
        End If
        If DtpBillDate.Value < MainForm.DtpFinancialYearFrDate.Value Then
            MsgBox("Mis Matching Financial Year")
            DtpBillDate.Focus()
            Exit Sub
        End If

        ' Editing rewrites the receipt selected in MsfShow. Every lookup and update below
        ' identifies it by that row's BillNos, RefNo, BillNo (the receipt number), YearControl,
        ' RDate and Branch.
        If RadioModify.Checked = True Then
            If EditCnt <= 0 Then
                MsgBox("You Are Not Authorised for Edit")
                Exit Sub
            End If

            ' CboBranch holds a name, a backtick and a code; the code after the backtick must
            ' equal the Branch stored with the receipt. For example, a text of North`3 against a
            ' stored branch 2 is refused, and the message shows North and the stored branch name.
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) <> Val(MsfShow.Item(MsfShow.Row, "Branch") & "") Then
                MsgBox("Branch Mis Match Current Branch " & Trim(Mid(CboBranch.Text, 1, InStr(Trim(CboBranch.Text), "`") - 1)) & " Entry Branch " & Trim(MsfShow.Item(MsfShow.Row, "BranchName") & ""))
                Exit Sub
            End If

            ' Each line is checked against the receipt's live Lot rows for the same line key
            ' (column 21). A line whose lot has already been tagged, fully or in part, may only be
            ' changed in ways these queries allow.
            With Msf
                For K = 1 To .Rows.Count - 1
                    ' A hidden row is a line being dropped. It may go only if no live Lot row for
                    ' its line key has a tagged gross weight (CGrsWeight) or tagged pieces
                    ' (CPiece) above zero.
                    If Msf.Rows(K).Visible = False Then
                        RsLot = SKDATA("Select * from [" & HOServer & "]." & STOCKDB & ".Dbo.Lot where BillNo='" & Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfShow.Item(MsfShow.Row, "YearControl") & "") & "' and IDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' and isnull(CGrsWeight,0)>0 and intlineset=" & Val(.Item(K, 21) & ""), TranCon)
                        If RsLot.Read = True Then
                            MsgBox("Already Tag Generate So Not Allow Edit at Line " & K)
                            Exit Sub
                        End If
                        RsLot = SKDATA("Select * from [" & HOServer & "]." & STOCKDB & ".Dbo.Lot where BillNo='" & Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfShow.Item(MsfShow.Row, "YearControl") & "") & "' and IDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' and isnull(CPiece,0)>0 and intlineset=" & Val(.Item(K, 21) & ""), TranCon)
                        If RsLot.Read = True Then
                            MsgBox("Already Tag Generate So Not Allow Edit at Line " & K)
                            Exit Sub
                        End If
                    Else
                        ' For a kept line, a tagged gross weight above the new weight in column 3
                        ' blocks the edit only when the stored GrsWeight also differs from the new
                        ' weight. For example, with 12 tagged and 15 stored, a new weight of 10 is
                        ' refused, while 13 or 15 passes the first query.
                        RsLot = SKDATA("Select * from [" & HOServer & "]." & STOCKDB & ".Dbo.Lot where BillNo='" & Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfShow.Item(MsfShow.Row, "YearControl") & "") & "' and IDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' and isnull(CGrsWeight,0)>" & Val(.Item(K, 3) & "") & " and intlineset=" & Val(.Item(K, 21) & ""), TranCon)
                        If RsLot.Read = True Then
                            RsLot = SKDATA("Select * from [" & HOServer & "]." & STOCKDB & ".Dbo.Lot where BillNo='" & Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfShow.Item(MsfShow.Row, "YearControl") & "") & "' and IDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' and isnull(GrsWeight,0)<>" & Val(.Item(K, 3) & "") & " and intlineset=" & Val(.Item(K, 21) & ""), TranCon)
                            If RsLot.Read = True Then
                                MsgBox("Already Tag Generate So Not Allow Edit at Line " & K)
                                Exit Sub
                            End If
                        End If

                        ' The same two-step test is applied to pieces, using CPiece, Piece and the
                        ' new piece count in column 2.
                        RsLot = SKDATA("Select * from [" & HOServer & "]." & STOCKDB & ".Dbo.Lot where BillNo='" & Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfShow.Item(MsfShow.Row, "YearControl") & "") & "' and IDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' and isnull(CPiece,0)>" & Val(.Item(K, 2) & "") & " and intlineset=" & Val(.Item(K, 21) & ""), TranCon)
                        If RsLot.Read = True Then
                            RsLot = SKDATA("Select * from [" & HOServer & "]." & STOCKDB & ".Dbo.Lot where BillNo='" & Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfShow.Item(MsfShow.Row, "YearControl") & "") & "' and IDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' and isnull(Piece,0)<>" & Val(.Item(K, 2) & "") & " and intlineset=" & Val(.Item(K, 21) & ""), TranCon)
                            If RsLot.Read = True Then
                                MsgBox("Already Tag Generate So Not Allow Edit at Line " & K)
                                Exit Sub
                            End If
                        End If

                    End If
                Next
            End With

            ' The edit confirmation comes only after every line has passed the tagging checks;
            ' answering No leaves everything unchanged.
            If MsgBox("Do You Want Modify Changes", vbYesNo, "J.Doe") = vbNo Then
                MsgBox("No Record Changes", MsgBoxStyle.Information + vbMsgBoxSetForeground, "J.Doe")
                Exit Sub
            End If
        Else
            ' A new receipt needs add rights and its own confirmation; no tagging check applies
            ' because no Lot rows exist for it yet.
            If AddCnt <= 0 Then
                MsgBox("You Are Not Authorised for Add")
                Exit Sub
            End If
            If MsgBox("Do You Want Save", vbYesNo, "J.Doe") = vbNo Then
                MsgBox("No Record Save", MsgBoxStyle.Information + vbMsgBoxSetForeground, "J.Doe")
                Exit Sub
            End If
        End If

        ' Converting the date to text and back drops the time of day, so the stored RDate and
        ' BillDate match the plain dates that the edit-time filters compare against.
        DtpBillDate.Value = Format(DtpBillDate.Value, "dd/MMM/yyyy")

        ' The smith code is the number after the backtick in CmbParty. A missing or non-numeric
        ' code gives 0 and stops the save, after the confirmation has already been answered.
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Party Name")
            Exit Sub
        End If
        ' Every row with a SubCode in column 16, hidden or not, gets its product data refreshed.
        ' SaveFlag records that at least one such row exists.
        Dim SaveFlag = False
        With Msf
            For K = 1 To .Rows.Count - 1
                If Val(.Item(K, 16) & "") > 0 Then
                    Dim StrSql As String = ""
                    ' One SubProduct row is joined through Product, ProductGroup, StockGroup and
                    ' StockType to reach the stock type, the two metal codes and purity, and
                    ' through Category to the purchase account code.
                    StrSql = "Select (Select top 1 StockTypeCode from stockgroup where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode=(Select top 1 ProductGroupCode from Product where Procode=D.ProCode)))StockTypeCode,(select top 1 MetalCode from Metal where metal_code=(select top 1 Metal_Code from StockType where StockTypeCode="
                    StrSql = StrSql & "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
                    StrSql = StrSql & "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
                    StrSql = StrSql & "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) MetalCode,"
                    StrSql = StrSql & "(select top 1 Metal_Code from Metal where metal_code=(select top 1 Metal_Code from StockType where StockTypeCode="
                    StrSql = StrSql & "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
                    StrSql = StrSql & "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
                    StrSql = StrSql & "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))) Metal_Code,"
                    StrSql = StrSql & "(select top 1 Purity from StockType where StockTypeCode="
                    StrSql = StrSql & "(Select top 1 StockTypeCode from stockgroup where StockGroupCode="
                    StrSql = StrSql & "(Select top 1 StockGroupCode from ProductGroup where ProductGroupCode="
                    StrSql = StrSql & "(Select top 1 ProductGroupCode from Product where Procode=D.ProCode))))Purity,(Select top 1 Category from Product where ProCode=D.ProCode) Category,(Select top 1 PurchaseCode from Category where CategoryCode=(Select top 1 Category from Product where ProCode=D.ProCode)) PurAcCode,ProCode "
                    StrSql = StrSql & " from SubProduct D where subcode =" & Val(.Item(K, 16) & "")
                    RsCategory = SKDATA(StrSql, MainCon)
                    ' These shared fields are cleared before each lookup; the results are written
                    ' to grid columns 17 to 20 rather than to them.
                    Metal_code = 0
                    MetalCode = ""
                    StockTypeCode = 0
                    ProCode = 0
                    Purity = 0
                    CategoryCode = ""

                    ' When the SubCode is not found, columns 17 to 20 keep whatever they already
                    ' held.
                    If RsCategory.Read Then
                        .Item(K, 17) = Val(RsCategory!ProCode & "")
                        .Item(K, 18) = Trim(RsCategory!Category & "")
                        .Item(K, 19) = Val(RsCategory!PurAcCode & "")
                        .Item(K, 20) = Trim(RsCategory!metalcode & "")
                    End If
                    RsCategory.Close()
                    SaveFlag = True
                End If
            Next
        End With
        ' Without any row carrying a SubCode there is nothing to write, so the save stops before
        ' touching the database.
        If SaveFlag = False Then
            MsgBox("Invalid Records")
            Exit Sub
        End If
        Dim sect As Integer
        Dim nParameter As Long
        Dim LaSSIssNo As Double
        Dim laBillNo As String
        Dim lalot As Double
        ' From here any runtime error jumps to L1. A retry resumes at L0, so everything between L0
        ' and L1 must be able to run again after a rollback.
        On Error GoTo L1
L0:
        With Msf
            ' sect tells the handler whether a transaction is open: 0 before BeginTransaction, 1
            ' after it.
            sect = 0
            ' These probes run outside the transaction. MainCon is closed if open, and TranCon is
            ' closed and reopened, so the transaction below starts on a freshly opened connection;
            ' the 1=2 query returns no rows.
            MainForm.RSS = SKDATA("select * from Sustrans where 1=2", TranCon)
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            MainForm.StrSql = New SqlCommand("select * from " & TRANDB & ".Dbo.BControl", MainCon)
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()

            MainForm.StrSqlT = New SqlCommand("select * from SusTrans where 1=2", TranCon)
            If MainForm.StrSqlT.Connection.State <> ConnectionState.Closed Then MainForm.StrSqlT.Connection.Close()
            MainForm.StrSqlT.Connection.Open()
            MainForm.StrSqlT.ExecuteNonQuery()

            ' With XACT_ABORT ON, a runtime SQL error rolls back the whole transaction on the
            ' server; each exit path at L1 sets it OFF again.
            MainForm.RSS = SKDATA("SET XACT_ABORT ON", TranCon)
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()

            ' Every command from here to the commit uses TRANS, so the receipt's rows and counter
            ' changes are kept or discarded together.
            TRANS = TranCon.BeginTransaction()
            sect = 1
            ' Reading BControl with UPDLOCK inside the transaction holds its row until commit or
            ' rollback, so another save that reads BControl the same way waits for this one. The
            ' query runs twice, once without reading and once through a reader.
            MainForm.StrSql = New SqlCommand("Select * from " & TRANDB & ".Dbo.BControl with (UPDLOCK)", TranCon)
            MainForm.StrSql.Transaction = TRANS
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' Each counter starts at 1 and becomes the stored value plus one; a NULL keeps 1. For
            ' example, SuspIssNo 41, RefNo 907 and LotNo 12 give receipt 42, reference 908 and lot
            ' 13.
            nParameter = 1
            LaSSIssNo = 1
            laBillNo = ""
            lalot = 1
            If MainForm.RSS.Read Then
                If Not MainForm.RSS("LotNo") Is System.DBNull.Value Then lalot = MainForm.RSS("LotNo") + 1
                If Not MainForm.RSS("SuspIssNo") Is System.DBNull.Value Then nParameter = MainForm.RSS("SuspIssNo") + 1
                If Not MainForm.RSS("RefNo") Is System.DBNull.Value Then LaSSIssNo = MainForm.RSS("RefNo") + 1
                ' YearControl becomes part of every new bill number and is stored on each row; a
                ' NULL gives an empty string.
                laBillNo = IIf(MainForm.RSS("YearControl") & "" = "", "", MainForm.RSS("YearControl"))
            End If
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()

            MainForm.StrSqlT = New SqlCommand("select * from SusTrans where 1=2", TranCon)
            MainForm.StrSqlT.Transaction = TRANS
            If RadioModify.Checked = True Then
                ' An edit keeps its original numbers, so the counters are written back unchanged;
                ' the update still touches BControl inside the transaction.
                MainForm.StrSqlT.CommandText = "Update Bcontrol set SuspIssNo=SuspIssNo,RefNo=RefNo"
                MainForm.StrSqlT.ExecuteNonQuery()
                ' The reference, receipt and lot numbers come from the selected show row. A
                ' receipt stored without a lot number (0) falls back to its RefNo, so its new Lot
                ' rows use that value.
                LaSSIssNo = MsfShow.Item(MsfShow.Row, "RefNo")
                nParameter = Val(MsfShow.Item(MsfShow.Row, "BillNo") & "")
                lalot = Val(MsfShow.Item(MsfShow.Row, "LotNo") & "")
                If lalot = 0 Then lalot = LaSSIssNo

                'STRING OF MODIFIED
                MainForm.StrSqlT.CommandText = "Update DPurchase set de='Y',DelReason='EDIT',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where BillNo='" & Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfShow.Item(MsfShow.Row, "YearControl") & "") & "' and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' "
                ' The old receipt's DPurchase rows are marked deleted with reason EDIT and stamped
                ' with date, time and user rather than removed; the rows written below reuse the
                ' same numbers.
                MainForm.StrSqlT.ExecuteNonQuery()
                ' The old SusTrans detail rows are marked deleted the same way, so only the detail
                ' rows written below stay live.
                MainForm.StrSqlT.CommandText = "Update SusTrans set de='Y',DelReason='EDIT',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where BillNo='" & Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfShow.Item(MsfShow.Row, "YearControl") & "") & "' and RDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' "
                MainForm.StrSqlT.ExecuteNonQuery()
                ' Lot rows deleted by an earlier edit are renamed from EDIT to EDITS first. This
                ' must come before the next update, or the tag copy after each new Lot row would
                ' also pick up rows from older edits.
                MainForm.StrSqlT.CommandText = "Update [" & HOServer & "]." & STOCKDB & ".Dbo.Lot set DelReason='EDITS',Transfered='' where BillNo='" & Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfShow.Item(MsfShow.Row, "YearControl") & "") & "' and IDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')='Y' and DelReason='EDIT' "
                MainForm.StrSqlT.ExecuteNonQuery()

                ' Now the current Lot rows get reason EDIT; these are the rows whose tagged
                ' quantities are copied onto the new Lot rows in the line loop.
                MainForm.StrSqlT.CommandText = "Update [" & HOServer & "]." & STOCKDB & ".Dbo.Lot set de='Y',DelReason='EDIT',Transfered='',DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DeStaff=" & Val(lblUserCode.Text) & " where BillNo='" & Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfShow.Item(MsfShow.Row, "YearControl") & "") & "' and IDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' "
                MainForm.StrSqlT.ExecuteNonQuery()

                ' Orders received on this receipt are reopened, with SRDate cleared and the SR
                ' numbers zeroed, so the order update in the line loop can match them again;
                ' orders on removed lines stay open.
                MainForm.StrSqlT.CommandText = "Update JewelOrder set SRDate=Null,SRRefNo=0,SRRecIssNo=0,Transfered='' where SRRefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and SRRecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and SRYearControl='" & Trim(MsfShow.Item(MsfShow.Row, "YearControl") & "") & "' and SRDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
                MainForm.StrSqlT.ExecuteNonQuery()

            Else
                ' A new receipt stores the counters just taken, so the next save reads these
                ' values and adds one.
                MainForm.StrSqlT.CommandText = "Update Bcontrol set SuspIssNo=" & nParameter & ",RefNo=" & LaSSIssNo & ",LotNo=" & lalot
                MainForm.StrSqlT.ExecuteNonQuery()
            End If

            ' Hidden rows are skipped, so dropped lines get no new rows; when editing, their old
            ' rows were already marked deleted above.
            For K = 1 To .Rows.Count - 1
                If Val(.Item(K, 16) & "") > 0 And .Rows(K).Visible = True Then
                    ' Each insert is built as a column list and a value list that must stay in the
                    ' same order. Numbers go in unquoted, text quoted, and single quotes in free
                    ' text are doubled.
                    StrColumn = "CusCode,"
                    StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "AgainstCusCode,"
                    StrInsert = StrInsert & Val(.Item(K, 19) & "") & ","
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    If RadioModify.Checked = True Then
                        ' An edit keeps the old bill number. A new one is SM, the cash counter
                        ' code, the receipt number, a dash, YearControl and the branch code; for
                        ' example counter 2, receipt 42, YearControl A and branch 3 give SM242-A3.
                        StrInsert = StrInsert & "'" & Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "") & "',"
                    Else
                        StrInsert = StrInsert & "'SM" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(nParameter) & "-" & laBillNo & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                    End If
                    StrColumn = StrColumn & "ProCode,"
                    StrInsert = StrInsert & Val(.Item(K, 17)) & ","
                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & Val(.Item(K, 16)) & ","
                    StrColumn = StrColumn & "Purity,"
                    StrInsert = StrInsert & Format(Val(.Item(K, 8)), "0.00") & ","
                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & Format(Val(.Item(K, 2)), "0.0") & ","
                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & Format(Val(.Item(K, 3)), "0.000") & ","
                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & Format(Val(.Item(K, 11)), "0.000") & ","
                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & Val(TxtRate.Text) & ","

                    StrColumn = StrColumn & "MakCharge,"
                    StrInsert = StrInsert & Format(Val(.Item(K, 12) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Others,"
                    StrInsert = StrInsert & Format(Val(.Item(K, 13) & ""), "0.000") & ","
                    StrColumn = StrColumn & "Amount,"
                    ' With a rate, the amount adds others, making charge, hallmark and the rate
                    ' times pure weight rounded to a whole number. For example, 5500 × 9.3214 =
                    ' 51267.7 rounds to 51268, and with 300, 1200 and 45 the total is 52813.00.
                    If Val(TxtRate.Text) > 0 Then
                        StrInsert = StrInsert & Format((Val(.Item(K, 13) & "") + Val(.Item(K, 12) & "") + Val(.Item(K, 14) & "") + Val(Format((Val(TxtRate.Text) * Val(.Item(K, 11) & "")), "0"))), "0.00") & ","
                    Else
                        StrInsert = StrInsert & Format((Val(.Item(K, 13) & "") + Val(.Item(K, 12) & "") + Val(.Item(K, 14) & "")), "0.00") & ","
                    End If
                    ' TotalAmt is worked out the same way as Amount, since no tax is applied (Tax
                    ' and TaxPer are written as 0).
                    StrColumn = StrColumn & "TotalAmt,"
                    If Val(TxtRate.Text) > 0 Then
                        StrInsert = StrInsert & Format((Val(.Item(K, 13) & "") + Val(.Item(K, 12) & "") + Val(.Item(K, 14) & "") + Val(Format((Val(TxtRate.Text) * Val(.Item(K, 11) & "")), "0"))), "0.00") & ","
                    Else
                        StrInsert = StrInsert & Format((Val(.Item(K, 13) & "") + Val(.Item(K, 12) & "") + Val(.Item(K, 14) & "")), "0.00") & ","
                    End If
                    StrColumn = StrColumn & "Wastage,"
                    StrInsert = StrInsert & Format(Val(.Item(K, 6) & ""), "0.000") & ","
                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & Format(Val(.Item(K, 4)), "0.000") & ","
                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & Format(Val(.Item(K, 5)), "0.000") & ","
                    StrColumn = StrColumn & "Hallmark,"
                    StrInsert = StrInsert & Format(Val(.Item(K, 14) & ""), "0.000") & ","
                    StrColumn = StrColumn & "IntLineSet,"
                    StrInsert = StrInsert & Val(.Item(K, 21) & "") & ","

                    StrColumn = StrColumn & "TranType,"
                    StrInsert = StrInsert & "'MF',"

                    StrColumn = StrColumn & "Wasper,"
                    StrInsert = StrInsert & Format(Val(.Item(K, 9) & ""), "0.00") & ","

                    StrColumn = StrColumn & "TaxPer,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Metal,"
                    StrInsert = StrInsert & "'" & Replace(Trim(.Item(K, 20) & ""), "'", "''") & "',"

                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"

                    StrColumn = StrColumn & "MetalType,"
                    StrInsert = StrInsert & "'O',"

                    StrColumn = StrColumn & "Categorycode,"
                    StrInsert = StrInsert & "'" & Replace(Trim(.Item(K, 18) & ""), "'", "''") & "',"

                    StrColumn = StrColumn & "PurchaseCode,"
                    StrInsert = StrInsert & Val(.Item(K, 19) & "") & ","

                    StrColumn = StrColumn & "Tax,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Flag,"
                    StrInsert = StrInsert & "'D',"

                    StrColumn = StrColumn & "ConvertString,"
                    ' A zero rate writes WC here, and the amount then holds only the charges,
                    ' without any metal value.
                    StrInsert = StrInsert & "'" & IIf(Val(TxtRate.Text) = 0, "WC", "") & "',"

                    StrColumn = StrColumn & "Node_ID,"
                    StrInsert = StrInsert & "'" & Trim(Node_ID) & "',"

                    ' RefNo, RecIssNo, LotNo and YearControl tie all rows of this receipt together
                    ' across DPurchase, Lot and SusTrans; the edit-time checks and updates filter
                    ' on them.
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & LaSSIssNo & ","

                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & nParameter & ","

                    StrColumn = StrColumn & "LotNo,"
                    StrInsert = StrInsert & lalot & ","

                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & laBillNo & "',"

                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    StrColumn = StrColumn & "edi,"
                    ' The edi flag is Y only when EntMode is 2; every other mode writes N.
                    If EntMode = 2 Then
                        StrInsert = StrInsert & "'Y',"
                    Else
                        StrInsert = StrInsert & "'N',"
                    End If
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "Projectcode,"
                    StrInsert = StrInsert & "4,"

                    StrColumn = StrColumn & "OrderNo,"
                    StrInsert = StrInsert & "'" & Replace(Trim(.Item(K, 22) & ""), "'", "''") & "',"

                    StrColumn = StrColumn & "StoneLine,"
                    StrInsert = StrInsert & Val(.Item(K, 23) & "") & ","

                    StrColumn = StrColumn & "EntryPoint,"
                    ' FillView lists only DPurchase rows with EntryPoint SMITH RECEIPT, RecIss R
                    ' and Flag D, so this first row of the pair is the one that appears in the
                    ' show list.
                    StrInsert = StrInsert & "'SMITH RECEIPT',"

                    StrColumn = StrColumn & "RecIss"
                    StrInsert = StrInsert & "'R'"

                    MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"

                    MainForm.StrSqlT.ExecuteNonQuery()

                    ' The second DPurchase row mirrors the first with the two parties swapped:
                    ' CusCode is the purchase account from column 19 and AgainstCusCode is the
                    ' smith.
                    StrColumn = "CusCode,"
                    StrInsert = Val(.Item(K, 19) & "") & ","
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "AgainstCusCode,"
                    StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    If RadioModify.Checked = True Then
                        StrInsert = StrInsert & "'" & Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "") & "',"
                    Else
                        StrInsert = StrInsert & "'SM" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(nParameter) & "-" & laBillNo & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                    End If
                    StrColumn = StrColumn & "ProCode,"
                    StrInsert = StrInsert & Val(.Item(K, 17)) & ","
                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & Val(.Item(K, 16)) & ","
                    StrColumn = StrColumn & "Purity,"
                    StrInsert = StrInsert & Format(Val(.Item(K, 8)), "0.00") & ","
                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & Format(Val(.Item(K, 2)), "0.0") & ","
                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & Format(Val(.Item(K, 3)), "0.000") & ","
                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & Format(Val(.Item(K, 11)), "0.000") & ","
                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & Val(TxtRate.Text) & ","

                    StrColumn = StrColumn & "MakCharge,"
                    StrInsert = StrInsert & Format(Val(.Item(K, 12) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Others,"
                    StrInsert = StrInsert & Format(Val(.Item(K, 13) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Amount,"
                    If Val(TxtRate.Text) > 0 Then
                        StrInsert = StrInsert & Format((Val(.Item(K, 13) & "") + Val(.Item(K, 12) & "") + Val(.Item(K, 14) & "") + Val(Format((Val(TxtRate.Text) * Val(.Item(K, 11) & "")), "0"))), "0.00") & ","
                    Else
                        StrInsert = StrInsert & Format((Val(.Item(K, 13) & "") + Val(.Item(K, 12) & "") + Val(.Item(K, 14) & "")), "0.00") & ","
                    End If
                    StrColumn = StrColumn & "TotalAmt,"
                    If Val(TxtRate.Text) > 0 Then
                        StrInsert = StrInsert & Format((Val(.Item(K, 13) & "") + Val(.Item(K, 12) & "") + Val(.Item(K, 14) & "") + Val(Format((Val(TxtRate.Text) * Val(.Item(K, 11) & "")), "0"))), "0.00") & ","
                    Else
                        StrInsert = StrInsert & Format((Val(.Item(K, 13) & "") + Val(.Item(K, 12) & "") + Val(.Item(K, 14) & "")), "0.00") & ","
                    End If
                    StrColumn = StrColumn & "Wastage,"
                    StrInsert = StrInsert & Format(Val(.Item(K, 6) & ""), "0.000") & ","
                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & Format(Val(.Item(K, 4)), "0.000") & ","
                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & Format(Val(.Item(K, 5)), "0.000") & ","
                    StrColumn = StrColumn & "Hallmark,"
                    StrInsert = StrInsert & Format(Val(.Item(K, 14) & ""), "0.000") & ","
                    StrColumn = StrColumn & "IntLineSet,"
                    StrInsert = StrInsert & Val(.Item(K, 21) & "") & ","
                    StrColumn = StrColumn & "TranType,"
                    StrInsert = StrInsert & "'MF',"
                    StrColumn = StrColumn & "Wasper,"
                    StrInsert = StrInsert & Format(Val(.Item(K, 9) & ""), "0.00") & ","
                    StrColumn = StrColumn & "TaxPer,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Metal,"
                    StrInsert = StrInsert & "'" & Replace(Trim(.Item(K, 20) & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
                    StrColumn = StrColumn & "MetalType,"
                    StrInsert = StrInsert & "'O',"
                    StrColumn = StrColumn & "Categorycode,"
                    StrInsert = StrInsert & "'" & Replace(Trim(.Item(K, 18) & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "PurchaseCode,"
                    StrInsert = StrInsert & Val(.Item(K, 19) & "") & ","
                    StrColumn = StrColumn & "Tax,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Flag,"
                    StrInsert = StrInsert & "'P',"

                    StrColumn = StrColumn & "ConvertString,"
                    StrInsert = StrInsert & "'" & IIf(Val(TxtRate.Text) = 0, "WC", "") & "',"
                    StrColumn = StrColumn & "Node_ID,"
                    StrInsert = StrInsert & "'" & Trim(Node_ID) & "',"

                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & LaSSIssNo & ","

                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & nParameter & ","

                    StrColumn = StrColumn & "LotNo,"
                    StrInsert = StrInsert & lalot & ","

                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & laBillNo & "',"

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
                    StrInsert = StrInsert & "4,"

                    StrColumn = StrColumn & "OrderNo,"
                    StrInsert = StrInsert & "'" & Replace(Trim(.Item(K, 22) & ""), "'", "''") & "',"

                    StrColumn = StrColumn & "StoneLine,"
                    StrInsert = StrInsert & Val(.Item(K, 23) & "") & ","

                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'SMITH RECEIPT',"

                    StrColumn = StrColumn & "RecIss"
                    StrInsert = StrInsert & "'I'"

                    MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"

                    MainForm.StrSqlT.ExecuteNonQuery()

                    ' The Lot row on the head-office server records the received item under the
                    ' same bill and numbers. Maker is the smith, IssBranch is fixed at 1, and
                    ' StnAmount takes the others amount from column 13; the tagged columns are not
                    ' in this insert.
                    StrColumn = "Maker,"
                    StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "IDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "BillNo,"
                    If RadioModify.Checked = True Then
                        StrInsert = StrInsert & "'" & Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "") & "',"
                    Else
                        StrInsert = StrInsert & "'SM" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(nParameter) & "-" & laBillNo & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                    End If
                    StrColumn = StrColumn & "ProCode,"
                    StrInsert = StrInsert & Val(.Item(K, 17)) & ","
                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & Val(.Item(K, 16)) & ","
                    StrColumn = StrColumn & "MetalCode,"
                    StrInsert = StrInsert & "'" & Replace(Trim(.Item(K, 20) & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "Piece,"
                    StrInsert = StrInsert & Format(Val(.Item(K, 2)), "0.0") & ","
                    StrColumn = StrColumn & "GrsWeight,"
                    StrInsert = StrInsert & Format(Val(.Item(K, 3)), "0.000") & ","
                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & Format(Val(.Item(K, 5)), "0.000") & ","
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "IssBranch,"
                    StrInsert = StrInsert & 1 & ","
                    StrColumn = StrColumn & "StnAmount,"
                    StrInsert = StrInsert & Val(.Item(K, 13)) & ","
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & LaSSIssNo & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & nParameter & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & laBillNo & "',"
                    StrColumn = StrColumn & "intlineset,"
                    StrInsert = StrInsert & Val(.Item(K, 21) & "") & ","
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & "'" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & "',"
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "OrderNo,"
                    StrInsert = StrInsert & "'" & Replace(Trim(.Item(K, 22) & ""), "'", "''") & "',"
                    StrColumn = StrColumn & "StoneLine,"
                    StrInsert = StrInsert & Val(.Item(K, 23) & "") & ","

                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "LotNo"
                    StrInsert = StrInsert & lalot

                    MainForm.StrSqlT.CommandText = "insert into [" & HOServer & "]." & STOCKDB & ".Dbo.Lot(" & StrColumn & ") values (" & StrInsert & ")"

                    MainForm.StrSqlT.ExecuteNonQuery()

                    'Update JewelOrder Table
                    MainForm.StrSqlT.CommandText = "Update JewelOrder set SRRefNo=" & LaSSIssNo & ",SRRecIssNo=" & Val(nParameter) & ",Transfered='',TagGrsWeight=" & Format(Val(.Item(K, 3)), "0.000") & ",TagNetWeight=" & Format(Val(.Item(K, 5)), "0.000") & ",Wastage=" & Val(.Item(K, 6) & "") & ",SRDate='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' where OrderNo='" & Replace(Trim(.Item(K, 22) & ""), "'", "''") & "' and isnull(de,'')<>'Y' and Stoneline=" & Val(.Item(K, 23) & "") & " and isnull(SRDate,'')='' and SmithCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and SubCode=" & Val(.Item(K, 16) & "")
                    MainForm.StrSqlT.ExecuteNonQuery()

                    If RadioModify.Checked = True Then
                        ' When editing, tagged pieces and weights are copied from the Lot rows
                        ' deleted in this edit onto live rows with the same line key and numbers.
                        ' Each pass updates every matching live row, so rows written on earlier
                        ' passes get the same values again.
                        MainForm.StrSqlT.CommandText = "Update [" & HOServer & "]." & STOCKDB & ".Dbo.Lot set CPiece=B.CPiece,CGrsWeight=B.CGrsWeight,CNetWeight=B.CNetWeight from [" & HOServer & "]." & STOCKDB & ".Dbo.Lot A,(select * from [" & HOServer & "]." & STOCKDB & ".Dbo.Lot where BillNo='" & Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Trim(MsfShow.Item(MsfShow.Row, "YearControl") & "") & "' and IDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')='Y' and DelReason='EDIT') B where A.IntLineSet=B.IntLineSet and A.RefNo=B.RefNo and A.Branch=B.Branch and A.RecIssNo=B.RecIssNo and A.BillNo=B.BillNo and A.YearControl=B.YearControl and A.LotNo=B.LotNo and isnull(A.de,'')<>'Y' "
                        MainForm.StrSqlT.ExecuteNonQuery()
                    End If

                    ' The purchase account from column 19 is used below as both CRDRCode and
                    ' AgainstCusCode on each detail row.
                    Dim AD As Integer = 0
                    LaCCode = Val(.Item(K, 19) & "")
                    For AD = 1 To MsfDetails.Rows.Count - 1
                        ' A detail row is written when it has pieces in column 4 or a value in
                        ' column 3, and its column 1 equals K, the main grid row index.
                        If (Val(MsfDetails.Item(AD, 4) & "") > 0 Or Val(MsfDetails.Item(AD, 3) & "") > 0) And Val(MsfDetails.Item(AD, 1) & "") = K Then
                            StrColumn = "CusCode,"
                            StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "RDate,"
                            StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                            StrColumn = StrColumn & "Intlineset,"
                            StrInsert = StrInsert & Val(.Item(K, 21) & "") & ","
                            StrColumn = StrColumn & "BillDate,"
                            StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "BillNo,"
                            If RadioModify.Checked = True Then
                                StrInsert = StrInsert & "'" & Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "") & "',"
                            Else
                                StrInsert = StrInsert & "'SM" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(nParameter) & "-" & laBillNo & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                            End If
                            StrColumn = StrColumn & "ProCode,"
                            StrInsert = StrInsert & Val(.Item(K, 17)) & ","
                            StrColumn = StrColumn & "SubCode,"
                            StrInsert = StrInsert & Val(.Item(K, 16)) & ","
                            StrColumn = StrColumn & "Purity,"
                            ' Column 12 gives both purity fields, and column 5 fills weight, net,
                            ' pure and converted weight alike.
                            StrInsert = StrInsert & Format(Val(MsfDetails.Item(AD, 12)), "0.00") & ","
                            StrColumn = StrColumn & "ConPurity,"
                            StrInsert = StrInsert & Format(Val(MsfDetails.Item(AD, 12)), "0.00") & ","
                            StrColumn = StrColumn & "Pieces,"
                            StrInsert = StrInsert & Format(Val(MsfDetails.Item(AD, 4)), "0.0") & ","
                            StrColumn = StrColumn & "Weight,"
                            StrInsert = StrInsert & Format(Val(MsfDetails.Item(AD, 5)), "0.000") & ","
                            StrColumn = StrColumn & "NetWeight,"
                            StrInsert = StrInsert & Format(Val(MsfDetails.Item(AD, 5)), "0.000") & ","
                            StrColumn = StrColumn & "PureWeight,"
                            StrInsert = StrInsert & Format(Val(MsfDetails.Item(AD, 5)), "0.000") & ","
                            StrColumn = StrColumn & "ConWeight,"
                            StrInsert = StrInsert & Format(Val(MsfDetails.Item(AD, 5)), "0.000") & ","
                            StrColumn = StrColumn & "Detail,"
                            StrInsert = StrInsert & "'" & Replace(Trim(TxtRemarks.Text), "'", "''") & "',"
                            StrColumn = StrColumn & "Wastage,"
                            StrInsert = StrInsert & Format(Val(MsfDetails.Item(AD, 13) & ""), "0.000") & ","
                            StrColumn = StrColumn & "HM,"
                            ' HM is detail column 16, which Enter in column 15 of the details grid
                            ' sets to column 15 times the pieces in column 4.
                            StrInsert = StrInsert & Format(Val(MsfDetails.Item(AD, 16) & ""), "0.000") & ","
                            StrColumn = StrColumn & "Rate,"
                            StrInsert = StrInsert & Val(TxtRate.Text) & ","

                            StrColumn = StrColumn & "MakCharge,"
                            StrInsert = StrInsert & Format(Val(MsfDetails.Item(AD, 14) & ""), "0.000") & ","

                            StrColumn = StrColumn & "Amount,"
                            If Val(TxtRate.Text) > 0 Then
                                ' Each detail row carries the whole line's amount, worked out
                                ' exactly as the line's DPurchase Amount, not an amount of its
                                ' own.
                                StrInsert = StrInsert & Format((Val(.Item(K, 13) & "") + Val(.Item(K, 12) & "") + Val(.Item(K, 14) & "") + Val((Format(Val(TxtRate.Text) * Val(.Item(K, 11) & ""), "0")))), "0.00") & ","
                            Else
                                StrInsert = StrInsert & Format((Val(.Item(K, 13) & "") + Val(.Item(K, 12) & "") + Val(.Item(K, 14) & "")), "0.00") & ","
                            End If
                            StrColumn = StrColumn & "Remarks,"
                            StrInsert = StrInsert & "'" & UCase(Replace(Trim(TxtRemarks.Text), "'", "''")) & "',"
                            StrColumn = StrColumn & "SalesCode,"
                            StrInsert = StrInsert & "0,"
                            StrColumn = StrColumn & "STaxCode,"
                            StrInsert = StrInsert & "0,"
                            StrColumn = StrColumn & "Tax,"
                            StrInsert = StrInsert & "0,"
                            StrColumn = StrColumn & "Flag,"
                            ' Detail rows are marked with Flag SMIT and ConvertString CON, unlike
                            ' the line rows in DPurchase.
                            StrInsert = StrInsert & "'SMIT',"
                            StrColumn = StrColumn & "ConvertString,"
                            StrInsert = StrInsert & "'CON',"

                            StrColumn = StrColumn & "Stock,"
                            ' Stock takes column 3 of the detail row, the same column that lets
                            ' the row be written when pieces are zero.
                            StrInsert = StrInsert & Format(Val(MsfDetails.Item(AD, 3) & ""), "0.00") & ","

                            StrColumn = StrColumn & "Wasper,"
                            StrInsert = StrInsert & Format(Val(MsfDetails.Item(AD, 7) & ""), "0.000") & ","

                            StrColumn = StrColumn & "WasFix,"
                            StrInsert = StrInsert & Format(Val(MsfDetails.Item(AD, 8) & ""), "0.00") & ","

                            StrColumn = StrColumn & "MCgm,"
                            StrInsert = StrInsert & Format(Val(MsfDetails.Item(AD, 9) & ""), "0.00") & ","
                            StrColumn = StrColumn & "MCpcs,"
                            StrInsert = StrInsert & Format(Val(MsfDetails.Item(AD, 10) & ""), "0.00") & ","

                            StrColumn = StrColumn & "WasPcs,"
                            StrInsert = StrInsert & Format(Val(MsfDetails.Item(AD, 11) & ""), "0.00") & ","

                            StrColumn = StrColumn & "HMPcs,"
                            StrInsert = StrInsert & Format(Val(MsfDetails.Item(AD, 15) & ""), "0.00") & ","
                            StrColumn = StrColumn & "RefNo,"
                            StrInsert = StrInsert & LaSSIssNo & ","

                            StrColumn = StrColumn & "RecIssNo,"
                            StrInsert = StrInsert & nParameter & ","

                            StrColumn = StrColumn & "LotNo,"
                            StrInsert = StrInsert & lalot & ","

                            StrColumn = StrColumn & "YearControl,"
                            StrInsert = StrInsert & "'" & laBillNo & "',"

                            StrColumn = StrColumn & "EntryPoint,"
                            StrInsert = StrInsert & "'SMITH RECEIPT',"

                            StrColumn = StrColumn & "Branch,"
                            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                            StrColumn = StrColumn & "CRDRCode,"
                            StrInsert = StrInsert & Val(LaCCode) & ","
                            StrColumn = StrColumn & "AgainstCusCode,"
                            StrInsert = StrInsert & Val(LaCCode) & ","

                            StrColumn = StrColumn & "upstaff,"
                            StrInsert = StrInsert & "'" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & "',"
                            StrColumn = StrColumn & "updated,"
                            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "uptime,"
                            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                            StrColumn = StrColumn & "edi,"
                            StrInsert = StrInsert & "'N',"
                            StrColumn = StrColumn & "de,"
                            StrInsert = StrInsert & "'N',"
                            StrColumn = StrColumn & "Projectcode,"
                            StrInsert = StrInsert & "4,"

                            StrColumn = StrColumn & "MethodDetails,"
                            ' MethodDetails is the free text from detail column 6, with single
                            ' quotes doubled.
                            StrInsert = StrInsert & "'" & Replace(MsfDetails.Item(AD, 6) & "", "'", "''") & "',"

                            StrColumn = StrColumn & "RecIss"
                            StrInsert = StrInsert & "'R'"

                            MainForm.StrSqlT.CommandText = "insert into SusTrans(" & StrColumn & ") values (" & StrInsert & ")"

                            MainForm.StrSqlT.ExecuteNonQuery()
                        End If
                    Next

                End If
            Next
        End With

L1:
        If Trim(Err.Description) <> "" Then
            ' Yes rolls back an open transaction and resumes at L0, which reruns the probes,
            ' reopens TranCon, rereads the counters and rebuilds every row; columns 17 to 20 are
            ' not looked up again.
            If MsgBox(Err.Description & "Are You Continue", vbYesNo) = vbYes Then
                If sect = 1 Then
                    TRANS.Rollback()
                    MainForm.RSS = SKDATA("SET XACT_ABORT OFF", TranCon)
                End If
                Err.Description = ""
                Resume L0
            Else
                ' No rolls back an open transaction, turns XACT_ABORT off and leaves with Saved
                ' still False.
                If sect = 1 Then TRANS.Rollback()
                MainForm.RSS = SKDATA("SET XACT_ABORT OFF", TranCon)
                Err.Description = ""
                Exit Sub
            End If
        Else
            ' The commit releases the BControl lock and makes all rows of the receipt visible
            ' together; XACT_ABORT is then turned off for later work on TranCon.
            TRANS.Commit()
            MainForm.RSS = SKDATA("SET XACT_ABORT OFF", TranCon)
            Saved = True
            RadioNew.Focus()
            ' After an edit the form switches to new mode and is reset through RadioNew_Click
            ' before leaving.
            If RadioModify.Checked = True Then
                MsgBox("Modify Success")
                RadioNew.Checked = True
                RadioNew.Focus()
                RadioNew_Click(RadioNew, SKClick)
                Exit Sub
            Else
                ' A new receipt reports the receipt number taken from BControl before the form is
                ' reset for the next entry.
                MsgBox("Receipt No : " & nParameter, MsgBoxStyle.Information + vbMsgBoxSetForeground, "J.Doe")
            End If
            RadioNew_Click(RadioNew, SKClick)
        End If

    End Sub
End Class
