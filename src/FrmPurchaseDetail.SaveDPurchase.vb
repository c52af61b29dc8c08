' Records the current row of the purchase report as a branch transfer. It resolves the product,
' category and purchase account from the row's metal, runs date and password checks, then writes
' an issue row and a matching receipt row to DPurchase inside one transaction. The next issue and
' reference numbers come from BControl and are written back in the same transaction. The party,
' destination branch and transfer company code are the values the G key handler on MsfReport fills
' in. After a commit, the voucher keys are written to Print.txt in the fixed order that RecPrint1
' reads, and RecPrint1 can then print the voucher.
Imports System.Data.SqlClient
Partial Public Class FrmPurchaseDetail
    Inherits Form

    ''' <summary>
    ''' Only the current row of MsfReport is used, through its Metal, Pieces, Weight and Amounts
    ''' cells. Every other value comes from the form's combos and date pickers or from parameter and
    ''' master tables.
    ''' </summary>
    Private Sub SaveDPurchase()
        Dim CshCode As Double
        Dim Flag As Boolean
        Dim I As Integer
        Dim StockLotNo As Double
        Dim PurCode As Double
        Dim PTaxCode As Double
        Dim ProCode As Integer
        Dim MetalType As String
        Dim CatCode As String
        Dim Metal As String
        Dim Remarks As String
        Dim CS As Integer
        Dim DI As SqlDataReader
        Dim STRADD As String
        Dim EditReason As String
        Dim I1 As Integer

        ' PurCode and PTaxCode stay 0 unless the category row supplies them. A zero PurCode stops
        ' the save further down.
        PurCode = 0
        PTaxCode = 0
        I1 = 0
        Dim RecIss As Long
        Dim refno As Double
        Dim cyear As String
        Dim RSS As SqlDataReader
        Dim transcash As String

        CS = 0
        ProCode = 0
        CatCode = ""
        Remarks = ""
        Metal = ""
        MetalType = ""
        transcash = ""
        EditReason = ""
        Dim REFCHK As Boolean = False

        ' The report's date range becomes the Remarks text of both rows, in the form dd/MMM/yyyy
        ' To dd/MMM/yyyy.
        Remarks = Format(DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MMM/yyyy")
        ' The cash-counter list is reloaded for this node every time. The save goes on only when
        ' exactly one active counter exists, so zero counters and several counters both stop here
        ' with the same message.
        CboCashCounterEntry = FillComboBox(CboCashCounterEntry, "select CashCounter Name,CashcounterCode Code from cashcounter with (nolock) where isnull(Active,'')<>'N' and node_id='" & Trim(Node_ID) & "'", MainCon, "")
        If CboCashCounterEntry.Items.Count = 1 Then
            CboCashCounterEntry.Text = CboCashCounterEntry.Items.Item(0)
        Else
            MsgBox("Multy Cash Counter Exitst")
            Exit Sub
        End If

        ' The grid's metal name picks a one-letter metal code and the parameter that holds the
        ' sub-product used for the transfer. Any name other than the five listed falls to O and
        ' the others parameter.
        If UCase(Trim(MsfReport.Item(MsfReport.Row, "Metal") & "")) = "GOLD" Then
            Metal = "G"
            CS = Val(SKPARAMCONTROL("WOGOLDSUBCODE", "ParamLong"))
        ElseIf UCase(Trim(MsfReport.Item(MsfReport.Row, "Metal") & "")) = "SILVER" Then
            Metal = "S"
            CS = Val(SKPARAMCONTROL("WOSILVERSUBCODE", "ParamLong"))
        ElseIf UCase(Trim(MsfReport.Item(MsfReport.Row, "Metal") & "")) = "PLATINUM" Then
            Metal = "P"
            CS = Val(SKPARAMCONTROL("WOPLATINUMSUBCODE", "ParamLong"))
        ElseIf UCase(Trim(MsfReport.Item(MsfReport.Row, "Metal") & "")) = "DIAMOND" Then
            Metal = "D"
            CS = Val(SKPARAMCONTROL("WODIAMONDSUBCODE", "ParamLong"))
        ElseIf UCase(Trim(MsfReport.Item(MsfReport.Row, "Metal") & "")) = "STONE" Then
            Metal = "T"
            CS = Val(SKPARAMCONTROL("WOSTONESUBCODE", "ParamLong"))
        Else
            Metal = "O"
            CS = Val(SKPARAMCONTROL("WOOTHERSSUBCODE", "ParamLong"))
        End If
        ' A missing or non-numeric parameter gives Val 0 and stops the save here.
        If Val(CS) <= 0 Then
            MsgBox("Invalid SubCode")
            Exit Sub
        End If

        ' The sub-product must be active. Its ProCode leads to the product, and the product leads
        ' to the category.
        DI = SKDATA("select * from SubProduct with (nolock) where isnull(active,'')<>'N' and subcode=" & Val(CS) & "", MainCon)
        If DI.Read Then
            ProCode = Val(DI.Item("ProCode") & "")
            RSS = SKDATA("SELECT * FROM Product with (nolock) where Procode=" & Val(ProCode) & "", MainCon)
            If RSS.Read Then
                ' Non-null product values replace the defaults, so the product's own metal
                ' overrides the letter chosen from the grid name.
                If Not RSS.Item("Category") Is DBNull.Value Then CatCode = RSS.Item("Category")
                If Not RSS.Item("metal") Is DBNull.Value Then Metal = RSS.Item("metal")
                If Not RSS.Item("metaltype") Is DBNull.Value Then MetalType = RSS.Item("metaltype")
            End If
            If Trim(CatCode) <> "" Then
                ' The category supplies the purchase account (PurchaseCode) and the purchase tax
                ' account (PurTaxCode) that both rows carry.
                RSS = SKDATA("SELECT * FROM Category with (nolock) where Categorycode='" & Trim(CatCode) & "'", MainCon)
                If RSS.Read Then
                    If Not RSS.Item("PurchaseCode") Is DBNull.Value Then PurCode = RSS.Item("PurchaseCode")
                    If Not RSS.Item("PurTaxCode") Is DBNull.Value Then PTaxCode = RSS.Item("PurTaxCode")

                End If
            End If
            ' PurCode stays 0 when the product has no category, the category row is missing, or it
            ' has no purchase code, and in each case the save stops.
            If Val(PurCode) = 0 Then
                MsgBox("Please Purchase Code Create and Fix This Category " & RSS.Item("categoryname"))
                Exit Sub
            End If
        Else
            MsgBox("SubProduct Name Invalid")
            Exit Sub
        End If
        If UCase(Trim(SKPARAMCONTROL("TRANTYPEWISEBILLNO", "PARAMTEXT"))) = "Y" Then REFCHK = True

        STRADD = ""

        ' EntMode is fixed at 1 here, which selects the new-entry path: a save prompt, fresh issue
        ' and reference numbers, and edi N on both rows.
        EntMode = 1
        ' The cash-counter code is the text after the backtick in the chosen item. A blank code
        ' stops the save.
        If Trim(Mid(CboCashCounterEntry.Text, InStr(Trim(CboCashCounterEntry.Text), "`") + 1)) = "" Then
            MsgBox("Invalid CashCounter")
            Exit Sub
        End If

        ' The transfer date may not be later than the session date. An earlier date is accepted as
        ' it is, except for the listed company codes, which must enter the supervisor password.
        If DtpTranDate.Value > DateSessionDate Then
            MsgBox("Not Accept Future Date ")
            DtpTranDate.Focus()
            Exit Sub
        ElseIf DtpTranDate.Value < DateSessionDate And EntMode <> 2 Then

            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or
               UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then

                MsgMessage = "Enter the Password for Previous Date"
                MsgTitle = "S.Solsatro"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                ' FrmMsgBox leaves the typed text in MsgReturn. It is trimmed and compared
                ' case-insensitively with the parameter value.
                FrmMsgBox.ShowDialog()
                ' The mask is removed after the dialog closes so that later uses of the shared
                ' message form show plain text.
                FrmMsgBox.TxtInput.PasswordChar = Nothing
                If Not UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("SUPERVISORPASSWORD", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            End If
        End If

        Dim NSTRDATE As String = ""
        ' The server clock is read through MainCon. A failed read aborts before the transaction
        ' starts, so nothing has been written yet.
        DI = SKDATA("Select GetDate() ServerDates from Code", MainCon)
        If DI.Read Then
            NSTRDATE = Format(DI.Item("ServerDates"), "HHmmss")
        Else
            MsgBox("Generate Error Kindly ReTry")
            Exit Sub
        End If
        DI.Close()

        If EntMode = 0 Then EntMode = 1
        Flag = False

        ' The cash account code must be set in the parameters, or the save stops.
        CshCode = Val(SKPARAMCONTROL("CASHCODE", "PARAMLONG"))
        If Val(CshCode) = 0 Then MsgBox("Please Fill ParamControl Set Cash Account Code") : Exit Sub
        ' In edit mode, an earlier date needs the previous-date password and any other date needs
        ' the supervisor password. Both checks apply only to the listed company codes.
        If EntMode = 2 Then
            If DtpTranDate.Value < DateSessionDate Then
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or
               UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then

                    MsgMessage = "Enter the Password for Previous Date"
                    MsgTitle = "S.Solsatro"
                    FrmMsgBox.TxtInput.PasswordChar = "*"
                    FrmMsgBox.TxtInput.Text = ""
                    MsgShow = "3"
                    FrmMsgBox.ShowDialog()
                    FrmMsgBox.TxtInput.PasswordChar = Nothing
                    If Not UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("PREVDATEPASSWORD", "PARAMTEXT")) Then
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                End If
            Else
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or
              UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then

                    MsgMessage = "Enter the Password for Edit"
                    MsgTitle = "S.Solsatro"
                    FrmMsgBox.TxtInput.PasswordChar = "*"
                    FrmMsgBox.TxtInput.Text = ""
                    MsgShow = "3"
                    FrmMsgBox.ShowDialog()
                    FrmMsgBox.TxtInput.PasswordChar = Nothing
                    If Not UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("SUPERVISORPASSWORD", "PARAMTEXT")) Then
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' The MsgBox result is kept as text and compared with vbYes, so only Yes goes on. No ends
        ' with the No Record Save message.
        If EntMode = 1 Then STRADD = MsgBox("Do You Want Save", vbQuestion + vbYesNo, "S.SOLSATRO")
        If EntMode = 2 Then STRADD = MsgBox("Do You Want Edit", vbQuestion + vbYesNo + vbCritical, "S.SOLSATRO")
        If STRADD = vbYes Then
            If EntMode = 2 Then
                ' An edit reason shorter than five characters after trimming is refused.
                EditReason = InputBox("Enter the Edit Reason")
                If Len(Trim(EditReason)) < 5 Then
                    MsgBox("Invalid Edit Reason")
                    Exit Sub
                End If
            End If
            ' From here, any runtime error jumps to L1, which chooses between retry and rollback.
            ' Normal completion also falls through into L1 with an empty Err.Description, and that
            ' path leads to the commit.
            On Error GoTo L1
Po1:
            I = 0
            MainForm.RSS = SKDATA("Select * from DPurchase where 1=2", TranCon)
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()
            MainForm.StrSql = New SqlCommand("Select * from DPurchase where 1=2", TranCon)
            ' State is nonzero when the connection is open, so TranCon is closed here and reopened
            ' below. The 1=2 queries return no rows, and TranCon is left freshly open before
            ' BeginTransaction.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSqlT = New SqlCommand("select * from DPurchase with (nolock) where 1=2", TranCon)
            If MainForm.StrSqlT.Connection.State Then MainForm.StrSqlT.Connection.Close()
            MainForm.StrSqlT.Connection.Open()
            MainForm.StrSqlT.ExecuteNonQuery()

            ' The BControl update and both DPurchase inserts below run under TRANS. The BControl
            ' read goes through MainCon and is not part of the transaction.
            TRANS = TranCon.BeginTransaction
            I = 1
            ' The select runs twice, once by ExecuteNonQuery and once by ExecuteReader. Only the
            ' reader's first row is used.
            MainForm.StrSql = New SqlCommand("Select GetDate() ServerDates,* from " & TRANDB & ".Dbo.BControl", MainCon)
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' These defaults apply when BControl has no row or null counters: issue number 1,
            ' reference 1 and an empty year code.
            RecIss = 1
            refno = 1
            cyear = ""

            StockLotNo = 1

            If MainForm.RSS.Read Then
                NSTRDATE = Format(MainForm.RSS.Item("ServerDates"), "HHmmss")
                ' The next numbers are one past the stored ones. A stored BranchIssueNo of 41 and
                ' RefNo of 56 give issue 42 and reference 57.
                If Not MainForm.RSS.Item("BranchIssueNo") Is DBNull.Value Then RecIss = MainForm.RSS.Item("BranchIssueNo") + 1
                If Not MainForm.RSS.Item("RefNo") Is DBNull.Value Then refno = MainForm.RSS.Item("RefNo") + 1
                cyear = IIf(MainForm.RSS.Item("YearControl") & "" = "", "", MainForm.RSS.Item("YearControl"))
            End If
            If MainForm.RSS.IsClosed = False Then MainForm.RSS.Close()

            ' One command object carries the BControl update and both inserts, so its transaction
            ' and parameters are set once.
            MainForm.StrSqlT = New SqlCommand("select * from DPurchase", TranCon)
            MainForm.StrSqlT.Transaction = TRANS
            If EntMode = 2 Then
            Else
                ' The bill number joins BI, the cash-counter code, the issue number, a dash, the
                ' year code and the default branch. With counter 2, issue 42, year code A and
                ' branch 3 it is BI242-A3.
                transcash = "BI" & Trim(Mid(CboCashCounterEntry.Text, InStr(Trim(CboCashCounterEntry.Text), "`") + 1)) & Val(RecIss) & "-" & cyear & Val(DefaultBranch)
                ' The update has no WHERE clause, so every BControl row gets Lok Y and the new
                ' numbers. Because it runs under TRANS, a rollback restores the old counters.
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',BranchIssueNo=" & RecIss & ",RefNo=" & refno
                MainForm.StrSqlT.ExecuteNonQuery()
            End If

            With MsfReport

                ' Column names and values are appended in matching pairs. Adding, removing or
                ' moving a column means changing both strings at the same place, or values land in
                ' the wrong columns.
                StrColumn = "CusCode,"
                ' The issue row is booked to the party from CmbParty against the purchase account.
                ' The receipt row further down swaps these two codes.
                StrInsert = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & "" & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "AgainstCusCode,"
                StrInsert = StrInsert & "" & Val(PurCode) & ","

                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "" & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "BillNo,"
                ' BillNo, InvoiceNo, TaxType and CashCounterCode are SQL parameters. Every other
                ' value is spliced into the command text.
                StrInsert = StrInsert & "@BillNo,"

                StrColumn = StrColumn & "InvDate,"
                StrInsert = StrInsert & "" & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "InvoiceNo,"
                StrInsert = StrInsert & "@InvoiceNo,"

                StrColumn = StrColumn & "TaxType,"
                StrInsert = StrInsert & "@TaxType,"

                StrColumn = StrColumn & "Bullion,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "ProCode,"
                StrInsert = StrInsert & "" & Val(ProCode) & ","

                StrColumn = StrColumn & "SubCode,"
                StrInsert = StrInsert & "" & Val(CS) & ","

                StrColumn = StrColumn & "Purity,"
                StrInsert = StrInsert & "100,"

                StrColumn = StrColumn & "Pieces,"
                ' Numbers get fixed decimals: pieces to one place, weights to three and amounts to
                ' two.
                StrInsert = StrInsert & "" & Format(Val(.Item(.Row, "Pieces") & ""), "0.0") & ","

                StrColumn = StrColumn & "Weight,"
                StrInsert = StrInsert & "" & Format(Val(.Item(.Row, "Weight") & ""), "0.000") & ","

                ' Purity is 100 and less weight is 0, so the row weight is also written as pure
                ' weight and net weight. A Weight of 12.5 gives 12.500 in all three columns.
                StrColumn = StrColumn & "PureWeight,"
                StrInsert = StrInsert & "" & Format(Val(.Item(.Row, "Weight") & ""), "0.000") & ","

                StrColumn = StrColumn & "Rate,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "MakCharge,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "Others,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "Amount,"
                StrInsert = StrInsert & Format(Val(.Item(.Row, "Amounts") & ""), "0.00") & ","

                StrColumn = StrColumn & "TotalAmt,"
                StrInsert = StrInsert & "" & Format(Val(.Item(.Row, "Amounts") & ""), "0.00") & ","

                StrColumn = StrColumn & "Wastage,"
                StrInsert = StrInsert & "" & "0" & ","

                StrColumn = StrColumn & "Alloy,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "DealerTagID,"
                StrInsert = StrInsert & "'',"

                StrColumn = StrColumn & "LessWeight,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "NetWeight,"
                StrInsert = StrInsert & "" & Format(Val(.Item(.Row, "Weight") & ""), "0.000") & ","

                StrColumn = StrColumn & "Hallmark,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "IntLineSet,"
                StrInsert = StrInsert & "1,"

                StrColumn = StrColumn & "TranType,"
                StrInsert = StrInsert & "'BR',"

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
                StrInsert = StrInsert & "'" & Trim(Metal) & "',"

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
                StrInsert = StrInsert & "'" & Trim(Remarks) & "',"

                StrColumn = StrColumn & "ThreadWeight,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "StonePcs,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "DiamondPcs,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "ProductPurity,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "MetalType,"
                StrInsert = StrInsert & "'" & Trim(MetalType) & "',"

                StrColumn = StrColumn & "Categorycode,"
                StrInsert = StrInsert & "'" & Trim(CatCode) & "',"

                StrColumn = StrColumn & "PurchaseCode,"
                StrInsert = StrInsert & "" & Val(PurCode) & ","

                StrColumn = StrColumn & "PTaxCode,"
                StrInsert = StrInsert & "" & Val(PTaxCode) & ","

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
                StrInsert = StrInsert & "'',"

                StrColumn = StrColumn & "SizeCode,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "Node_ID,"
                StrInsert = StrInsert & "'" & Trim(Node_ID) & "',"

                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "@CashCounterCode,"

                ' RefNo, RecIssNo and YearControl repeat the BControl values just stored. Together
                ' with RecIss and RDate they are the keys RecPrint1 filters on.
                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & "" & refno & ","

                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & "" & RecIss & ","

                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & cyear & "',"

                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & "" & Val(DefaultBranch) & ","

                StrColumn = StrColumn & "TransBranch,"
                ' TransBranch and IssBranch both take the code after the backtick in CboToBranch,
                ' which the G key handler fills with the head-office branch.
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "TransCompCode,"
                ' TransferCompCode is the company code of the head-office branch found by the G
                ' key handler.
                StrInsert = StrInsert & "'" & Trim(TransferCompCode) & "',"

                StrColumn = StrColumn & "IssBranch,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & "" & Val(frmSKSUNMAIN.lblusercode.Text) & ","

                StrColumn = StrColumn & "updated,"
                ' updated and uptime come from the client clock, not from the server time read
                ' above. uptime is not zero-padded, so five past nine and seven seconds is stored
                ' as 9:5:7.
                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "uptime,"
                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"

                StrColumn = StrColumn & "edi,"
                ' edi is Y only in edit mode. With EntMode fixed at 1 above, it is N here.
                If EntMode = 2 Then
                    StrInsert = StrInsert & "'Y',"
                Else
                    StrInsert = StrInsert & "'N',"
                End If
                StrColumn = StrColumn & "de,"
                StrInsert = StrInsert & "'N',"

                StrColumn = StrColumn & "Projectcode,"
                StrInsert = StrInsert & "4,"

                StrColumn = StrColumn & "Gri7,"
                ' Gri7 holds the amount as text taken straight from Val without formatting, so an
                ' Amounts cell of 1250.50 is stored as 1250.5.
                StrInsert = StrInsert & "'" & Val(.Item(.Row, "Amounts") & "") & "',"

                StrColumn = StrColumn & "Gri13,"
                StrInsert = StrInsert & "'0',"

                StrColumn = StrColumn & "Gri18,"
                StrInsert = StrInsert & "'0',"

                StrColumn = StrColumn & "Gri34,"
                StrInsert = StrInsert & "'0',"

                StrColumn = StrColumn & "Gri35,"
                StrInsert = StrInsert & "'0',"

                StrColumn = StrColumn & "Gri42,"
                StrInsert = StrInsert & "'BR',"

                StrColumn = StrColumn & "Gri43,"
                StrInsert = StrInsert & "'R',"

                StrColumn = StrColumn & "Gri59,"
                StrInsert = StrInsert & "'0',"

                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'PURCHASE DETAILS',"

                ' StockLotNo is 1 for both rows.
                StrColumn = StrColumn & "LotNo,"
                StrInsert = StrInsert & "" & StockLotNo & ","

                StrColumn = StrColumn & "CreditDays,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "RecIss"
                StrInsert = StrInsert & "'" & "I" & "'"

                ' Parameters are added once and the second insert reuses them on the same command.
                ' Adding them again would give duplicate parameter names.
                MainForm.StrSqlT.Parameters.AddWithValue("@InvoiceNo", UCase(Trim(TxtBillNo.Text)))
                MainForm.StrSqlT.Parameters.AddWithValue("@TaxType", UCase(Trim(CboTaxType.Text)))
                MainForm.StrSqlT.Parameters.AddWithValue("@BillNo", Trim(transcash))
                MainForm.StrSqlT.Parameters.AddWithValue("@CashCounterCode", Trim(Mid(CboCashCounterEntry.Text, InStr(Trim(CboCashCounterEntry.Text), "`") + 1)))
                MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"
                ' The issue row is inserted here. A failure jumps to L1 before the receipt row is
                ' built.
                MainForm.StrSqlT.ExecuteNonQuery()


                ' The receipt row mirrors the issue row: the purchase account becomes CusCode, the
                ' party becomes AgainstCusCode, Flag is P instead of D, and RecIss is R. Its
                ' column order differs, but each value still sits beside its own column name.
                StrColumn = "CusCode,"
                StrInsert = Val(PurCode) & ","

                StrColumn = StrColumn & "RDate,"
                StrInsert = StrInsert & "" & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "AgainstCusCode,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "BillDate,"
                StrInsert = StrInsert & "" & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "BillNo,"
                StrInsert = StrInsert & "@BillNo,"

                StrColumn = StrColumn & "InvDate,"
                StrInsert = StrInsert & "" & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"

                StrColumn = StrColumn & "InvoiceNo,"
                StrInsert = StrInsert & "@InvoiceNo,"

                StrColumn = StrColumn & "TaxType,"
                StrInsert = StrInsert & "@TaxType,"

                StrColumn = StrColumn & "Bullion,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "ProCode,"
                StrInsert = StrInsert & "" & Val(ProCode) & ","

                StrColumn = StrColumn & "SubCode,"
                StrInsert = StrInsert & "" & Val(CS) & ","

                StrColumn = StrColumn & "Purity,"
                StrInsert = StrInsert & "100,"

                StrColumn = StrColumn & "Pieces,"
                StrInsert = StrInsert & "" & Format(Val(.Item(.Row, "Pieces") & ""), "0.0") & ","

                StrColumn = StrColumn & "Weight,"
                StrInsert = StrInsert & "" & Format(Val(.Item(.Row, "Weight") & ""), "0.000") & ","

                StrColumn = StrColumn & "Wastage,"
                StrInsert = StrInsert & "" & "0" & ","

                StrColumn = StrColumn & "Alloy,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "DealerTagID,"
                StrInsert = StrInsert & "'',"

                StrColumn = StrColumn & "LessWeight,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "NetWeight,"
                StrInsert = StrInsert & "" & Format(Val(.Item(.Row, "Weight") & ""), "0.000") & ","

                StrColumn = StrColumn & "Hallmark,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "IntLineSet,"
                StrInsert = StrInsert & "1,"

                StrColumn = StrColumn & "TranType,"
                StrInsert = StrInsert & "'BR',"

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
                StrInsert = StrInsert & "'" & Trim(Metal) & "',"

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
                StrInsert = StrInsert & "'" & Trim(Remarks) & "',"

                StrColumn = StrColumn & "ThreadWeight,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "StonePcs,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "DiamondPcs,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "ProductPurity,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "MetalType,"
                StrInsert = StrInsert & "'" & Trim(MetalType) & "',"

                StrColumn = StrColumn & "PureWeight,"
                StrInsert = StrInsert & "" & Format(Val(.Item(.Row, "Weight") & ""), "0.000") & ","

                StrColumn = StrColumn & "Rate,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "MakCharge,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "Others,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "Amount,"
                StrInsert = StrInsert & Format(Val(.Item(.Row, "Amounts") & ""), "0.00") & ","

                StrColumn = StrColumn & "TotalAmt,"
                StrInsert = StrInsert & "" & Format(Val(.Item(.Row, "Amounts") & ""), "0.00") & ","

                StrColumn = StrColumn & "Categorycode,"
                StrInsert = StrInsert & "'" & Trim(CatCode) & "',"

                StrColumn = StrColumn & "PurchaseCode,"
                StrInsert = StrInsert & "" & Val(PurCode) & ","

                StrColumn = StrColumn & "PTaxCode,"
                StrInsert = StrInsert & "" & Val(PTaxCode) & ","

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
                StrInsert = StrInsert & "'',"

                StrColumn = StrColumn & "SizeCode,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "Node_ID,"
                StrInsert = StrInsert & "'" & Trim(Node_ID) & "',"

                StrColumn = StrColumn & "CashCounterCode,"
                StrInsert = StrInsert & "@CashCounterCode,"

                StrColumn = StrColumn & "RefNo,"
                StrInsert = StrInsert & "" & refno & ","

                StrColumn = StrColumn & "RecIssNo,"
                StrInsert = StrInsert & "" & RecIss & ","

                StrColumn = StrColumn & "YearControl,"
                StrInsert = StrInsert & "'" & cyear & "',"

                StrColumn = StrColumn & "Branch,"
                StrInsert = StrInsert & "" & Val(DefaultBranch) & ","

                StrColumn = StrColumn & "TransBranch,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "TransCompCode,"
                StrInsert = StrInsert & "'" & Trim(TransferCompCode) & "',"

                StrColumn = StrColumn & "IssBranch,"
                StrInsert = StrInsert & "" & Val(Trim(Mid(CboToBranch.Text, InStr(Trim(CboToBranch.Text), "`") + 1))) & ","

                StrColumn = StrColumn & "upstaff,"
                StrInsert = StrInsert & "" & Val(frmSKSUNMAIN.lblusercode.Text) & ","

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

                ' AdjFlag R is set only on the receipt row. The queries in RecPrint1 drop rows
                ' with AdjFlag A, not R.
                StrColumn = StrColumn & "AdjFlag,"
                StrInsert = StrInsert & "'R',"

                StrColumn = StrColumn & "Gri7,"
                StrInsert = StrInsert & "'" & Val(.Item(.Row, "Amounts") & "") & "',"

                StrColumn = StrColumn & "Gri13,"
                StrInsert = StrInsert & "'0',"

                StrColumn = StrColumn & "Gri18,"
                StrInsert = StrInsert & "'0',"

                StrColumn = StrColumn & "Gri34,"
                StrInsert = StrInsert & "'0',"

                StrColumn = StrColumn & "Gri35,"
                StrInsert = StrInsert & "'0',"

                StrColumn = StrColumn & "Gri42,"
                StrInsert = StrInsert & "'BR',"

                StrColumn = StrColumn & "Gri43,"
                StrInsert = StrInsert & "'R',"

                StrColumn = StrColumn & "Gri59,"
                StrInsert = StrInsert & "'0',"

                StrColumn = StrColumn & "EntryPoint,"
                StrInsert = StrInsert & "'PURCHASE DETAILS',"

                StrColumn = StrColumn & "LotNo,"
                StrInsert = StrInsert & "" & StockLotNo & ","

                StrColumn = StrColumn & "CreditDays,"
                StrInsert = StrInsert & "0,"

                StrColumn = StrColumn & "RecIss"
                StrInsert = StrInsert & "'" & "R" & "'"

                ' CommandText is replaced while the parameter collection stays, so @BillNo and the
                ' other parameters resolve to the same values as in the issue row.
                MainForm.StrSqlT.CommandText = "insert into DPurchase(" & StrColumn & ") values (" & StrInsert & ")"
                MainForm.StrSqlT.ExecuteNonQuery()

            End With
' L1 is reached both by errors and by normal completion, and Err.Description tells them apart.
L1:
            If Trim(Err.Description) <> "" Then
                ' Yes rolls back if the transaction had begun, then jumps to Po1, which reopens
                ' the connection, rereads BControl and rebuilds both rows, so the retry gets fresh
                ' numbers. No rolls the transaction back.
                If MsgBox(Err.Description & "Are You Continue", vbYesNo) = vbYes Then
                    If I = 1 Then TRANS.Rollback()
                    Err.Description = ""
                    GoTo Po1
                Else
                    TRANS.Rollback()
                    Err.Description = ""
                End If
            Else
                ' The commit makes the two rows and the new BControl numbers permanent together.
                TRANS.Commit()
                MsgBox("Issue No : " & RecIss, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro")

                ' Print.txt gets five lines in the order RecPrint1 reads them: reference, issue
                ' number, bill type, year code and date, each value after a colon. With reference
                ' 57 the first line is RefNo, seven spaces, a colon and 57.
                FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(refno))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(RecIss))
                PrintLine(1, "BillType" & Space(4) & ":" & "I")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(cyear))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
                FileClose(1)
                ' Focus returns to the grid before the print prompt so that keyboard work goes on
                ' there.
                MsfReport.Focus()
                If MsgBox("Do You Want Print", vbYesNo) = vbYes Then
                    ' RecPrint1 reads Print.txt back instead of using these locals, so the file
                    ' must be written and closed before this call.
                    RecPrint1()
                End If
            End If
        Else
            MsgBox("No Record Save")
        End If
    End Sub
End Class
