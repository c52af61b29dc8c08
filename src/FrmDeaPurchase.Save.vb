' Saves one dealer purchase entry, new or edited, from the Msf grid in a single transaction on
' TranCon. SAVE checks the header controls, then sets BControl's Lok inside the transaction and
' reads the counters, so numbers are handed out one save at a time. In edit mode it first
' soft-deletes the rows of the entry named by the E* fields, then writes the entry again. Each
' grid line becomes two DPurchase rows: a party-side row with Flag 'D' and a purchase-account row
' with Flag 'P' in the opposite direction. Lines of untagged sub-products also add a NonTaged
' stock row. Any runtime error lands on ERR1, where the user either rolls back and retries from
' ReTry or rolls back and stops; success commits, writes Print.txt and resets the form through
' cmdAdd_Click.
Imports AxCrystalActiveXReportViewerLib105.AxCrystalActiveXReportViewer
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient

Partial Public Class FrmDeaPurchase
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The header comes from CboCashCounter, CboBranch, CboTrantype, CboRecIss, CboTaxType,
    ''' CmbParty and the date pickers. The lines come from Msf columns 1 to 15, the same layout
    ''' MsfView_KeyDown fills when it loads an entry for editing. EntMode picks the path: 2 edits
    ''' the entry whose keys sit in ERefno, ERecIssNo, EYearControl, EBillNo and ERDate, and 1 saves
    ''' a new entry.
    ''' </summary>
    Private Sub SAVE()
        Dim i As Integer = 0
        Dim Cnt As Integer
        Dim RecIssNo As Long
        ' IRefNo is the RefNo shared by every row this save writes. It is always a fresh
        ' BControl.RefNo + 1, on an edit as well as on a new entry.
        Dim IRefNo As Double
        Dim rsBank As SqlDataReader
        Dim Result As String
        ' StrBillno ends as the kept EBillNo on an edit or as the generated number on a new entry,
        ' and reaches every insert through @BillNo.
        Dim StrBillno As String = ""
        Dim DelReason As String = ""
        ' Holds the server clock as six HHmmss digits, which become part of a new bill number.
        Dim DayBegin As String
        Dim LotNo As Double
        Dim settingMetal As Boolean = False

        '.. VALIDATIONS ..
        If Msf.Rows.Count < 1 Then
            ' Only a grid with no rows at all stops here. The loops below start at row 1, so row 0
            ' is never written, and a grid holding only that row passes this check with no
            ' DPurchase lines to insert.
            MsgBox("Invalid Details")
            Exit Sub
        End If
        Result = ""

        ' Combo text has the form NAME`CODE, and the code is whatever follows the first backtick,
        ' so "MAIN`C1" gives "C1". When there is no backtick, InStr returns 0, Mid starts at 1 and
        ' the whole text counts as the code. Only a blank code, as in "MAIN`", is refused.
        If Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) = "" Then
            MsgBox("Invalid CashCounter")
            Exit Sub
        End If
        ' The branch code must be positive after Val: "HEAD`3" gives 3 and passes, while "HEAD`"
        ' or a non-numeric code gives 0 and is refused.
        If Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)) <= 0 Then
            MsgBox("Invalid Branch")
            Exit Sub
        End If

        ' A transaction date later than the form's ToDate value is refused before anything is read
        ' from the server.
        If DtpTranDate.Value > ToDate Then
            MsgBox("Not Accept Future Date ")
            DtpTranDate.Focus()
            Exit Sub
        End If
        DayBegin = ""
        ' The server time is taken as HHmmss, so 14:30:05 gives "143005". If no row comes back,
        ' the save stops before any transaction starts. Inside the transaction the time is read
        ' again from the BControl query, and that later value replaces this one when BControl has
        ' a row.
        rsBank = SKDATA("Select GetDate() ServerDates from Code", MainCon)
        If rsBank.Read Then
            DayBegin = Format(rsBank("ServerDates"), "HHmmss")
        Else
            MsgBox("Generate Error Kindly ReTry")
            rsBank.Close()
            Exit Sub
        End If
        rsBank.Close()

        ' EntMode 0 is treated as a new entry. Any value other than 1 or 2 leaves Result empty,
        ' and the save ends with "No Record Save".
        If EntMode = 0 Then EntMode = 1

        Dim CashAc As Boolean = False
        Dim CashCode As Double

        ' Val turns a missing or non-numeric parameter into 0, which stops the save before any
        ' write.
        CashCode = Val(SKPARAMCONTROL("CASHCODE", "PARAMLONG"))
        If Val(CashCode) = 0 Then MsgBox("Please Fill ParamControl Set Cash Account Code") : Exit Sub

        If EntMode = 1 Then Result = MsgBox("Do You Want Save", vbYesNo + vbQuestion, "R.MOHAN")
        If EntMode = 2 Then Result = MsgBox("Do You Want Edit", vbCritical + vbYesNo + vbQuestion, "R.MOHAN")

        ' Result holds the dialog's answer as text, and this comparison is true only for a Yes
        ' answer.
        If CStr(Result) = vbYes Then
            If EntMode = 2 Then
                ' An edit needs a reason of at least 5 characters after trimming. A cancelled
                ' InputBox returns an empty string and fails this check. The reason is stored as
                ' DelReason on the replaced DPurchase, Outstanding, MetalTrans, TagStone and Taged
                ' rows.
                DelReason = InputBox("Enter the Edit Reason")
                If Len(Trim(DelReason)) < 5 Then MsgBox("Invalid Edit Reason") : Exit Sub
            End If
            ' From here on, any runtime error jumps to ERR1. Cnt tells ERR1 whether there is a
            ' transaction to roll back: it is 0 before BeginTransaction and 1 after.
            On Error GoTo Err1
' A retry from ERR1 resumes here and repeats every step, including reading fresh counters, because
' the rollback undid all writes of the failed attempt.
ReTry:
            Dim YearCon As String
            With Msf
                Cnt = 0
                ' The shared reader and the other command's connection are closed first. A retry
                ' may arrive with either still open, and a connection serves only one open reader
                ' at a time.
                If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
                If MainForm.StrSql.Connection.State <> 0 Then MainForm.StrSql.Connection.Close()

                ' TranCon is closed and reopened before the transaction begins, so each attempt
                ' starts on a freshly opened connection. The 1=2 query returns no rows and only
                ' exercises the new connection.
                MainForm.StrSqlT = New SqlCommand("select * from DPurchase where 1=2", TranCon)
                If MainForm.StrSqlT.Connection.State <> 0 Then MainForm.StrSqlT.Connection.Close()
                MainForm.StrSqlT.Connection.Open()
                MainForm.StrSqlT.ExecuteNonQuery()

                TRANS = TranCon.BeginTransaction

                ' Set right after BeginTransaction, so that an error from here on makes ERR1 roll
                ' back TRANS.
                Cnt = 1

                ' Lok is set first, so a second save waits here until this one commits.
                MainForm.StrSql = New SqlCommand("Update Bcontrol set Lok='Y'", TranCon)
                MainForm.StrSql.Transaction = TRANS
                MainForm.StrSql.ExecuteNonQuery()
                ' The counters are read on the same transaction after the Lok update, so they come
                ' from the BControl row this save now holds. GetDate is selected again here and
                ' replaces DayBegin.
                MainForm.StrSql.CommandText = "Select GetDate() ServerDates,* from " & TRANDB & ".Dbo.BControl"
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' Defaults apply when BControl has no row or a counter is NULL. The first entry
                ' then gets RecIssNo 1, RefNo 1 and LotNo 1, and YearControl stays empty.
                RecIssNo = 1
                IRefNo = 1
                YearCon = ""
                LotNo = 1
                ' Without a BControl row the defaults stand, and DayBegin keeps the time read
                ' before the transaction.
                If MainForm.RSS.Read Then
                    DayBegin = Format(MainForm.RSS("ServerDates"), "HHmmss")
                    ' settingMetal starts False and nothing in SAVE changes it, so this
                    ' per-trantype branch is skipped and the plain receipt/issue branch below
                    ' supplies the numbers. In this branch each trantype code has its own receipt
                    ' counter and its own issue counter, and receipts also advance LotNo.
                    If settingMetal = True Then
                        If Trim(CboRecIss.Text) = "RECEIPT" Then
                            ' The trantype code is the text after the backtick, so "PURCHASE
                            ' RETURN`PR" gives "PR". Codes not listed here fall through to the
                            ' DPurRecNo counter.
                            If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "OT" Then
                                If Not MainForm.RSS.Item("LotNo") Is DBNull.Value Then LotNo = MainForm.RSS.Item("LotNo") + 1
                                If Not MainForm.RSS.Item("DPurRecOTNo") Is DBNull.Value Then RecIssNo = MainForm.RSS.Item("DPurRecOTNo") + 1
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PU" Then
                                If Not MainForm.RSS.Item("LotNo") Is DBNull.Value Then LotNo = MainForm.RSS.Item("LotNo") + 1
                                If Not MainForm.RSS.Item("DPurRecPUNo") Is DBNull.Value Then RecIssNo = MainForm.RSS.Item("DPurRecPUNo") + 1
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PR" Then
                                If Not MainForm.RSS.Item("LotNo") Is DBNull.Value Then LotNo = MainForm.RSS.Item("LotNo") + 1
                                If Not MainForm.RSS.Item("DPurRecPRNo") Is DBNull.Value Then RecIssNo = MainForm.RSS.Item("DPurRecPRNo") + 1
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "SA" Then
                                If Not MainForm.RSS.Item("LotNo") Is DBNull.Value Then LotNo = MainForm.RSS.Item("LotNo") + 1
                                If Not MainForm.RSS.Item("DPurRecSANo") Is DBNull.Value Then RecIssNo = MainForm.RSS.Item("DPurRecSANo") + 1
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "RE" Then
                                If Not MainForm.RSS.Item("LotNo") Is DBNull.Value Then LotNo = MainForm.RSS.Item("LotNo") + 1
                                If Not MainForm.RSS.Item("DPurRecRENo") Is DBNull.Value Then RecIssNo = MainForm.RSS.Item("DPurRecRENo") + 1
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "AP" Then
                                If Not MainForm.RSS.Item("LotNo") Is DBNull.Value Then LotNo = MainForm.RSS.Item("LotNo") + 1
                                If Not MainForm.RSS.Item("DPurRecAPNo") Is DBNull.Value Then RecIssNo = MainForm.RSS.Item("DPurRecAPNo") + 1
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "BR" Then
                                If Not MainForm.RSS.Item("LotNo") Is DBNull.Value Then LotNo = MainForm.RSS.Item("LotNo") + 1
                                If Not MainForm.RSS.Item("DPurRecBRNo") Is DBNull.Value Then RecIssNo = MainForm.RSS.Item("DPurRecBRNo") + 1
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "MF" Then
                                If Not MainForm.RSS.Item("LotNo") Is DBNull.Value Then LotNo = MainForm.RSS.Item("LotNo") + 1
                                If Not MainForm.RSS.Item("DPurRecNo") Is DBNull.Value Then RecIssNo = MainForm.RSS.Item("DPurRecNo") + 1
                            Else
                                If Not MainForm.RSS.Item("LotNo") Is DBNull.Value Then LotNo = MainForm.RSS.Item("LotNo") + 1
                                If Not MainForm.RSS.Item("DPurRecNo") Is DBNull.Value Then RecIssNo = MainForm.RSS.Item("DPurRecNo") + 1
                            End If
                        Else
                            ' In this branch issues leave LotNo at its default. PR uses DPurRetNo,
                            ' and MF or an unlisted code uses DPurIssNo.
                            If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "OT" Then
                                If Not MainForm.RSS.Item("DPurIssOTNo") Is DBNull.Value Then RecIssNo = MainForm.RSS.Item("DPurIssOTNo") + 1
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PU" Then
                                If Not MainForm.RSS.Item("DPurIssPUNo") Is DBNull.Value Then RecIssNo = MainForm.RSS.Item("DPurIssPUNo") + 1
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PR" Then
                                If Not MainForm.RSS.Item("DPurRetNo") Is DBNull.Value Then RecIssNo = MainForm.RSS.Item("DPurRetNo") + 1
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "SA" Then
                                If Not MainForm.RSS.Item("DPurIssSANo") Is DBNull.Value Then RecIssNo = MainForm.RSS.Item("DPurIssSANo") + 1
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "RE" Then
                                If Not MainForm.RSS.Item("DPurIssRENo") Is DBNull.Value Then RecIssNo = MainForm.RSS.Item("DPurIssRENo") + 1
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "AP" Then
                                If Not MainForm.RSS.Item("DPurIssAPNo") Is DBNull.Value Then RecIssNo = MainForm.RSS.Item("DPurIssAPNo") + 1
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "BR" Then
                                If Not MainForm.RSS.Item("DPurIssBRNo") Is DBNull.Value Then RecIssNo = MainForm.RSS.Item("DPurIssBRNo") + 1
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "MF" Then
                                If Not MainForm.RSS.Item("DPurIssNo") Is DBNull.Value Then RecIssNo = MainForm.RSS.Item("DPurIssNo") + 1
                            Else
                                If Not MainForm.RSS.Item("DPurIssNo") Is DBNull.Value Then RecIssNo = MainForm.RSS.Item("DPurIssNo") + 1
                            End If
                        End If
                    Else
                        ' A receipt takes DPurRecNo + 1 and LotNo + 1, so DPurRecNo 41 and LotNo 7
                        ' give receipt 42 in lot 8. An issue keeps LotNo at its default of 1 and
                        ' takes DPurRetNo + 1 for PR or DPurIssNo + 1 for every other code.
                        If Trim(CboRecIss.Text) = "RECEIPT" Then
                            If Not MainForm.RSS.Item("LotNo") Is DBNull.Value Then LotNo = MainForm.RSS.Item("LotNo") + 1
                            If Not MainForm.RSS.Item("DPurRecNo") Is DBNull.Value Then RecIssNo = MainForm.RSS.Item("DPurRecNo") + 1
                        Else
                            If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PR" Then
                                If Not MainForm.RSS.Item("DPurRetNo") Is DBNull.Value Then RecIssNo = MainForm.RSS.Item("DPurRetNo") + 1
                            Else
                                If Not MainForm.RSS.Item("DPurIssNo") Is DBNull.Value Then RecIssNo = MainForm.RSS.Item("DPurIssNo") + 1
                            End If

                        End If
                    End If


                    ' RefNo is a single counter for all types and directions, so every save takes
                    ' the next RefNo, edits included. YearControl is only copied here, never
                    ' advanced.
                    If Not MainForm.RSS.Item("RefNo") Is DBNull.Value Then IRefNo = MainForm.RSS.Item("RefNo") + 1
                    YearCon = IIf(MainForm.RSS.Item("YearControl") & "" = "", "", MainForm.RSS.Item("YearControl"))

                End If
                ' The reader is closed before the next command runs on TranCon.
                If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()


                ' This one command carries every later write in the transaction. Parameters added
                ' to it stay attached for each CommandText that follows, so each name is added
                ' only once.
                MainForm.StrSqlT = New SqlCommand("select * from DPurchase", TranCon)
                MainForm.StrSqlT.Transaction = TRANS
                ' @DelReason is empty for a new entry and holds the edit reason otherwise.
                ' @InvoiceNo is the typed bill number, trimmed and in upper case.
                MainForm.StrSqlT.Parameters.AddWithValue("@DelReason", Trim(DelReason))
                MainForm.StrSqlT.Parameters.AddWithValue("@InvoiceNo", UCase(Trim(TxtBillNo.Text)))

                If EntMode = 2 Then '....EntMode = 2 ..EDIT..BEGIN..
                    ' An edit keeps the entry's receipt/issue number and its generated bill
                    ' number, so these replace the counter values just read. Only RefNo is new.
                    RecIssNo = ERecIssNo
                    StrBillno = EBillNo
                    LotNo = Val(ELotNo)
                    ' A stored LotNo of 0 is replaced by the new RefNo, so ELotNo 0 and IRefNo 120
                    ' give LotNo 120.
                    If LotNo = 0 Then LotNo = IRefNo

                    ' On an edit only RefNo is advanced in BControl. The receipt and issue
                    ' counters stay as they are, because the old number is reused.
                    MainForm.StrSqlT.CommandText = "Update Bcontrol set RefNo=" & IRefNo
                    MainForm.StrSqlT.ExecuteNonQuery()

                    ' The replaced rows are marked de='Y' with Edi='R' instead of being removed.
                    ' The match has no Flag condition, so both the Flag 'D' and the Flag 'P' rows
                    ' of the old entry are marked.
                    MainForm.StrSqlT.CommandText = "Update Dpurchase set Transfered='',DelReason=@DelReason,de='Y',Edi='R',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' " &
                                                          "where RecIssNo=" & Val(ERecIssNo) & " and RefNo=" & Val(ERefno) & " and YearControl ='" & Trim(EYearControl) & "' and BillNo='" & Trim(EBillNo) & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()

                    ' Outstanding rows are matched by RDate instead of by bill number, using
                    ' ERDate in the dd/MMM/yyyy form it was loaded in.
                    MainForm.StrSqlT.CommandText = "Update Outstanding set Transfered='',DelReason=@DelReason,de='Y',Edi='R',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' " &
                                                          "where RecIssNo=" & Val(ERecIssNo) & " and RefNo=" & Val(ERefno) & " and YearControl ='" & Trim(EYearControl) & "' and RDate='" & Trim(ERDate) & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()

                    ' MetalTrans rows of the old entry are marked the same way and are matched by
                    ' bill number.
                    MainForm.StrSqlT.CommandText = "Update MetalTrans set Transfered='',DelReason=@DelReason,de='Y',Edi='R',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' " &
                                          "where RecIssNo=" & Val(ERecIssNo) & " and RefNo=" & Val(ERefno) & " and YearControl ='" & Trim(EYearControl) & "' and BillNo='" & Trim(EBillNo) & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()

                    ' The old NonTaged and NonTagStone rows get the fixed reason 'EDIT' and the
                    ' staff code from lblusercode. The DPurchase, Outstanding and MetalTrans rows
                    ' above get the typed reason and UserCode instead.
                    MainForm.StrSqlT.CommandText = "Update " & StrEstimate & "NonTaged set Transfered='',DelReason='EDIT',de='Y',Edi='R',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmSKSUNMAIN.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'" &
                                          " where refno=" & Val(ERefno) & " and RecIssNo=" & Val(ERecIssNo) & " and YearControl='" & Trim(EYearControl) & "' and RDate='" & Trim(ERDate) & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()

                    MainForm.StrSqlT.CommandText = "Update " & StrEstimate & "NonTagStone set Transfered='',DelReason='EDIT',de='Y',Edi='R',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(frmSKSUNMAIN.lblusercode.Text) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'" &
                                          " where refno=" & Val(ERefno) & " and RecIssNo=" & Val(ERecIssNo) & " and YearControl='" & Trim(EYearControl) & "' and RDate='" & Trim(ERDate) & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()


                    ' Tagged stock and stones tied to the old entry are released by clearing
                    ' IDate. They match on IRefNo, IYearControl and IDate, with ERDate as the
                    ' date.
                    MainForm.StrSqlT.CommandText = "Update " & StrEstimate & "TagStone set Transfered='',DelReason=@DelReason,IDate=Null where Irefno=" & Val(ERefno) & " and RecIssNo=" & Val(ERecIssNo) & " and IYearControl='" & Trim(EYearControl) & "' and IDate='" & Trim(ERDate) & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()

                    MainForm.StrSqlT.CommandText = "Update " & StrEstimate & "Taged set Transfered='',DelReason=@DelReason,IDate=Null where Irefno=" & Val(ERefno) & " and RecIssNo=" & Val(ERecIssNo) & " and IYearControl='" & Trim(EYearControl) & "' and IDate='" & Trim(ERDate) & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    '.. EntMode = 2 ..EDIT..Ends..
                Else
                    ' The new bill number joins the trantype code, the cash counter code, the bill
                    ' date as ddMMyy, the server time as HHmmss and the branch number. For
                    ' example, PU, C1, 14:30:05 and branch 3 give "PUC1", then the six date
                    ' digits, then "1430053".
                    StrBillno = Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Format(DtpBillDate.Value, "ddMMyy") & DayBegin & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
                    ' settingMetal is False here as well, so the Else branch decides which
                    ' BControl columns store the new numbers.
                    If settingMetal = True Then
                        If Trim(CboRecIss.Text) = "RECEIPT" Then
                            If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "OT" Then
                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurRecOTNo=" & RecIssNo & ",RefNo=" & IRefNo & ",LotNo=" & LotNo
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PU" Then
                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurRecPUNo=" & RecIssNo & ",RefNo=" & IRefNo & ",LotNo=" & LotNo
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PR" Then
                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurRecPRNo=" & RecIssNo & ",RefNo=" & IRefNo & ",LotNo=" & LotNo
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "SA" Then
                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurRecSANo=" & RecIssNo & ",RefNo=" & IRefNo & ",LotNo=" & LotNo
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "RE" Then
                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurRecRENo=" & RecIssNo & ",RefNo=" & IRefNo & ",LotNo=" & LotNo
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "AP" Then
                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurRecAPNo=" & RecIssNo & ",RefNo=" & IRefNo & ",LotNo=" & LotNo
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "BR" Then
                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurRecBRNo=" & RecIssNo & ",RefNo=" & IRefNo & ",LotNo=" & LotNo
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "MF" Then
                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurRecNo=" & RecIssNo & ",RefNo=" & IRefNo & ",LotNo=" & LotNo
                            Else
                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurRecNo=" & RecIssNo & ",RefNo=" & IRefNo & ",LotNo=" & LotNo
                            End If
                        Else
                            If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "OT" Then
                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurIssOTNo=" & RecIssNo & ",RefNo=" & IRefNo
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PU" Then
                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurIssPUNo=" & RecIssNo & ",RefNo=" & IRefNo
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PR" Then
                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurRetNo=" & RecIssNo & ",RefNo=" & IRefNo
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "SA" Then
                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurIssSANo=" & RecIssNo & ",RefNo=" & IRefNo
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "RE" Then
                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurIssRENo=" & RecIssNo & ",RefNo=" & IRefNo
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "AP" Then
                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurIssAPNo=" & RecIssNo & ",RefNo=" & IRefNo
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "BR" Then
                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurIssBRNo=" & RecIssNo & ",RefNo=" & IRefNo
                            ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "MF" Then
                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurIssNo=" & RecIssNo & ",RefNo=" & IRefNo
                            Else
                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurIssNo=" & RecIssNo & ",RefNo=" & IRefNo
                            End If
                        End If
                    Else
                        ' The chosen numbers are written back together with Lok='Y', inside the
                        ' transaction. Receipts store DPurRecNo, RefNo and LotNo. Issues store
                        ' DPurRetNo for PR or DPurIssNo otherwise, plus RefNo, and leave LotNo
                        ' unchanged.
                        If Trim(CboRecIss.Text) = "RECEIPT" Then
                            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurRecNo=" & RecIssNo & ",RefNo=" & IRefNo & ",LotNo=" & LotNo
                        Else
                            If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PR" Then
                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurRetNo=" & RecIssNo & ",RefNo=" & IRefNo
                            Else
                                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',DPurIssNo=" & RecIssNo & ",RefNo=" & IRefNo
                            End If
                        End If
                    End If
                    MainForm.StrSqlT.ExecuteNonQuery()

                End If

                ' These are added after the edit/add split, so @BillNo carries the final bill
                ' number on both paths.
                MainForm.StrSqlT.Parameters.AddWithValue("@BillNo", Trim(StrBillno))
                MainForm.StrSqlT.Parameters.AddWithValue("@TaxType", UCase(Trim(CboTaxType.Text)))
                MainForm.StrSqlT.Parameters.AddWithValue("@TranType", Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)))
                MainForm.StrSqlT.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)))
                ' These are placeholders for the per-line values. Each loop pass sets their Value
                ' before it builds its INSERT.
                MainForm.StrSqlT.Parameters.AddWithValue("@Metal", "")
                MainForm.StrSqlT.Parameters.AddWithValue("@MetalType", "")
                MainForm.StrSqlT.Parameters.AddWithValue("@Categorycode", "")

                OutStAmt = 0
                ' First pass: one party-side DPurchase row per grid line, with Flag 'D', CusCode
                ' set to the party, and RecIss 'R' for a receipt or 'I' for an issue. The column
                ' list and the value list are built side by side, so any new column must go into
                ' both at the same position.
                For i = 1 To .Rows.Count - 1
                    MainForm.StrSqlT.Parameters("@Metal").Value = Trim((Msf.Item(i, 12) & ""))
                    MainForm.StrSqlT.Parameters("@MetalType").Value = Trim((Msf.Item(i, 13) & ""))
                    MainForm.StrSqlT.Parameters("@Categorycode").Value = Trim((Msf.Item(i, 11) & ""))
                    StrColumn = "CusCode,"
                    ' The party code is the number after the backtick in CmbParty, so "NAME`15"
                    ' gives 15.
                    StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "@BillNo,"

                    StrColumn = StrColumn & "InvDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "InvoiceNo,"
                    StrInsert = StrInsert & "@InvoiceNo,"

                    StrColumn = StrColumn & "TaxType,"
                    StrInsert = StrInsert & "@TaxType,"

                    StrColumn = StrColumn & "Bullion,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "ProCode,"
                    StrInsert = StrInsert & Val((Msf.Item(i, 2)) & "") & ","

                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & Val((Msf.Item(i, 4)) & "") & ","

                    StrColumn = StrColumn & "StyleCode,"
                    StrInsert = StrInsert & Val((Msf.Item(i, 6)) & "") & ","

                    StrColumn = StrColumn & "SizeCode,"
                    StrInsert = StrInsert & Val((Msf.Item(i, 8)) & "") & ","

                    StrColumn = StrColumn & "Purity,"
                    StrInsert = StrInsert & "100,"

                    StrColumn = StrColumn & "Pieces,"
                    ' Pieces is written with three decimals like the weights, so 4 becomes 4.000.
                    StrInsert = StrInsert & Format(Val((Msf.Item(i, 9)) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & Format(Val((Msf.Item(i, 10)) & ""), "0.000") & ","

                    ' No purity or less-weight handling is applied here: pure weight and net
                    ' weight equal the gross weight, Purity is fixed at 100, and every amount is
                    ' 0.
                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & Format(Val((Msf.Item(i, 10)) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "MakCharge,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Others,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Amount,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "TotalAmt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Wastage,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Alloy,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "DealerTagID,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & Format(Val((Msf.Item(i, 10)) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Hallmark,"
                    StrInsert = StrInsert & "0,"

                    ' IntLineSet keeps the grid row number. MsfView_KeyDown orders by it when it
                    ' rebuilds the lines for an edit.
                    StrColumn = StrColumn & "IntLineSet,"
                    StrInsert = StrInsert & i & ","

                    StrColumn = StrColumn & "TranType,"
                    StrInsert = StrInsert & "@TranType,"

                    StrColumn = StrColumn & "McFix,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "McGm,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "McPcs,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "McPer,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "HmFix,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "HmGm,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "HmPcs,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "HmPer,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "WasFix,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "WasGm,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "WasPcs,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "WasPer,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "StoneAmt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "DiamondAmt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "TaxPer,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "TcsPer,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "TdsPer,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Metal,"
                    StrInsert = StrInsert & "@Metal,"

                    StrColumn = StrColumn & "StoneTax,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "DiamondTax,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "DiaWt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "DiaWtCt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "DiaWtGm,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "StnWt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "StnWtCt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "StnWtGm,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "OthRemarks,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "ThreadWeight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "StonePcs,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "DiamondPcs,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "ProductPurity,"
                    StrInsert = StrInsert & "100,"

                    StrColumn = StrColumn & "MetalType,"
                    StrInsert = StrInsert & "@MetalType,"

                    StrColumn = StrColumn & "Categorycode,"
                    StrInsert = StrInsert & "@Categorycode,"

                    StrColumn = StrColumn & "PurchaseCode,"
                    StrInsert = StrInsert & Val((Msf.Item(i, 14) & "")) & ","

                    StrColumn = StrColumn & "PTaxCode,"
                    StrInsert = StrInsert & Val((Msf.Item(i, 15) & "")) & ","

                    StrColumn = StrColumn & "Tax,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Tcs,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Tds,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Flag,"
                    StrInsert = StrInsert & "'D',"

                    StrColumn = StrColumn & "ConvertString,"
                    StrInsert = StrInsert & "'WC',"

                    StrColumn = StrColumn & "pcg,"
                    StrInsert = StrInsert & "'G',"

                    StrColumn = StrColumn & "Node_ID,"
                    StrInsert = StrInsert & "'" & Trim(Node_ID) & "',"

                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "@CashCounterCode,"

                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & IRefNo & ","

                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & RecIssNo & ","

                    StrColumn = StrColumn & "YearControl,"
                    ' YearCon is the BControl YearControl read inside the transaction, or empty if
                    ' that was NULL.
                    StrInsert = StrInsert & "'" & YearCon & "',"

                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "IssBranch,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & Val(frmSKSUNMAIN.lblusercode.Text) & ","

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    ' edi is 'Y' on rows written by an edit and 'N' on a new entry.
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & IIf(EntMode = 2, "'Y',", "'N',")

                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "Projectcode,"
                    StrInsert = StrInsert & "4,"

                    StrColumn = StrColumn & "Gri7,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "Gri13,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "Gri18,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "Gri34,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "Gri35,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "Gri42,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "Gri43,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "Gri59,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'DEAPURCHASE',"

                    StrColumn = StrColumn & "LotNo,"
                    StrInsert = StrInsert & LotNo & ","

                    ' RecIss is the last column, so no trailing comma follows it in either list.
                    StrColumn = StrColumn & "RecIss"
                    If Trim(CboRecIss.Text) = "RECEIPT" Then
                        StrInsert = StrInsert & "'R'"
                    Else
                        StrInsert = StrInsert & "'I'"
                    End If
                    MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"
                    ' Each line is inserted separately. Any failure jumps to ERR1, and the whole
                    ' transaction, earlier lines included, is rolled back whichever answer the
                    ' user gives.
                    MainForm.StrSqlT.ExecuteNonQuery()


                Next i

                ' Second pass: one matching Flag 'P' row per line on the purchase account. CusCode
                ' is the line's PurchaseCode from column 14, AgainstCusCode is the party, and
                ' RecIss is the opposite of the first pass. A receipt of 3 lines therefore writes
                ' 3 'R' rows for the party and 3 'I' rows for the purchase accounts. The edit load
                ' in MsfView_KeyDown reads only Flag 'D' rows, so these rows are always rebuilt
                ' from the grid.
                For i = 1 To .Rows.Count - 1
                    MainForm.StrSqlT.Parameters("@Metal").Value = Trim((Msf.Item(i, 12) & ""))
                    MainForm.StrSqlT.Parameters("@MetalType").Value = Trim((Msf.Item(i, 13) & ""))
                    MainForm.StrSqlT.Parameters("@Categorycode").Value = Trim((Msf.Item(i, 11) & ""))
                    StrColumn = "CusCode,"
                    StrInsert = Val((Msf.Item(i, 14)) & "") & ","

                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "AgainstCusCode,"
                    StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "BillDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "@BillNo,"

                    StrColumn = StrColumn & "InvDate,"
                    StrInsert = StrInsert & "'" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "InvoiceNo,"
                    StrInsert = StrInsert & "@InvoiceNo,"

                    StrColumn = StrColumn & "TaxType,"
                    StrInsert = StrInsert & "@TaxType,"

                    StrColumn = StrColumn & "Bullion,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "ProCode,"
                    StrInsert = StrInsert & Val((Msf.Item(i, 2)) & "") & ","

                    StrColumn = StrColumn & "SubCode,"
                    StrInsert = StrInsert & Val((Msf.Item(i, 4)) & "") & ","

                    StrColumn = StrColumn & "StyleCode,"
                    StrInsert = StrInsert & Val((Msf.Item(i, 6)) & "") & ","

                    StrColumn = StrColumn & "SizeCode,"
                    StrInsert = StrInsert & Val((Msf.Item(i, 8)) & "") & ","

                    StrColumn = StrColumn & "Purity,"
                    StrInsert = StrInsert & "100,"

                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & Format(Val((Msf.Item(i, 9)) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Weight,"   'Actual Weight
                    StrInsert = StrInsert & Format(Val((Msf.Item(i, 10)) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Wastage,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Alloy,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "DealerTagID,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & Format(Val((Msf.Item(i, 10)) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Hallmark,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "IntLineSet,"
                    StrInsert = StrInsert & i & ","

                    StrColumn = StrColumn & "TranType,"
                    StrInsert = StrInsert & "@TranType,"

                    StrColumn = StrColumn & "McFix,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "McGm,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "McPcs,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "McPer,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "HmFix,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "HmGm,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "HmPcs,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "HmPer,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "WasFix,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "WasGm,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "WasPcs,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "WasPer,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "StoneAmt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "DiamondAmt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "TaxPer,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "TcsPer,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "TdsPer,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Metal,"
                    StrInsert = StrInsert & "@Metal,"

                    StrColumn = StrColumn & "StoneTax,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "DiamondTax,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "DiaWt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "DiaWtCt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "DiaWtGm,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "StnWt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "StnWtCt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "StnWtGm,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "OthRemarks,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "ThreadWeight,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "StonePcs,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "DiamondPcs,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "ProductPurity,"
                    StrInsert = StrInsert & "100,"

                    StrColumn = StrColumn & "MetalType,"
                    StrInsert = StrInsert & "@MetalType,"

                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & Format(Val((Msf.Item(i, 10)) & ""), "0.000") & ","

                    StrColumn = StrColumn & "Rate,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "MakCharge,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Others,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Amount,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "TotalAmt,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Categorycode,"
                    StrInsert = StrInsert & "@Categorycode,"

                    StrColumn = StrColumn & "PurchaseCode,"
                    StrInsert = StrInsert & Val((Msf.Item(i, 14) & "")) & ","

                    StrColumn = StrColumn & "PTaxCode,"
                    StrInsert = StrInsert & Val((Msf.Item(i, 15) & "")) & ","

                    StrColumn = StrColumn & "Tax,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Tcs,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Tds,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "Flag,"
                    StrInsert = StrInsert & "'P',"

                    StrColumn = StrColumn & "ConvertString,"
                    StrInsert = StrInsert & "'WC',"

                    StrColumn = StrColumn & "pcg,"
                    StrInsert = StrInsert & "'G',"

                    StrColumn = StrColumn & "Node_ID,"
                    StrInsert = StrInsert & "'" & Trim(Node_ID) & "',"

                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "@CashCounterCode,"

                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & IRefNo & ","

                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & RecIssNo & ","

                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & YearCon & "',"

                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                    StrColumn = StrColumn & "IssBranch,"
                    StrInsert = StrInsert & "0,"

                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & Val(frmSKSUNMAIN.lblusercode.Text) & ","

                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & IIf(EntMode = 2, "'Y',", "'N',")

                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'N',"

                    StrColumn = StrColumn & "Projectcode,"
                    StrInsert = StrInsert & "4,"

                    ' AdjFlag 'R' and CreditDays 0 are written only on the purchase-account rows.
                    StrColumn = StrColumn & "AdjFlag,"
                    StrInsert = StrInsert & "'R',"

                    StrColumn = StrColumn & "Gri7,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "Gri13,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "Gri18,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "Gri34,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "Gri35,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "Gri42,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "Gri43,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "Gri59,"
                    StrInsert = StrInsert & "'',"

                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'DEAPURCHASE',"

                    StrColumn = StrColumn & "LotNo,"
                    StrInsert = StrInsert & LotNo & ","

                    StrColumn = StrColumn & "CreditDays,"
                    StrInsert = StrInsert & "0,"

                    ' The direction is reversed here: RECEIPT writes 'I', and any other choice
                    ' writes 'R'.
                    StrColumn = StrColumn & "RecIss"
                    If Trim(CboRecIss.Text) = "RECEIPT" Then
                        StrInsert = StrInsert & "'I'"
                    Else
                        StrInsert = StrInsert & "'R'"
                    End If
                    MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()
                Next i
            End With
            ' The party's outstanding row, which the edit above and the delete mark deleted.
            SaveDealerOutstanding(MainForm.StrSqlT, "DEAPURCHASE", Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), IIf(Trim(CboRecIss.Text) = "RECEIPT", "R", "I"), Msf, IRefNo, RecIssNo, YearCon, StrBillno, TxtBillNo.Text,
                                  DtpTranDate.Value, DtpBillDate.Value, Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)), IIf(EntMode = 2, "Y", "N"))


            ' Only receipts update the party's LastEntryDate. It joins the transaction date with
            ' the current clock time as hh:mm tt, so the picked day is followed by something like
            ' "02:30 PM".
            If Trim(CboRecIss.Text) = "RECEIPT" Then
                MainForm.StrSqlT.CommandText = "UpDate " & MAINDB & ".Dbo.Customer set Transfered='',LastEntryDate='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & " " & Now.ToString("hh:mm tt") & "'" & _
                                      " where CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                MainForm.StrSqlT.ExecuteNonQuery()
            End If

            ' Third pass: lines whose sub-product is not tagged also enter NonTaged stock. A line
            ' is skipped when its SubCode is 0, its sub-product is marked Taged='Y', or no
            ' sub-product is found.
            With Msf
                For i = 1 To .Rows.Count - 1
                    If Val((Msf.Item(i, 4)) & "") = 0 Then Continue For

                    ' This lookup runs on MainCon through SKDATA, not on the transaction's
                    ' command.
                    rsBank = SKDATA("Select * from " & MAINDB & ".Dbo.SubProduct where Subcode=" & Val((Msf.Item(i, 4)) & "") & " and isnull(Taged,'')<>'Y'", MainCon)
                    If rsBank.Read = True Then
                        StrColumn = "Rdate,"
                        StrInsert = "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "GrsWeight,"
                        StrInsert = StrInsert & Format(Val((Msf.Item(i, 10)) & ""), "0.000") & ","

                        StrColumn = StrColumn & "NetWeight,"
                        StrInsert = StrInsert & Format(Val((Msf.Item(i, 10)) & ""), "0.000") & ","

                        StrColumn = StrColumn & "LessWeight,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "Pieces,"
                        StrInsert = StrInsert & Format(Val((Msf.Item(i, 9)) & ""), "0.000") & ","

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

                        ' TagNo and TagId both take the SubCode, so SubCode 27 gives TagNo 27 and
                        ' TagId '27'.
                        StrColumn = StrColumn & "TagNo,"
                        StrInsert = StrInsert & Val((Msf.Item(i, 4)) & "") & ","

                        StrColumn = StrColumn & "TagId,"
                        StrInsert = StrInsert & "'" & Val((Msf.Item(i, 4)) & "") & "',"
                        StrColumn = StrColumn & "Wastage,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "Makcharge,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "HM,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "ProCode,"
                        StrInsert = StrInsert & Val((Msf.Item(i, 2)) & "") & ","

                        StrColumn = StrColumn & "SubCode,"
                        StrInsert = StrInsert & Val((Msf.Item(i, 4)) & "") & ","

                        StrColumn = StrColumn & "StyleCode,"
                        StrInsert = StrInsert & Val((Msf.Item(i, 6)) & "") & ","

                        StrColumn = StrColumn & "SizeCode,"
                        StrInsert = StrInsert & Val((Msf.Item(i, 8)) & "") & ","

                        StrColumn = StrColumn & "Node_Id,"
                        StrInsert = StrInsert & "'" & Node_ID & "',"

                        ' StoneLine keeps the grid row number of the line.
                        StrColumn = StrColumn & "StoneLine,"
                        StrInsert = StrInsert & i & ","

                        StrColumn = StrColumn & "RateId,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "TagType,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "StoneWt,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "diamondWt,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "diaWt,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "diaWtCt,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "diaWtGm,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "StnWt,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "StnWtCt,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "StnWtGm,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "DealerTagID,"
                        StrInsert = StrInsert & "'',"

                        StrColumn = StrColumn & "DiamondPcs,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "StonePcs,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "Maker,"
                        StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","

                        StrColumn = StrColumn & "Certificate,"
                        StrInsert = StrInsert & "'N',"

                        StrColumn = StrColumn & "PurRate,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "SalesMan,"
                        StrInsert = StrInsert & Val(frmSKSUNMAIN.lblusercode.Text) & ","

                        StrColumn = StrColumn & "upStaff,"
                        StrInsert = StrInsert & Val(frmSKSUNMAIN.lblusercode.Text) & ","

                        StrColumn = StrColumn & "updated,"
                        StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                        StrColumn = StrColumn & "uptime,"
                        StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                        StrColumn = StrColumn & "edi,"
                        StrInsert = StrInsert & "'N',"

                        StrColumn = StrColumn & "de,"
                        StrInsert = StrInsert & "'N',"

                        StrColumn = StrColumn & "StoneAmt,"
                        StrInsert = StrInsert & "0,"

                        StrColumn = StrColumn & "DiamondAmt,"
                        StrInsert = StrInsert & "0,"

                        ' Every NonTaged row written here has RecIss 'R', whether the entry is a
                        ' receipt or an issue.
                        StrColumn = StrColumn & "RecIss,"
                        StrInsert = StrInsert & "'R',"

                        StrColumn = StrColumn & "Remarks,"
                        StrInsert = StrInsert & "'DEAPURCHASE',"

                        StrColumn = StrColumn & "CashCounterCode,"
                        StrInsert = StrInsert & "@CashCounterCode,"

                        StrColumn = StrColumn & "Branch,"
                        StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","

                        StrColumn = StrColumn & "ProjectCode,"
                        StrInsert = StrInsert & "4,"

                        StrColumn = StrColumn & "RefNo,"
                        StrInsert = StrInsert & IRefNo & ","

                        StrColumn = StrColumn & "TCusCode,"
                        StrInsert = StrInsert & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","

                        StrColumn = StrColumn & "RecIssNo,"
                        StrInsert = StrInsert & RecIssNo & ","

                        StrColumn = StrColumn & "BillNo,"
                        StrInsert = StrInsert & "@BillNo,"

                        ' Release stores the trimmed TimeCaption text.
                        StrColumn = StrColumn & "Release,"
                        StrInsert = StrInsert & "'" & Trim(TimeCaption) & "',"

                        StrColumn = StrColumn & "EntryPoint,"
                        StrInsert = StrInsert & "'DEAPURCHASE',"

                        StrColumn = StrColumn & "YearControl"
                        StrInsert = StrInsert & "'" & Trim(YearCon) & "'"

                        ' StrEstimate is put in front of the table name, as in the other NonTaged
                        ' writes.
                        MainForm.StrSqlT.CommandText = "insert into " & StrEstimate & "NonTaged(" & StrColumn & ") values (" & StrInsert & ")"
                        MainForm.StrSqlT.ExecuteNonQuery()
                    End If
                Next i
            End With

            ' Lok goes back to 'N' as the last write of the transaction. A rollback instead
            ' restores whatever Lok held before this save.
            MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
            MainForm.StrSqlT.ExecuteNonQuery()

' ERR1 is reached both on error and by falling through after the last write. An empty
' Err.Description is the only sign of success.
ERR1:
            If Trim(Err.Description) <> "" Then
                ' Yes rolls back only if the transaction has begun, then resumes at ReTry, which
                ' repeats the whole save with fresh counters. No rolls back and leaves the form as
                ' it is, with nothing saved.
                If MsgBox(Err.Description & "Are You Continue", vbYesNo) = vbYes Then
                    If Cnt = 1 Then TRANS.Rollback()
                    Err.Description = ""
                    Resume ReTry
                Else
                    If Cnt = 1 Then TRANS.Rollback()

                    Err.Description = ""
                End If
            Else
                ' The commit makes the new lines, the soft-deleted old rows of an edit and the
                ' BControl counters permanent together.
                TRANS.Commit()
                If Trim(CboRecIss.Text) = "RECEIPT" Then
                    ' The number shown is RecIssNo: the new counter value for a new entry, or the
                    ' kept ERecIssNo for an edit.
                    MsgBox("Receipt No : " & RecIssNo, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "R.Mohan")
                Else
                    MsgBox("Issue No : " & RecIssNo, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "R.Mohan")
                End If

                ' Print.txt in SKCurDir is overwritten on every successful save. Each label is
                ' padded to 12 characters, such as "RefNo" plus 7 spaces or "YearControl" plus 1,
                ' so every colon falls in column 13.
                FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(IRefNo))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(RecIssNo))
                If Trim(CboRecIss.Text) = "RECEIPT" Then
                    PrintLine(1, "BillType" & Space(4) & ":" & "R")
                Else
                    PrintLine(1, "BillType" & Space(4) & ":" & "I")
                End If
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(YearCon))
                ' The BillDate line is taken from DtpTranDate, the transaction date picker.
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))

                FileClose(1)
                ' The form is cleared and reset for a new entry only after a commit. After a
                ' rollback the entered data stays on screen.
                Cls()
                cmdAdd.Focus()
                cmdAdd_Click(cmdAdd, SKClick)
            End If

        Else
            ' This runs when the user answers No or when EntMode was neither 1 nor 2. Nothing has
            ' been written at that point.
            MsgBox("No Record Save")
        End If
    End Sub

End Class
