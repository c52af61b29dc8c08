' Validates and posts a transfer of a party's outstanding amounts from one collection type and
' branch to another, using a grid of bills (Msf) and a list of collection lines (LstAdd). SAVE
' checks configuration codes, totals, dates, project and bill-date consistency first. It then
' waits until the BControl row is unlocked, draws reference and receipt numbers, and inside one
' SQL transaction writes paired Collection, OutStanding and OutStandingBranch rows for the source
' and destination sides. For a fixed set of company codes a second ADO transaction on ADOMainCon
' also runs, and their receipt counter is kept in CashCounter rather than BControl. After commit
' it shows the receipt number, writes a small key file for printing and resets the form; after an
' error the user may roll back and retry from the numbering step.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads and writes many form-level and shared values (EntMode, compcode, Rate, OrderType, the
    ''' E-prefixed edit values, TRANS, MainForm.StrSqlT and others). EntMode 1 is a new entry and 2
    ''' an edit. Every validation failure shows a message and leaves with Exit Sub before any
    ''' database write. Combo boxes carry "Name`Code" text, and the code after the backtick is
    ''' parsed with Mid, InStr and Val: "MAIN`3" gives InStr 5, Mid from 6, code 3. Text without a
    ''' backtick makes InStr 0, so Mid returns the whole text, and Val of a name is usually 0.
    ''' </summary>
    Private Sub SAVE()
        ' ADO recordset used only to read the cash counter's transfer number for the company codes
        ' that also use ADOMainCon.
        Dim Rs16Advance As ADODB.Recordset = New ADODB.Recordset
        ' Account code of the destination side (advance, order-advance or credit account); it
        ' becomes AgainstCusCode of the destination OutStanding row and CusCode of the
        ' account-side Collection row for each bill.
        Dim AdvanceCode As Double
        Dim TDSCODE As Double
        ' These hold BControl column names, not numbers; they are spliced into SQL to read and
        ' then store the source and destination number series.
        Dim TfrIssueNo, TfrReceiptNo As String
        ' CRefNo becomes the source-side RecIssNo and the receipt number shown to the user, PId
        ' the destination-side RecIssNo, RpcRefNo the RefNo shared by every row written, and
        ' CTYear the YearControl written on every row.
        Dim CRefNo As Long
        Dim RpcRefNo As Double
        Dim CTYear As String
        Dim PId As Long
        AdvanceCode = 0
        Dim RsParam As SqlDataReader
        ' The destination collection type chooses which paramcontrol entry supplies AdvanceCode:
        ' ADVANCE uses ADVANCECODE, ORDERADVANCE uses JEWELORDERADVANCECODE, and anything else
        ' uses CREDITCODE. Only the first returned row is read.
        If Trim(CboCollTo.Text) = "ADVANCE" Then
            RsParam = SKDATA("select * from paramcontrol where paramcode='ADVANCECODE'", MainCon)
            If RsParam.Read = True Then
                If IsDBNull(RsParam.Item("paramlong")) = False Then
                    AdvanceCode = RsParam.Item("ParamLong")
                End If
            End If
            ' A missing paramcontrol row or a NULL ParamLong leaves AdvanceCode at 0, which stops
            ' the save here.
            If Val(AdvanceCode) = 0 Then
                MsgBox("Please Fill ParamControl Set ADVANCE Account Code")
                Exit Sub
            End If
        ElseIf Trim(CboCollTo.Text) = "ORDERADVANCE" Then
            RsParam = SKDATA("select * from paramcontrol where paramcode='JEWELORDERADVANCECODE'", MainCon)
            If RsParam.Read = True Then
                If IsDBNull(RsParam.Item("paramlong")) = False Then
                    AdvanceCode = RsParam.Item("ParamLong")
                End If
            End If
            If Val(AdvanceCode) = 0 Then
                MsgBox("Please Fill ParamControl Set JEWELORDERADVANCECODE Account Code")
                Exit Sub
            End If
            ' For weight-type orders at the listed company codes a rate is asked for now, because
            ' the destination OutStanding row later stores Weight = total / Rate. An empty or
            ' non-numeric answer gives Val 0 and aborts. For other company codes Rate keeps
            ' whatever value it already holds.
            If OrderType = "WT" Then
                If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                    Rate = Val(InputBox("Enter The Rate", "J.Doe"))
                    If Val(Rate) = 0 Then
                        MsgBox("Invalid Rate")
                        Exit Sub
                    End If
                End If
            End If
        Else
            RsParam = SKDATA("select * from paramcontrol where paramcode='CREDITCODE'", MainCon)
            If RsParam.Read = True Then
                If IsDBNull(RsParam.Item("paramlong")) = False Then
                    AdvanceCode = RsParam.Item("ParamLong")
                End If
            End If
            If Val(AdvanceCode) = 0 Then
                MsgBox("Please Fill ParamControl Set CREDITCODE Account Code")
                Exit Sub
            End If
        End If
        ' The total is amount plus discount; e.g. 9,900 paid with a discount of 100 gives 10,000,
        ' and the used grid rows must later add up to this same figure.
        TxtTotal.Text = Val(TxtAmount.Text) + Val(TxtDiscount.Text)
        If Val(TxtTotal.Text) = 0 Then
            MsgBox("Amount Not Tally")
            Exit Sub
        End If
        ' A CHIT source must match the chit card value exactly, compared after Val on both sides.
        If CboColl.Text = "CHIT" Then
            If Not (Val(TxtTotal.Text) = Val(TxtChitCard.Text)) Then
                MsgBox("Chit Amount Not Tally")
                Exit Sub
            End If
        End If

        Dim RsTemp As SqlDataReader
        Dim MaxRefNo As Double = 0
        Dim MaxYearControl As String = ""
        Dim MaxBillNo As String = ""
        Dim StrTemp As String = ""
        ' For a WORN OUT source, subitems 7 and 8 of the first LstAdd line are taken as a sale's
        ' RecIssNo and RDate. The inner query picks the first Sales or SalesStone bill that is not
        ' deleted and not yet adjusted in the source branch. The outer query nets that bill's
        ' WO-flagged Collection rows, with receipts positive and issues negative.
        If Trim(CboColl.Text) = "WORN OUT" Then
            StrTemp = "Select sum(Case when RecIss='R' then Amount else -Amount end) Amount,RecIssNo,RefNo,YearControl,BillNo from Collection where isnull(Flag,'')='WO' and isnull(de,'')<>'Y' and BillNo=(select top 1 BillNo from Sales where isnull(de,'')<>'Y' and isnull(Adjt,'')<>'Y' and isnull(EntryPoint,'') in('SALES','ORDER DELIVERY') and RecIssNo=" & Val(Trim(LstAdd.Items(0).SubItems(7).Text)) & " and RDate='" & SqlText(Trim(LstAdd.Items(0).SubItems(8).Text)) & "' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " union select top 1 BillNo from SalesStone where isnull(de,'')<>'Y' and isnull(Adjt,'')<>'Y' and isnull(EntryPoint,'') in('SALES','ORDER DELIVERY') and RecIssNo=" & Val(Trim(LstAdd.Items(0).SubItems(7).Text)) & " and RDate='" & SqlText(Trim(LstAdd.Items(0).SubItems(8).Text)) & "' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ")  and isnull(EntryPoint,'') in('SALES','ORDER DELIVERY') and RecIssNo=" & Val(Trim(LstAdd.Items(0).SubItems(7).Text)) & " and RDate='" & SqlText(Trim(LstAdd.Items(0).SubItems(8).Text)) & "' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " group by RecIssNo,RefNo,YearControl,BillNo "
            RsTemp = SKDATA(StrTemp, TranCon)
            If RsTemp.Read = True Then
                ' The net worn-out balance must equal the transfer total; e.g. receipts of 5,000
                ' and issues of 1,000 net to 4,000, so the total must also be 4,000. The RefNo,
                ' BillNo and YearControl captured here later pick the Sales and SalesStone rows to
                ' mark as adjusted.
                If Not Val(RsTemp("Amount") & "") = Val(TxtTotal.Text) Then
                    MsgBox("Worn Out Amount Not Tally")
                    Exit Sub
                End If
                MaxRefNo = Val(RsTemp("RefNo") & "")
                MaxBillNo = Trim(RsTemp("BillNo") & "")
                MaxYearControl = Trim(RsTemp("YearControl") & "")
            End If
            ' When the query returns nothing, MaxRefNo stays 0, so this check also covers the "no
            ' worn-out record found" case.
            If Val(MaxRefNo) = 0 Then
                MsgBox("Invalid Worn Out RefNo")
                Exit Sub
            End If
            If Trim(MaxBillNo) = "" Then
                MsgBox("Invalid Worn Out BillNo")
                Exit Sub
            End If
            If Trim(MaxYearControl) = "" Then
                MsgBox("Invalid Worn Out YearControl")
                Exit Sub
            End If
        End If
        ' At the listed company codes, an edit may change the amount loaded into EAmount only if
        ' the user confirms and then types the password stored under TRANSFERAMOUNTEDITPASSWORD.
        ' The comparison is case-insensitive, and only the typed text is trimmed.
        If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Then
            If EntMode = 2 Then
                If Not Val(TxtAmount.Text) = Val(EAmount) Then
                    ' DefaultButton2 makes No the default answer, so pressing Enter refuses the
                    ' amount change.
                    If MsgBox("Not Allow to Amount Edit, Are You Allow", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "J.Doe") = MsgBoxResult.No Then Exit Sub
                    'Password Checking
                    MsgReturn = ""
                    MsgMessage = "Enter Password"
                    MsgTitle = "J.Doe"
                    FrmMsgBox.TxtInput.PasswordChar = "*"
                    FrmMsgBox.TxtInput.Text = ""
                    MsgShow = "3"
                    FrmMsgBox.ShowDialog()
                    ' The mask is removed after the dialog closes so that the default FrmMsgBox
                    ' instance does not keep hiding input on its next use.
                    FrmMsgBox.TxtInput.PasswordChar = vbNullChar
                    If Not UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("TRANSFERAMOUNTEDITPASSWORD", "PARAMTEXT")) Then
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                End If
            End If
        End If
        ' New entries take their date from the latest DateSession CurDate for ProjectCode 4. A
        ' NULL maximum or no row is treated as a failed session, so the form closes instead of
        ' saving. An edit keeps the date already on the form.
        If EntMode = 1 Then
            Dim RS1 As SqlDataReader = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
            If RS1.Read Then
                If Not Trim(RS1("Dates") & "") = "" Then
                    DtpTranDate.Value = Format(RS1("Dates"), "dd/MMM/yyyy")
                    DateValid = True
                Else
                    MsgBox("Date Session Failed")
                    DateValid = False
                    Me.Close()
                    Exit Sub
                End If
            Else
                MsgBox("Date Session Failed")
                Me.Close()
                Exit Sub
            End If

            ' The company codes in this list skip the server-date comparison; every other company
            ' must answer Yes when the session date differs from ServerDate.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Then
            Else
                If Not DtpTranDate.Value = ServerDate Then
                    If MsgBox("Mis Matching Date " & vbCrLf & "Server Date : " & Format(ServerDate, "dd/MMM/yyyy") & vbCrLf & "Bill  Date : " & Format(DtpTranDate.Value, "dd/MMM/yyyy") & vbCrLf & "Are You Allow", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub
                End If
            End If
        End If
        ' The transaction date must lie within the financial year dates held on MainForm; both
        ' ends are allowed.
        If DtpTranDate.Value > MainForm.DtpFinancialYearToDate.Value Then
            MsgBox("Mis Matching Financial Year")
            DtpTranDate.Focus()
            Exit Sub
        End If
        If DtpTranDate.Value < MainForm.DtpFinancialYearFrDate.Value Then
            MsgBox("Mis Matching Financial Year")
            DtpTranDate.Focus()
            Exit Sub
        End If
        ' The party code is the part of CmbParty after the backtick; 0 means no coded party was
        ' chosen.
        If Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Invalid Party Name")
            Exit Sub
        End If
        ' Any nonzero Others amount needs an account code chosen in CboOthers.
        If Not Val(TxtOthers.Text) = 0 And Val(Trim(Mid(CboOthers.Text, InStr(Trim(CboOthers.Text), "`") + 1))) = 0 Then
            MsgBox("Invlid Other A/C Name")
            Exit Sub
        End If
        Dim I As Integer
        Dim LVAmt As Double = 0
        Dim AmtStr As Double
        ' Grid rows are read from 1, skipping row 0. Column 6 is the amount being moved, and
        ' column 5 is a signed value it is tested against: a nonzero entry may not exceed the
        ' negated column 5 value. For example, with column 5 at -2,000, an entry of 1,500 passes
        ' and 2,500 fails.
        With Msf
            For I = 1 To .Rows.Count - 1
                If Val(.Item(I, 6)) > Val(Val(.Item(I, 5)) * -1) And Not (Val(.Item(I, 6)) = 0) Then
                    MsgBox("Amount Not Tally")
                    .Row = I
                    .Focus()
                    Exit Sub
                Else
                    ' Passing entries are added into LVAmt after rounding each to two decimals, so
                    ' LVAmt is the grid total used in the tally check and in choosing number
                    ' series.
                    LVAmt = Format(Val(LVAmt) + Val(Format(Val(.Item(I, 6)), "0.00")), "0.00")
                End If
            Next
        End With
        ' The grid total must equal amount plus discount; e.g. rows of 6,000 and 4,000 tally with
        ' an amount of 9,900 and a discount of 100.
        AmtStr = Val(TxtAmount.Text) + Val(TxtDiscount.Text)
        If Not Val(LVAmt) = Val(AmtStr) Then
            MsgBox("Amount Not Tally")
            Exit Sub
        End If
        With Msf
            For I = 1 To .Rows.Count - 1
                If Not Val(.Item(I, 6)) = 0 Then
                    ' Each used row's project code in column 9 must equal the code chosen in
                    ' cboProject. The Project lookup only serves to name the row's project in the
                    ' message, and Math.Max keeps Mid's length from going negative when cboProject
                    ' has no backtick.
                    If Not Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) = Val(.Item(I, 9)) Then
                        Dim RsProject As SqlDataReader = SKDATA("Select * from Project with (nolock) where ProjectCode=" & Val(.Item(I, 9)) & "", MainCon)
                        If RsProject.Read Then
                            MsgBox("Project Name Mismatch " & Trim(Mid(cboProject.Text, 1, Math.Max(0, InStr(Trim(cboProject.Text), "`") - 1))) & " - " & Trim(RsProject("ProjectName") & ""))
                            Exit Sub
                        Else
                            MsgBox("Project Name Mismatch")
                            Exit Sub
                        End If
                    End If
                End If
            Next
            ' With the date box ticked, every used row needs a bill date in column 10; unticked,
            ' every used row must have none. Column 10 is later copied into BillDate of the
            ' OutStanding and OutStandingBranch rows.
            For I = 1 To .Rows.Count - 1
                If DtpTranDate.Checked = True Then
                    If Not Val(.Item(I, 6)) = 0 Then
                        If Trim(.Item(I, 10)) = "" Then
                            MsgBox("Bill Date Mismatch")
                            Exit Sub
                        End If
                    End If
                Else
                    If Not Val(.Item(I, 6)) = 0 Then
                        If Not Trim(.Item(I, 10)) = "" Then
                            MsgBox("Bill Date Mismatch")
                            Exit Sub
                        End If
                    End If
                End If
            Next
            ' If no row has a nonzero amount, the method leaves without a message; otherwise the
            ' GoTo jumps past Exit Sub to label 4.
            For I = 1 To .Rows.Count - 1
                If Not Val(.Item(I, 6)) = 0 Then GoTo 4
            Next
            Exit Sub
4:
        End With
        TxtTotal.Text = Val(TxtAmount.Text) + Val(TxtDiscount.Text)
        If Val(TxtTotal.Text) = 0 Then
            MsgBox("Amount Not Tally")
            Exit Sub
        End If
        Dim IMAX As Double
        IMAX = 0
        ' CASHRECEIVEDLIMIT caps cash and petty-cash transfers, and a value of 0 turns the cap
        ' off. The figure checked is the amount less TDS and Others: 50,000 with 1,000 TDS gives
        ' 49,000, which fails against a limit of 20,000.
        IMAX = Val(Trim(SKPARAMCONTROL("CASHRECEIVEDLIMIT", "PARAMLONG")))

        If Val(IMAX) > 0 And (UCase(Trim(CboColl.Text)) = "CASH" Or Trim(CboColl.Text) = "PETTYCASH") Then
            If Val(Val(TxtAmount.Text) - (Val(TxtTDS.Text) + Val(TxtOthers.Text))) > Val(IMAX) Then
                MsgBox("Cash Limit " & Val(IMAX))
                Exit Sub
            End If
        End If
        ' The MsgBox result is kept in BilRep as its numeric text and compared back to
        ' MsgBoxResult.Yes. Any answer other than Yes ends with "No Record Save" and writes
        ' nothing.
        Dim BilRep As String = ""
        If EntMode = 1 Then
            BilRep = MsgBox("Do You Want Save Final Amount = " & Val(TxtAmount.Text) - (Val(TxtTDS.Text) + Val(TxtOthers.Text)), MsgBoxStyle.Question + MsgBoxStyle.YesNo, "J.DOE")
        End If
        If EntMode = 2 Then
            BilRep = MsgBox("Do You Want Edit Final Amount = " & Val(TxtAmount.Text) - (Val(TxtTDS.Text) + Val(TxtOthers.Text)), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "J.DOE")
        End If
        If BilRep = MsgBoxResult.Yes Then
            ' From here on, any runtime error jumps to label 3, where the user chooses between
            ' rolling back and retrying or giving up. Label 1 below is where Resume 1 restarts a
            ' retry, so the numbering and every write are redone from scratch.
            On Error GoTo 3
            ' This command only exists so its connection can be tested and closed below; it is
            ' rebuilt before use.
            Dim RsTemp1 As SqlCommand = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
            Dim I1 As Integer
1:
            With LstAdd
                ' I1 stays 0 until the transaction begins, which tells the error handler whether
                ' there is anything to roll back. Every Exit Sub in this block runs while I1 is
                ' still 0, so none of them leaves a transaction open.
                I1 = 0
                TDSCODE = 0
                Dim CUSTCODE As Double
                ' The TDS account code is only required when a TDS amount has been entered.
                If Not Val(TxtTDS.Text) = 0 Then
                    RsParam = SKDATA("select * from paramcontrol where paramcode='TDSCODE'", MainCon)
                    If RsParam.Read = True Then
                        If IsDBNull(RsParam.Item("paramlong")) = False Then
                            TDSCODE = RsParam.Item("ParamLong")
                        End If
                    End If
                    If Val(TDSCODE) = 0 Then
                        MsgBox("Please Fill ParamControl Set TDS Account Code")
                        TxtBal.Focus()
                        Exit Sub
                    End If
                End If
                Dim I2 As Integer = 0
                ' CUSTCODE is the party code from CmbParty. It later becomes the fallback CusCode
                ' of the customer-side Collection row when CHKCUSTOMER is ticked and the grid row
                ' has no code in column 8.
                CUSTCODE = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))
                If Val(CUSTCODE) = 0 Then
                    MsgBox("Please Fill ParamControl Set CREDIT Account Code")
                    TxtBal.Focus()
                    Exit Sub
                End If
                Dim DISCODE As Double
                DISCODE = 0
                ' DISCOUNTCODE must be set in paramcontrol, or the save stops before any number is
                ' drawn.
                RsParam = SKDATA("select * from paramcontrol where paramcode='DISCOUNTCODE'", MainCon)
                If RsParam.Read = True Then
                    If IsDBNull(RsParam.Item("paramlong")) = False Then
                        DISCODE = RsParam.Item("ParamLong")
                    End If
                End If
                If Val(DISCODE) = 0 Then
                    MsgBox("Please Fill ParamControl Set DISCOUNTCODE Account Code")
                    TxtBal.Focus()
                    Exit Sub
                End If
                Dim ReadBc As SqlDataReader
                Dim ReadVal As String
2:
                ' BControl works as a lock. A new save sets Lok to 'Y' inside its transaction and
                ' back to 'N' as its last write. This label is polled until a row with Lok not 'Y'
                ' is readable, with no delay between attempts. The RefNo and YearControl read here
                ' are provisional and are read again after the transaction starts.
                ReadBc = SKDATA("Select * from BControl where isnull(Lok,'')<>'Y'", TranCon)
                If ReadBc.Read Then
                    If Not IsDBNull(ReadBc.Item("RefNo")) Then
                        RpcRefNo = ReadBc.Item("RefNo")
                    End If
                    CTYear = IIf(ReadBc.Item("YearControl") & "" = "", "", ReadBc.Item("YearControl"))
                    ' The reader is closed on both paths because TranCon is queried again straight
                    ' away, and a SqlConnection by default allows only one open reader at a time.
                    If Not ReadBc.IsClosed Then ReadBc.Close()
                Else
                    If Not ReadBc.IsClosed Then ReadBc.Close()
                    ' After 1000 failed reads, every further failure asks the user whether to keep
                    ' waiting; No abandons the save before any write, while Yes keeps polling
                    ' without resetting the count.
                    I2 = I2 + 1
                    If Not I2 < 1000 Then
                        ReadVal = MsgBox("Another Processing Going Do You Want Retry", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "J.DOE")
                        If ReadVal = vbYes Then
                            GoTo 2
                        Else
                            MsgBox("Sorry this Record Not Save")
                            Exit Sub
                        End If
                    End If
                    GoTo 2
                End If

                ' The SQL transaction on TranCon is held in TRANS and attached to MainForm.StrSqlT
                ' below. The company codes that also use ADOMainCon open an ADO transaction as
                ' well, because their counter update runs on that connection. From here on, I1 = 1
                ' makes the handler roll back both.
                TRANS = TranCon.BeginTransaction
                If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Then
                    ADOMainCon.BeginTrans()
                End If
                I1 = 1
                ' MainCon is closed if open and reopened before BControl is read from TRANDB
                ' through a fresh command. The select runs once without reading, then again as a
                ' reader into MainForm.RSS.
                If RsTemp1.Connection.State Then RsTemp1.Connection.Close()
                RsTemp1 = New SqlClient.SqlCommand("Select * from " & TRANDB & ".Dbo.BControl", MainCon)
                RsTemp1.Connection.Open()
                RsTemp1.ExecuteNonQuery()
                MainForm.RSS = RsTemp1.ExecuteReader
                ' Defaults used when no counter is found: receipt numbers 1, RefNo 0 and an empty
                ' YearControl.
                CRefNo = 1
                RpcRefNo = 0
                CTYear = ""
                PId = 1
                ' RpcRefNo becomes the stored RefNo plus one, e.g. 120 gives 121; it stays 0 when
                ' RefNo is NULL or there is no row.
                If MainForm.RSS.Read Then
                    If Not MainForm.RSS("RefNo") Is System.DBNull.Value Then
                        RpcRefNo = MainForm.RSS("RefNo") + 1
                    End If
                    CTYear = IIf(MainForm.RSS("YearControl") & "" = "", "", MainForm.RSS("YearControl"))
                End If
                If Not MainForm.RSS.IsClosed Then MainForm.RSS.Close()
                ' These company codes continue the source receipt number from their cash counter's
                ' OutStandTransferIssueNo plus one and leave PId at 1. All other companies use two
                ' BControl series instead.
                If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Then
                    Rs16Advance = SKDATAADODB("Select * from CashCounter where cashcountercode='" & SqlText(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & "'", ADOMainCon)
                    ' BOF is false only when the counter query returned at least one record.
                    If Not Rs16Advance.BOF Then
                        If Not Rs16Advance.Fields("OutStandTransferIssueNo").Value Is System.DBNull.Value Then
                            CRefNo = Rs16Advance.Fields("OutStandTransferIssueNo").Value + 1
                        End If
                    End If
                    If Not Rs16Advance.State Then Rs16Advance.Close()
                Else
                    ' The BControl columns depend on the sign of the grid total and on the
                    ' collection type of each side. With a positive total, the source draws from
                    ' AdvanceNo (advance) or OutStandReceiptNo, and the destination from
                    ' AdvanceRetNo (advance) or OutStandIssueNo. A negative total swaps which
                    ' series each side uses.
                    If LVAmt > 0 Then
                        If Trim(CboColl.Text) = "ADVANCE" Then
                            TfrIssueNo = "AdvanceNo"
                        ElseIf Trim(CboColl.Text) = "ORDERADVANCE" Then
                            TfrIssueNo = "OutStandReceiptNo"
                        Else
                            TfrIssueNo = "OutStandReceiptNo"
                        End If
                    Else
                        If Trim(CboColl.Text) = "ADVANCE" Then
                            TfrIssueNo = "AdvanceRetNo"
                        ElseIf Trim(CboColl.Text) = "ORDERADVANCE" Then
                            TfrIssueNo = "OutStandIssueNo"
                        Else
                            TfrIssueNo = "OutStandIssueNo"
                        End If
                    End If
                    If LVAmt < 0 Then
                        If Trim(CboCollTo.Text) = "ADVANCE" Then
                            TfrReceiptNo = "AdvanceNo"
                        ElseIf Trim(CboCollTo.Text) = "ORDERADVANCE" Then
                            TfrReceiptNo = "OutStandReceiptNo"
                        Else
                            TfrReceiptNo = "OutStandReceiptNo"
                        End If
                    Else
                        If Trim(CboCollTo.Text) = "ADVANCE" Then
                            TfrReceiptNo = "AdvanceRetNo"
                        ElseIf Trim(CboCollTo.Text) = "ORDERADVANCE" Then
                            TfrReceiptNo = "OutStandIssueNo"
                        Else
                            TfrReceiptNo = "OutStandIssueNo"
                        End If
                    End If
                    ' Each series continues from its maximum plus one; e.g. OutStandReceiptNo at
                    ' 40 and AdvanceRetNo at 12 give CRefNo 41 and PId 13. A NULL maximum keeps
                    ' the default of 1.
                    Dim MaxAct16Adv As SqlDataReader = SKDATA("Select max(" & TfrIssueNo & ") OutStandNo,max(" & TfrReceiptNo & ") OutStandNoTo from " & TRANDB & ".Dbo.BControl", MainCon)
                    If MaxAct16Adv.Read = True Then
                        If Not MaxAct16Adv.Item("OutStandNo") Is DBNull.Value Then
                            CRefNo = MaxAct16Adv.Item("OutStandNo") + 1
                        End If
                        If Not MaxAct16Adv.Item("OutStandNoTo") Is DBNull.Value Then
                            PId = MaxAct16Adv.Item("OutStandNoTo") + 1
                        End If
                    End If
                    If Not MaxAct16Adv.IsClosed Then MaxAct16Adv.Close()
                End If

                ' Every later write runs through MainForm.StrSqlT on TranCon within TRANS, so the
                ' writes commit or roll back together. The command's initial text is replaced
                ' before each execution.
                MainForm.StrSqlT = New SqlClient.SqlCommand("select * from Collection", TranCon)
                MainForm.StrSqlT.Transaction = TRANS
                ' An edit keeps its original receipt number ERecIssNo but still advances
                ' BControl's RefNo, so the rewritten rows get the new RefNo. The earlier
                ' Collection, OutStanding and OutStandingBranch rows matching the original
                ' RecIssNo, RefNo, YearControl and RDate are soft-deleted: de is set to 'Y' with
                ' the deleting staff, date and time, and Transfered is cleared. Lok is not set on
                ' this path.
                If EntMode = 2 Then
                    CRefNo = ERecIssNo
                    MainForm.StrSqlT.CommandText = "Update Bcontrol set RefNo=" & RpcRefNo
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update Collection set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(ERecIssNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearControl) & " and Rdate='" & ERDate & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update OutStanding set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(ERecIssNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearControl) & " and Rdate='" & ERDate & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    MainForm.StrSqlT.CommandText = "Update OutStandingBranch set Transfered='',de='Y',DESTAFF=" & Val(UserCode) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',DEtime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where RecIssNo=" & Val(ERecIssNo) & " and RefNo=" & Val(ERefNo) & " and YearControl =" & Trim(EYearControl) & " and Rdate='" & ERDate & "'"
                    MainForm.StrSqlT.ExecuteNonQuery()
                Else
                    ' A new entry locks BControl while storing the next RefNo, then stores the
                    ' numbers it has just used. For the ADO company codes that goes into the cash
                    ' counter; otherwise it goes into the two BControl columns chosen above.
                    MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='Y',RefNo=" & RpcRefNo
                    MainForm.StrSqlT.ExecuteNonQuery()
                    If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Then
                        ADOMainCon.Execute("Update Cashcounter set OutStandTransferIssueNo=" & CRefNo & "  where cashcountercode='" & SqlText(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & "'")
                    Else
                        MainForm.StrSqlT.CommandText = "Update Bcontrol set " & TfrIssueNo & "=" & CRefNo & "," & TfrReceiptNo & "=" & PId
                        MainForm.StrSqlT.ExecuteNonQuery()
                    End If
                End If
                ' Each LstAdd line produces two Collection rows: a source row (CboColl, CboBranch,
                ' RecIssNo CRefNo) and its destination row (CboCollTo, CboBranchTo, RecIssNo PId).
                ' StrColumn and StrInsert are built in step so that each column name lines up with
                ' its value. Optional columns (BillDate, OrderNo, ChqNo, ChqDate) are added to
                ' both lists or to neither.
                For I = 0 To LstAdd.Items.Count - 1
                    StrColumn = "CusCode,"
                    ' The line's customer code comes from subitem 1 and starts the value list.
                    StrInsert = Val(Trim(LstAdd.Items(I).SubItems(1).Text))
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    ' BillDate is written only when the date box is ticked; otherwise the column
                    ' is left out of the insert entirely.
                    If DtpTranDate.Checked = True Then
                        StrColumn = StrColumn & "BillDate,"
                        StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn & "BillNo,"
                    Dim TranBillNo As String = ""
                    ' Transfer bill numbers are built as "TR" + cash counter code + CRefNo + "-" +
                    ' YearControl + source branch code; e.g. counter "2", CRefNo 41, YearControl
                    ' "A" and branch 3 give "TR241-A3". TranBillNo keeps that text for the
                    ' worn-out Sales update below.
                    TranBillNo = "TR" & Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1)) & Val(CRefNo) & "-" & CTYear & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
                    StrInsert = StrInsert & "'TR" & SqlText(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & Val(CRefNo) & "-" & CTYear & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                    StrColumn = StrColumn & "BType,"
                    ' The BType of the source row follows CboColl: TRAD for advance, TROR for
                    ' order advance (which also records the order number), TRWO for worn out and
                    ' TROU for every other type.
                    If Trim(CboColl.Text) = "ADVANCE" Then
                        StrInsert = StrInsert & "'TRAD',"
                    ElseIf Trim(CboColl.Text) = "ORDERADVANCE" Then
                        StrInsert = StrInsert & "'TROR',"
                        StrColumn = StrColumn & "OrderNo,"
                        StrInsert = StrInsert & "'" & SqlText(Trim(CboOrderNo.Text)) & "',"
                    Else
                        If Trim(CboColl.Text) = "WORN OUT" Then
                            StrInsert = StrInsert & "'TRWO',"
                        Else
                            StrInsert = StrInsert & "'TROU',"
                        End If
                    End If
                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Amount,"
                    ' Amount is stored unsigned, and the sign of subitem 2 chooses RecIss instead;
                    ' e.g. -750 is stored as 750.00.
                    If Val(LstAdd.Items(I).SubItems(2).Text) > 0 Then
                        StrInsert = StrInsert & Format(Val(LstAdd.Items(I).SubItems(2).Text), "0.00") & ","
                    Else
                        StrInsert = StrInsert & Format(Val(LstAdd.Items(I).SubItems(2).Text) * -1, "0.00") & ","
                    End If
                    StrColumn = StrColumn & "flag,"
                    ' The source row keeps the flag shown in subitem 3 of the list line.
                    StrInsert = StrInsert & "'" & SqlText(Trim(LstAdd.Items(I).SubItems(3).Text)) & "',"
                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "RefNo,"
                    ' All rows of this save share RpcRefNo and CTYear, and RecIssNo tells the
                    ' source side (CRefNo) from the destination side (PId).
                    StrInsert = StrInsert & RpcRefNo & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & CRefNo & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & CTYear & "',"
                    StrColumn = StrColumn & "Remarks,"
                    ' Remarks read "<source type> To <destination type>", followed by "-" and the
                    ' typed remark when there is one, with single quotes doubled.
                    StrInsert = StrInsert & "'" & SqlText(Trim(CboColl.Text) & " To " & Trim(CboCollTo.Text)) & IIf(Not Trim(TxtRemarks.Text) = "", "-" & Replace(Trim(TxtRemarks.Text), "'", "''"), "") & "',"
                    ' Subitems 7 and 8 go into ChqNo and ChqDate when present; for a worn-out
                    ' source, these are the same subitems the worn-out lookup used as the sale's
                    ' RecIssNo and RDate.
                    If Not Trim(LstAdd.Items(I).SubItems(7).Text) = "" Then
                        StrColumn = StrColumn & "ChqNo,"
                        StrInsert = StrInsert & "'" & SqlText(Trim(LstAdd.Items(I).SubItems(7).Text)) & "',"
                    End If
                    If Not Trim(LstAdd.Items(I).SubItems(8).Text) = "" Then
                        StrColumn = StrColumn & "ChqDate,"
                        StrInsert = StrInsert & "'" & SqlText(Trim(LstAdd.Items(I).SubItems(8).Text)) & "',"
                    End If
                    ' The audit columns record the node, cash counter, source branch, update date
                    ' and time, the user code from the main form's label, edi and de set to 'N',
                    ' the selected project and an EntryPoint naming the source collection type.
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_ID & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "'" & SqlText(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & "',"
                    StrColumn = StrColumn & "Branch,"
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'" & "N" & "',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'" & "N" & "',"
                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & "" & SeleProjectCodeS & ","
                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'Transfer(" & SqlText(Trim(CboColl.Text)) & ")' ,"
                    StrColumn = StrColumn & "RecIss"
                    ' On the source row a positive line amount is an issue ('I') and anything else
                    ' a receipt ('R'); the destination row uses the opposite.
                    If Val(LstAdd.Items(I).SubItems(2).Text) > 0 Then
                        StrInsert = StrInsert & "'I'"
                    Else
                        StrInsert = StrInsert & "'R'"
                    End If
                    MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' The destination Collection row repeats the same line with the destination
                    ' type, RecIssNo PId, the destination branch and the opposite RecIss.
                    StrColumn = "CusCode,"
                    StrInsert = Val(Trim(LstAdd.Items(I).SubItems(1).Text))
                    StrColumn = StrColumn & "RDate,"
                    StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    If DtpTranDate.Checked = True Then
                        StrColumn = StrColumn & "BillDate,"
                        StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                    End If
                    StrColumn = StrColumn & "BillNo,"
                    StrInsert = StrInsert & "'TR" & SqlText(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & Val(CRefNo) & "-" & CTYear & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                    StrColumn = StrColumn & "BType,"
                    If Trim(CboCollTo.Text) = "ADVANCE" Then
                        StrInsert = StrInsert & "'TRAD',"
                    ElseIf Trim(CboCollTo.Text) = "ORDERADVANCE" Then
                        StrInsert = StrInsert & "'TROR',"
                        StrColumn = StrColumn & "OrderNo,"
                        StrInsert = StrInsert & "'" & SqlText(Trim(CboOrderNo.Text)) & "',"
                    Else
                        If Trim(CboCollTo.Text) = "WORN OUT" Then
                            StrInsert = StrInsert & "'TRWO',"
                        Else
                            StrInsert = StrInsert & "'TROU',"
                        End If
                    End If
                    StrColumn = StrColumn & "Pieces,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Weight,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "LessWeight,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "NetWeight,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "PureWeight,"
                    StrInsert = StrInsert & "0,"
                    StrColumn = StrColumn & "Amount,"
                    If Val(LstAdd.Items(I).SubItems(2).Text) > 0 Then
                        StrInsert = StrInsert & Format(Val(LstAdd.Items(I).SubItems(2).Text), "0.00") & ","
                    Else
                        StrInsert = StrInsert & Format(Val(LstAdd.Items(I).SubItems(2).Text) * -1, "0.00") & ","
                    End If
                    StrColumn = StrColumn & "flag,"
                    ' Destination flags are ADR for a positive amount into advance and ADI
                    ' otherwise, OR for order advance, WO for worn out and CR for every other
                    ' type.
                    If Trim(CboCollTo.Text) = "ADVANCE" Then
                        If Val(LstAdd.Items(I).SubItems(2).Text) > 0 Then
                            StrInsert = StrInsert & "'ADR',"
                        Else
                            StrInsert = StrInsert & "'ADI',"
                        End If
                    ElseIf Trim(CboCollTo.Text) = "ORDERADVANCE" Then
                        StrInsert = StrInsert & "'OR',"
                    Else
                        If Trim(CboCollTo.Text) = "WORN OUT" Then
                            StrInsert = StrInsert & "'WO',"
                        Else
                            StrInsert = StrInsert & "'CR',"
                        End If
                    End If
                    StrColumn = StrColumn & "TCusCode,"
                    StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "RefNo,"
                    StrInsert = StrInsert & RpcRefNo & ","
                    StrColumn = StrColumn & "RecIssNo,"
                    StrInsert = StrInsert & PId & ","
                    StrColumn = StrColumn & "YearControl,"
                    StrInsert = StrInsert & "'" & CTYear & "',"
                    StrColumn = StrColumn & "Remarks,"
                    StrInsert = StrInsert & "'" & SqlText(Trim(CboColl.Text) & " To " & Trim(CboCollTo.Text)) & IIf(Not Trim(TxtRemarks.Text) = "", "-" & Replace(Trim(TxtRemarks.Text), "'", "''"), "") & "',"
                    If Not Trim(LstAdd.Items(I).SubItems(7).Text) = "" Then
                        StrColumn = StrColumn & "ChqNo,"
                        StrInsert = StrInsert & "'" & SqlText(Trim(LstAdd.Items(I).SubItems(7).Text)) & "',"
                    End If
                    If Not Trim(LstAdd.Items(I).SubItems(8).Text) = "" Then
                        StrColumn = StrColumn & "ChqDate,"
                        StrInsert = StrInsert & "'" & SqlText(Trim(LstAdd.Items(I).SubItems(8).Text)) & "',"
                    End If
                    StrColumn = StrColumn & "Node_Id,"
                    StrInsert = StrInsert & "'" & Node_ID & "',"
                    StrColumn = StrColumn & "CashCounterCode,"
                    StrInsert = StrInsert & "'" & SqlText(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & "',"
                    StrColumn = StrColumn & "Branch,"
                    ' Only this destination row uses CboBranchTo as its Branch; the bill number
                    ' still carries the source branch code.
                    StrInsert = StrInsert & Val(Trim(Mid(CboBranchTo.Text, InStr(Trim(CboBranchTo.Text), "`") + 1))) & ","
                    StrColumn = StrColumn & "updated,"
                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                    StrColumn = StrColumn & "upstaff,"
                    StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                    StrColumn = StrColumn & "uptime,"
                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                    StrColumn = StrColumn & "edi,"
                    StrInsert = StrInsert & "'" & "N" & "',"
                    StrColumn = StrColumn & "de,"
                    StrInsert = StrInsert & "'" & "N" & "',"
                    StrColumn = StrColumn & "ProjectCode,"
                    StrInsert = StrInsert & "" & SeleProjectCodeS & ","
                    StrColumn = StrColumn & "EntryPoint,"
                    StrInsert = StrInsert & "'Transfer(" & SqlText(Trim(CboColl.Text)) & ")' ,"
                    StrColumn = StrColumn & "RecIss"
                    If Val(LstAdd.Items(I).SubItems(2).Text) > 0 Then
                        StrInsert = StrInsert & "'R'"
                    Else
                        StrInsert = StrInsert & "'I'"
                    End If
                    MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                    MainForm.StrSqlT.ExecuteNonQuery()
                    ' A worn-out transfer marks the sale found earlier as adjusted in both Sales
                    ' and SalesStone. It records the transfer RefNo, bill number, date, branch,
                    ' counter, node, staff and time. Only receipt rows with BillType EXR, EXP or
                    ' PUR from sales or order delivery that match the captured RefNo, YearControl
                    ' and BillNo are touched. Rows already adjusted are excluded by the where
                    ' clause.
                    If Trim(CboColl.Text) = "WORN OUT" Then
                        MainForm.StrSqlT.CommandText = "Update Sales Set Transfered='',Adjt='Y',AdjtRefNo=" & RpcRefNo & ",AdjtBillNo='" & SqlText(TranBillNo) & "',AdjtDated='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',AdjtBranch=" & Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)) & ",AdjtCashCounterCode='" & SqlText(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & "',AdjtNode_ID='" & Trim(Node_ID) & "',AdjtStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",AdjtUpDated='" & Now.ToString("dd/MMM/yyyy") & "',AdjtUpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(Adjt,'')<>'Y' and RecIss='R' and isnull(BillType,'') in('EXR','EXP','PUR') and isnull(EntryPoint,'') in('SALES','ORDER DELIVERY') and RecIssNo=" & Val(Trim(LstAdd.Items(I).SubItems(7).Text)) & " and RefNo=" & Val(MaxRefNo) & " and YearControl='" & SqlText(Trim(MaxYearControl)) & "' and BillNo='" & SqlText(Trim(MaxBillNo)) & "' and RDate='" & SqlText(Trim(LstAdd.Items(I).SubItems(8).Text)) & "' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
                        MainForm.StrSqlT.ExecuteNonQuery()
                        MainForm.StrSqlT.CommandText = "Update SalesStone Set Transfered='',Adjt='Y',AdjtRefNo=" & RpcRefNo & ",AdjtBillNo='" & SqlText(TranBillNo) & "',AdjtDated='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',AdjtBranch=" & Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)) & ",AdjtCashCounterCode='" & SqlText(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & "',AdjtNode_ID='" & Trim(Node_ID) & "',AdjtStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",AdjtUpDated='" & Now.ToString("dd/MMM/yyyy") & "',AdjtUpTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where isnull(Adjt,'')<>'Y' and RecIss='R' and isnull(BillType,'') in('EXR','EXP','PUR') and isnull(EntryPoint,'') in('SALES','ORDER DELIVERY') and RecIssNo=" & Val(Trim(LstAdd.Items(I).SubItems(7).Text)) & " and RefNo=" & Val(MaxRefNo) & " and YearControl='" & SqlText(Trim(MaxYearControl)) & "' and BillNo='" & SqlText(Trim(MaxBillNo)) & "' and RDate='" & SqlText(Trim(LstAdd.Items(I).SubItems(8).Text)) & "' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ""
                        MainForm.StrSqlT.ExecuteNonQuery()
                    End If
                Next

                ' TCount counts the used grid rows and TnetAmt adds up their signed amounts;
                ' together they control how discount, TDS and Others are spread across the rows.
                Dim TCount As Integer = 0
                Dim CCount As Integer = 0
                Dim TnetAmt As Double = 0
                With Msf
                    For I = 1 To .Rows.Count - 1
                        If Not Val(.Item(I, 6)) = 0 Then
                            TCount = TCount + 1
                            TnetAmt = TnetAmt + Val(.Item(I, 6))
                        End If
                    Next
                    Dim DiscountAmt As Double
                    Dim TDSAMT As Double
                    Dim DiscPer As Double
                    Dim TDSPER As Double
                    Dim OthersAmt As Double
                    Dim OthersPER As Double
                    DiscountAmt = 0
                    TDSAMT = 0
                    TDSPER = 0
                    OthersAmt = 0
                    DiscPer = 0
                    OthersPER = 0
                    ' Each entered charge becomes a ratio of the grid total; e.g. a discount of
                    ' 100 over a total of 1,000 gives 0.1. A charge of 0 leaves its ratio at 0.
                    If Not Val(TxtDiscount.Text) = 0 Then
                        DiscPer = Val(TxtDiscount.Text) / Val(TnetAmt)
                    End If
                    If Not Val(TxtTDS.Text) = 0 Then
                        TDSPER = Val(TxtTDS.Text) / Val(TnetAmt)
                    End If
                    If Not Val(TxtOthers.Text) = 0 Then
                        OthersPER = Val(TxtOthers.Text) / Val(TnetAmt)
                    End If

                    ' DiscountAmt, OthersAmt and TDSAMT start at the full entered amounts and act
                    ' as running remainders, reduced by each share written.
                    DiscountAmt = Val(TxtDiscount.Text)
                    OthersAmt = Val(TxtOthers.Text)
                    TDSAMT = Val(TxtTDS.Text)
                    ' For each used grid row this loop writes a source OutStanding row, a
                    ' destination OutStanding row against AdvanceCode, an OutStandingBranch row,
                    ' and two Collection rows: one for the bill's customer and one for the
                    ' AdvanceCode account. CCount counts the used rows reached so far, so TCount =
                    ' CCount marks the last one.
                    For I = 1 To .Rows.Count - 1
                        If Not Val(.Item(I, 6)) = 0 Then
                            CCount = CCount + 1
                            StrColumn = "CusCode,"
                            StrInsert = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "AgainstCusCode,"
                            ' In the source OutStanding row, CusCode is the party and
                            ' AgainstCusCode is the row's code from column 8. The invoice comes
                            ' from column 1, the bill number from column 7 and the bill date from
                            ' column 10.
                            StrInsert = StrInsert & Val(.Item(I, 8)) & ","
                            StrColumn = StrColumn & "RDate,"
                            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "BillDate,"
                            StrInsert = StrInsert & "'" & SqlText(Trim(CStr(.Item(I, 10)))) & "',"
                            StrColumn = StrColumn & "DueDate,"
                            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "InvoiceNo,"
                            StrInsert = StrInsert & "'" & SqlText(Trim(CStr(.Item(I, 1)))) & "',"
                            StrColumn = StrColumn & "BillNo,"
                            StrInsert = StrInsert & "'" & SqlText(Trim(CStr(.Item(I, 7)))) & "',"
                            StrColumn = StrColumn & "BType,"
                            If Trim(CboColl.Text) = "ADVANCE" Then
                                StrInsert = StrInsert & "'TRAD',"
                            ElseIf Trim(CboColl.Text) = "ORDERADVANCE" Then
                                StrInsert = StrInsert & "'TROR',"
                                StrColumn = StrColumn & "OrderNo,"
                                StrInsert = StrInsert & "'" & SqlText(Trim(CboOrderNo.Text)) & "',"
                            Else
                                If Trim(CboColl.Text) = "WORN OUT" Then
                                    StrInsert = StrInsert & "'TRWO',"
                                Else
                                    StrInsert = StrInsert & "'TROU',"
                                End If
                            End If
                            ' Only an advance source sets Flag, to AD; other source kinds leave
                            ' the column out.
                            If Trim(CboColl.Text) = "ADVANCE" Then
                                StrColumn = StrColumn & "Flag,"
                                StrInsert = StrInsert & "'" & "AD" & "',"
                            End If
                            StrColumn = StrColumn & "Amount,"
                            If Val(Trim(CStr(.Item(I, 6)))) > 0 Then
                                StrInsert = StrInsert & Format(Val(Trim(CStr(.Item(I, 6)))), "0.00") & ","
                            Else
                                StrInsert = StrInsert & Format(Val(Trim(CStr(.Item(I, 6)))) * -1, "0.00") & ","
                            End If
                            StrColumn = StrColumn & "Weight,"
                            ' Weight comes from column 11, with an empty cell read as 0, and is
                            ' stored with three decimals.
                            StrInsert = StrInsert & Format(Val(Trim(.Item(I, 11) & "")), "0.000") & ","
                            ' For every row before the last, a charge's share is the ratio times
                            ' the row amount, rounded to a whole number; e.g. 0.1 × 333 = 33.3
                            ' gives 33.00, and that share is taken off the running remainder. The
                            ' last used row writes the current remainder instead. With no charge
                            ' entered, the remainder is 0 and 0.00 is written.
                            StrColumn = StrColumn & "Discount,"
                            If Not Val(TxtDiscount.Text) = 0 Then
                                If TCount = CCount Then
                                    StrInsert = StrInsert & Format(Val(DiscountAmt), "0.00") & ","
                                Else
                                    StrInsert = StrInsert & Format(Val(Format(DiscPer * Val(Trim(CStr(.Item(I, 6)))), "0")), "0.00") & ","
                                    DiscountAmt = DiscountAmt - Format(DiscPer * Val(Trim(CStr(.Item(I, 6)))), "0")
                                End If
                            Else
                                StrInsert = StrInsert & Format(Val(DiscountAmt), "0.00") & ","
                            End If
                            StrColumn = StrColumn & "TDS,"
                            If Not Val(TxtTDS.Text) = 0 Then
                                If TCount = CCount Then
                                    StrInsert = StrInsert & Format(Val(TDSAMT), "0.00") & ","
                                Else
                                    StrInsert = StrInsert & Format(Val(Format(TDSPER * Val(Trim(CStr(.Item(I, 6)))), "0")), "0.00") & ","
                                    TDSAMT = TDSAMT - Format(TDSPER * Val(Trim(CStr(.Item(I, 6)))), "0")
                                End If
                            Else
                                StrInsert = StrInsert & Format(Val(TDSAMT), "0.00") & ","
                            End If
                            StrColumn = StrColumn & "Others,"
                            If Not Val(TxtOthers.Text) = 0 Then
                                If TCount = CCount Then
                                    StrInsert = StrInsert & Format(Val(OthersAmt), "0.00") & ","
                                Else
                                    StrInsert = StrInsert & Format(Val(Format(OthersPER * Val(Trim(CStr(.Item(I, 6)))), "0")), "0.00") & ","
                                    OthersAmt = OthersAmt - Format(OthersPER * Val(Trim(CStr(.Item(I, 6)))), "0")
                                End If
                            Else
                                StrInsert = StrInsert & Format(Val(OthersAmt), "0.00") & ","
                            End If
                            ' OthersAcCode is the code after the backtick in CboOthers, or 0 when
                            ' none is chosen.
                            StrColumn = StrColumn & "OthersAcCode,"
                            StrInsert = StrInsert & Val(Trim(Mid(CboOthers.Text, InStr(Trim(CboOthers.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "RefNo,"
                            StrInsert = StrInsert & RpcRefNo & ","
                            StrColumn = StrColumn & "RecIssNo,"
                            StrInsert = StrInsert & Val(CRefNo) & ","
                            StrColumn = StrColumn & "YearControl,"
                            StrInsert = StrInsert & "'" & CTYear & "',"
                            StrColumn = StrColumn & "Remarks,"
                            ' Here Remarks name the source and destination branches, using the
                            ' text before each backtick. Both branch texts need a backtick here:
                            ' without one, Mid gets a negative length and raises an error that
                            ' goes to the handler.
                            StrInsert = StrInsert & "'" & SqlText(Trim(Mid(CboBranch.Text, 1, InStr(Trim(CboBranch.Text), "`") - 1)) & " To " & Trim(Mid(CboBranchTo.Text, 1, InStr(Trim(CboBranchTo.Text), "`") - 1))) & IIf(Not Trim(TxtRemarks.Text) = "", "-" & Replace(Trim(TxtRemarks.Text), "'", "''"), "") & "',"
                            ' The cheque number and date come from the form's cheque fields, not
                            ' from the list lines, and both are written only when a cheque number
                            ' has been typed.
                            If Not Trim(TxtChqNo.Text) = "" Then
                                StrColumn = StrColumn & "ChqNo,"
                                StrInsert = StrInsert & "'" & Replace(Trim(TxtChqNo.Text), "'", "''") & "',"
                            End If
                            If Not Trim(TxtChqNo.Text) = "" Then
                                StrColumn = StrColumn & "ChqDate,"
                                StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy") & "',"
                            End If
                            StrColumn = StrColumn & "Node_Id,"
                            StrInsert = StrInsert & "'" & Node_ID & "',"
                            StrColumn = StrColumn & "CashCounterCode,"
                            StrInsert = StrInsert & "'" & SqlText(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & "',"
                            StrColumn = StrColumn & "Branch,"
                            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "TransBranch,"
                            StrInsert = StrInsert & Val(Trim(Mid(CboBranchTo.Text, InStr(Trim(CboBranchTo.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "TransType,"
                            ' Both OutStanding rows carry TransType OUTSTI, the current company
                            ' code and TransferCompCode; RecPay is always 'R'.
                            StrInsert = StrInsert & "'OUTSTI'" & ","
                            StrColumn = StrColumn & "TransCompCode,"
                            StrInsert = StrInsert & "'" & TransferCompCode & "',"
                            StrColumn = StrColumn & "CompCode,"
                            StrInsert = StrInsert & "'" & UCase(Trim(compcode)) & "',"
                            StrColumn = StrColumn & "ProjectCode,"
                            StrInsert = StrInsert & "" & SeleProjectCodeS & ","
                            StrColumn = StrColumn & "updated,"
                            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "upstaff,"
                            StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                            StrColumn = StrColumn & "uptime,"
                            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                            StrColumn = StrColumn & "edi,"
                            StrInsert = StrInsert & "'" & "N" & "',"
                            StrColumn = StrColumn & "de,"
                            StrInsert = StrInsert & "'" & "N" & "',"
                            StrColumn = StrColumn & "RecPay,"
                            StrInsert = StrInsert & "'" & "R" & "',"
                            StrColumn = StrColumn & "EntryPoint,"
                            StrInsert = StrInsert & "'Transfer(" & SqlText(Trim(CboColl.Text)) & ")' ,"
                            StrColumn = StrColumn & "RecIss"
                            ' A positive row amount gives RecIss 'R' on the source OutStanding
                            ' row; the destination OutStanding row and the OutStandingBranch row
                            ' use 'I' for the same amount.
                            If Val(Trim(CStr(.Item(I, 6)))) > 0 Then
                                StrInsert = StrInsert & "'R'"
                            Else
                                StrInsert = StrInsert & "'I'"
                            End If
                            MainForm.StrSqlT.CommandText = "insert into OutStanding(" & StrColumn & ") values (" & StrInsert & ")"
                            MainForm.StrSqlT.ExecuteNonQuery()

                            ' The destination OutStanding row has the same party, but
                            ' AgainstCusCode is the destination account AdvanceCode, the bill date
                            ' is the transaction date and RecIssNo is PId.
                            StrColumn = "CusCode,"
                            StrInsert = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "AgainstCusCode,"
                            StrInsert = StrInsert & Val(AdvanceCode) & ","
                            StrColumn = StrColumn & "RDate,"
                            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "BillDate,"
                            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "DueDate,"
                            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "InvoiceNo,"
                            StrInsert = StrInsert & "'" & SqlText(Trim(CStr(.Item(I, 1)))) & "',"
                            StrColumn = StrColumn & "BType,"
                            ' Advance, worn-out and other destinations use the generated "TR..."
                            ' bill number, each with its own BType.
                            If Trim(CboCollTo.Text) = "ADVANCE" Then
                                StrInsert = StrInsert & "'TRAD',"
                                StrColumn = StrColumn & "BillNo,"
                                StrInsert = StrInsert & "'TR" & SqlText(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & Val(CRefNo) & "-" & CTYear & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                            Else
                                ' An order-advance destination uses the order number as its bill
                                ' number. For weight-type orders it also stores the Rate and
                                ' Weight = total / Rate to three decimals; e.g. a total of 60,000
                                ' at a rate of 6,000 gives 10.000.
                                If Trim(CboCollTo.Text) = "ORDERADVANCE" Then
                                    StrInsert = StrInsert & "'TROR',"
                                    StrColumn = StrColumn & "OrderNo,"
                                    StrInsert = StrInsert & "'" & SqlText(Trim(CboOrderNo.Text)) & "',"
                                    StrColumn = StrColumn & "BillNo,"
                                    StrInsert = StrInsert & "'" & SqlText(Trim(CboOrderNo.Text)) & "',"
                                    If OrderType = "WT" Then
                                        StrColumn = StrColumn & "Weight,"
                                        StrInsert = StrInsert & Format(Val(TxtTotal.Text) / Val(Rate), "0.000") & ","
                                        StrColumn = StrColumn & "Rate,"
                                        StrInsert = StrInsert & Format(Val(Rate), "0.00") & ","
                                    End If
                                Else
                                    If Trim(CboCollTo.Text) = "WORN OUT" Then
                                        StrInsert = StrInsert & "'TRWO',"
                                        StrColumn = StrColumn & "BillNo,"
                                        StrInsert = StrInsert & "'TR" & SqlText(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & Val(CRefNo) & "-" & CTYear & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                                    Else
                                        StrInsert = StrInsert & "'TROU',"
                                        StrColumn = StrColumn & "BillNo,"
                                        StrInsert = StrInsert & "'TR" & SqlText(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & Val(CRefNo) & "-" & CTYear & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                                    End If
                                End If
                            End If
                            If Trim(CboCollTo.Text) = "ADVANCE" Then
                                StrColumn = StrColumn & "Flag,"
                                StrInsert = StrInsert & "'" & "AD" & "',"
                            End If
                            StrColumn = StrColumn & "Amount,"
                            If Val(Trim(CStr(.Item(I, 6)))) > 0 Then
                                StrInsert = StrInsert & Format(Val(Trim(CStr(.Item(I, 6)))), "0.00") & ","
                            Else
                                StrInsert = StrInsert & Format(Val(Trim(CStr(.Item(I, 6)))) * -1, "0.00") & ","
                            End If
                            StrColumn = StrColumn & "Discount,"
                            If Not Val(TxtDiscount.Text) = 0 Then
                                If TCount = CCount Then
                                    StrInsert = StrInsert & Format(Val(DiscountAmt), "0.00") & ","
                                Else
                                    StrInsert = StrInsert & Format(Val(Format(DiscPer * Val(Trim(CStr(.Item(I, 6)))), "0")), "0.00") & ","
                                    DiscountAmt = DiscountAmt - Format(DiscPer * Val(Trim(CStr(.Item(I, 6)))), "0")
                                End If
                            Else
                                StrInsert = StrInsert & Format(Val(DiscountAmt), "0.00") & ","
                            End If
                            StrColumn = StrColumn & "TDS,"
                            If Not Val(TxtTDS.Text) = 0 Then
                                If TCount = CCount Then
                                    StrInsert = StrInsert & Format(Val(TDSAMT), "0.00") & ","
                                Else
                                    StrInsert = StrInsert & Format(Val(Format(TDSPER * Val(Trim(CStr(.Item(I, 6)))), "0")), "0.00") & ","
                                    TDSAMT = TDSAMT - Format(TDSPER * Val(Trim(CStr(.Item(I, 6)))), "0")
                                End If
                            Else
                                StrInsert = StrInsert & Format(Val(TDSAMT), "0.00") & ","
                            End If
                            StrColumn = StrColumn & "Others,"
                            If Not Val(TxtOthers.Text) = 0 Then
                                If TCount = CCount Then
                                    StrInsert = StrInsert & Format(Val(OthersAmt), "0.00") & ","
                                Else
                                    StrInsert = StrInsert & Format(Val(Format(OthersPER * Val(Trim(CStr(.Item(I, 6)))), "0")), "0.00") & ","
                                    OthersAmt = OthersAmt - Format(OthersPER * Val(Trim(CStr(.Item(I, 6)))), "0")
                                End If
                            Else
                                StrInsert = StrInsert & Format(Val(OthersAmt), "0.00") & ","
                            End If
                            StrColumn = StrColumn & "OthersAcCode,"
                            StrInsert = StrInsert & Val(Trim(Mid(CboOthers.Text, InStr(Trim(CboOthers.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "RefNo,"
                            StrInsert = StrInsert & RpcRefNo & ","
                            StrColumn = StrColumn & "RecIssNo,"
                            StrInsert = StrInsert & PId & ","
                            StrColumn = StrColumn & "YearControl,"
                            StrInsert = StrInsert & "'" & CTYear & "',"
                            StrColumn = StrColumn & "Remarks,"
                            StrInsert = StrInsert & "'" & SqlText(Trim(CboColl.Text) & " To " & Trim(CboCollTo.Text)) & IIf(Not Trim(TxtRemarks.Text) = "", "-" & Replace(Trim(TxtRemarks.Text), "'", "''"), "") & "',"
                            If Not Trim(TxtChqNo.Text) = "" Then
                                StrColumn = StrColumn & "ChqNo,"
                                StrInsert = StrInsert & "'" & Replace(Trim(TxtChqNo.Text), "'", "''") & "',"
                            End If
                            If Not Trim(TxtChqNo.Text) = "" Then
                                StrColumn = StrColumn & "ChqDate,"
                                StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy") & "',"
                            End If
                            StrColumn = StrColumn & "Node_Id,"
                            StrInsert = StrInsert & "'" & Node_ID & "',"
                            StrColumn = StrColumn & "CashCounterCode,"
                            StrInsert = StrInsert & "'" & SqlText(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & "',"
                            StrColumn = StrColumn & "Branch,"
                            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "TransBranch,"
                            StrInsert = StrInsert & Val(Trim(Mid(CboBranchTo.Text, InStr(Trim(CboBranchTo.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "TransType,"
                            StrInsert = StrInsert & "'OUTSTI'" & ","
                            StrColumn = StrColumn & "TransCompCode,"
                            StrInsert = StrInsert & "'" & TransferCompCode & "',"
                            StrColumn = StrColumn & "CompCode,"
                            StrInsert = StrInsert & "'" & UCase(Trim(compcode)) & "',"
                            StrColumn = StrColumn & "ProjectCode,"
                            StrInsert = StrInsert & "" & SeleProjectCodeS & ","
                            StrColumn = StrColumn & "updated,"
                            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "upstaff,"
                            StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                            StrColumn = StrColumn & "uptime,"
                            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                            StrColumn = StrColumn & "edi,"
                            StrInsert = StrInsert & "'" & "N" & "',"
                            StrColumn = StrColumn & "de,"
                            StrInsert = StrInsert & "'" & "N" & "',"
                            StrColumn = StrColumn & "RecPay,"
                            StrInsert = StrInsert & "'" & "R" & "',"
                            StrColumn = StrColumn & "EntryPoint,"
                            StrInsert = StrInsert & "'Transfer(" & SqlText(Trim(CboColl.Text)) & ")' ,"
                            StrColumn = StrColumn & "RecIss"
                            If Val(Trim(CStr(.Item(I, 6)))) > 0 Then
                                StrInsert = StrInsert & "'I'"
                            Else
                                StrInsert = StrInsert & "'R'"
                            End If
                            MainForm.StrSqlT.CommandText = "insert into OutStanding(" & StrColumn & ") values (" & StrInsert & ")"
                            MainForm.StrSqlT.ExecuteNonQuery()

                            ' The OutStandingBranch row follows the source OutStanding row, but it
                            ' also stores BRecdRefNo equal to RefNo and takes its TransType from
                            ' the destination kind (TRAD, TROR, TRWO or TROU).
                            StrColumn = "CusCode,"
                            StrInsert = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "AgainstCusCode,"
                            StrInsert = StrInsert & Val(.Item(I, 8)) & ","
                            StrColumn = StrColumn & "RDate,"
                            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "BillDate,"
                            StrInsert = StrInsert & "'" & SqlText(Trim(CStr(.Item(I, 10)))) & "',"
                            StrColumn = StrColumn & "DueDate,"
                            StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "InvoiceNo,"
                            StrInsert = StrInsert & "'" & SqlText(Trim(CStr(.Item(I, 1)))) & "',"
                            StrColumn = StrColumn & "BillNo,"
                            StrInsert = StrInsert & "'" & SqlText(Trim(CStr(.Item(I, 7)))) & "',"
                            StrColumn = StrColumn & "BType,"
                            If Trim(CboColl.Text) = "ADVANCE" Then
                                StrInsert = StrInsert & "'TRAD',"
                            ElseIf Trim(CboColl.Text) = "ORDERADVANCE" Then
                                StrInsert = StrInsert & "'TROR',"
                                StrColumn = StrColumn & "OrderNo,"
                                StrInsert = StrInsert & "'" & SqlText(Trim(CboOrderNo.Text)) & "',"
                            Else
                                If Trim(CboColl.Text) = "WORN OUT" Then
                                    StrInsert = StrInsert & "'TRWO',"
                                Else
                                    StrInsert = StrInsert & "'TROU',"
                                End If
                            End If
                            ' Flag AD depends on the destination being an advance here, while
                            ' BType still follows the source kind.
                            If Trim(CboCollTo.Text) = "ADVANCE" Then
                                StrColumn = StrColumn & "Flag,"
                                StrInsert = StrInsert & "'" & "AD" & "',"
                            End If
                            StrColumn = StrColumn & "Amount,"
                            If Val(Trim(CStr(.Item(I, 6)))) > 0 Then
                                StrInsert = StrInsert & Format(Val(Trim(CStr(.Item(I, 6)))), "0.00") & ","
                            Else
                                StrInsert = StrInsert & Format(Val(Trim(CStr(.Item(I, 6)))) * -1, "0.00") & ","
                            End If
                            StrColumn = StrColumn & "Weight,"
                            StrInsert = StrInsert & Format(Val(Trim(.Item(I, 11) & "")), "0.000") & ","
                            StrColumn = StrColumn & "Discount,"
                            If Not Val(TxtDiscount.Text) = 0 Then
                                If TCount = CCount Then
                                    StrInsert = StrInsert & Format(Val(DiscountAmt), "0.00") & ","
                                Else
                                    StrInsert = StrInsert & Format(Val(Format(DiscPer * Val(Trim(CStr(.Item(I, 6)))), "0")), "0.00") & ","
                                    DiscountAmt = DiscountAmt - Format(DiscPer * Val(Trim(CStr(.Item(I, 6)))), "0")
                                End If
                            Else
                                StrInsert = StrInsert & Format(Val(DiscountAmt), "0.00") & ","
                            End If
                            StrColumn = StrColumn & "TDS,"
                            If Not Val(TxtTDS.Text) = 0 Then
                                If TCount = CCount Then
                                    StrInsert = StrInsert & Format(Val(TDSAMT), "0.00") & ","
                                Else
                                    StrInsert = StrInsert & Format(Val(Format(TDSPER * Val(Trim(CStr(.Item(I, 6)))), "0")), "0.00") & ","
                                    TDSAMT = TDSAMT - Format(TDSPER * Val(Trim(CStr(.Item(I, 6)))), "0")
                                End If
                            Else
                                StrInsert = StrInsert & Format(Val(TDSAMT), "0.00") & ","
                            End If
                            StrColumn = StrColumn & "Others,"
                            If Not Val(TxtOthers.Text) = 0 Then
                                If TCount = CCount Then
                                    StrInsert = StrInsert & Format(Val(OthersAmt), "0.00") & ","
                                Else
                                    StrInsert = StrInsert & Format(Val(Format(OthersPER * Val(Trim(CStr(.Item(I, 6)))), "0")), "0.00") & ","
                                    OthersAmt = OthersAmt - Format(OthersPER * Val(Trim(CStr(.Item(I, 6)))), "0")
                                End If
                            Else
                                StrInsert = StrInsert & Format(Val(OthersAmt), "0.00") & ","
                            End If
                            StrColumn = StrColumn & "OthersAcCode,"
                            StrInsert = StrInsert & Val(Trim(Mid(CboOthers.Text, InStr(Trim(CboOthers.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "RefNo,"
                            StrInsert = StrInsert & RpcRefNo & ","
                            StrColumn = StrColumn & "BRecdRefNo,"
                            StrInsert = StrInsert & RpcRefNo & ","
                            StrColumn = StrColumn & "RecIssNo,"
                            StrInsert = StrInsert & Val(CRefNo) & ","
                            StrColumn = StrColumn & "YearControl,"
                            StrInsert = StrInsert & "'" & CTYear & "',"
                            StrColumn = StrColumn & "Remarks,"
                            StrInsert = StrInsert & "'" & SqlText(Trim(Mid(CboBranch.Text, 1, InStr(Trim(CboBranch.Text), "`") - 1)) & " To " & Trim(Mid(CboBranchTo.Text, 1, InStr(Trim(CboBranchTo.Text), "`") - 1))) & IIf(Not Trim(TxtRemarks.Text) = "", "-" & Replace(Trim(TxtRemarks.Text), "'", "''"), "") & "',"
                            If Not Trim(TxtChqNo.Text) = "" Then
                                StrColumn = StrColumn & "ChqNo,"
                                StrInsert = StrInsert & "'" & Replace(Trim(TxtChqNo.Text), "'", "''") & "',"
                            End If
                            If Not Trim(TxtChqNo.Text) = "" Then
                                StrColumn = StrColumn & "ChqDate,"
                                StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy") & "',"
                            End If
                            StrColumn = StrColumn & "Node_Id,"
                            StrInsert = StrInsert & "'" & Node_ID & "',"
                            StrColumn = StrColumn & "CashCounterCode,"
                            StrInsert = StrInsert & "'" & SqlText(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & "',"
                            StrColumn = StrColumn & "Branch,"
                            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "TransBranch,"
                            StrInsert = StrInsert & Val(Trim(Mid(CboBranchTo.Text, InStr(Trim(CboBranchTo.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "TransType,"
                            If Trim(CboCollTo.Text) = "ADVANCE" Then
                                StrInsert = StrInsert & "'TRAD',"
                            Else
                                If Trim(CboCollTo.Text) = "ORDERADVANCE" Then
                                    StrInsert = StrInsert & "'TROR',"
                                Else
                                    If Trim(CboCollTo.Text) = "WORN OUT" Then
                                        StrInsert = StrInsert & "'TRWO',"
                                    Else
                                        StrInsert = StrInsert & "'TROU',"
                                    End If
                                End If
                            End If
                            StrColumn = StrColumn & "TransCompCode,"
                            StrInsert = StrInsert & "'" & TransferCompCode & "',"
                            StrColumn = StrColumn & "CompCode,"
                            StrInsert = StrInsert & "'" & UCase(Trim(compcode)) & "',"
                            StrColumn = StrColumn & "ProjectCode,"
                            StrInsert = StrInsert & "" & SeleProjectCodeS & ","
                            StrColumn = StrColumn & "updated,"
                            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "upstaff,"
                            StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                            StrColumn = StrColumn & "uptime,"
                            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                            StrColumn = StrColumn & "edi,"
                            StrInsert = StrInsert & "'" & "N" & "',"
                            StrColumn = StrColumn & "de,"
                            StrInsert = StrInsert & "'" & "N" & "',"
                            StrColumn = StrColumn & "RecPay,"
                            StrInsert = StrInsert & "'" & "R" & "',"
                            StrColumn = StrColumn & "EntryPoint,"
                            StrInsert = StrInsert & "'Transfer(" & SqlText(Trim(CboColl.Text)) & ")' ,"
                            StrColumn = StrColumn & "RecIss"
                            If Val(Trim(.Item(I, 6))) > 0 Then
                                StrInsert = StrInsert & "'I'"
                            Else
                                StrInsert = StrInsert & "'R'"
                            End If
                            MainForm.StrSqlT.CommandText = "insert into OutStandingBranch(" & StrColumn & ") values (" & StrInsert & ")"
                            MainForm.StrSqlT.ExecuteNonQuery()

                            ' In the customer-side Collection row, CusCode is the grid row's code
                            ' from column 8. When that code is 0, CUSTCODE is used if CHKCUSTOMER
                            ' is ticked and the party code otherwise. The row uses the generated
                            ' bill number and RecIssNo CRefNo, and its flag follows the source
                            ' kind: ADR or ADI by sign for advance, then OR, WO and CR.
                            StrColumn = "CusCode,"
                            If Val(Trim(CStr(.Item(I, 8)))) = 0 Then
                                If CHKCUSTOMER.Checked = True Then
                                    StrInsert = CUSTCODE
                                Else
                                    StrInsert = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))
                                End If
                            Else
                                StrInsert = Val(Trim(CStr(.Item(I, 8))))
                            End If
                            StrColumn = StrColumn & "RDate,"
                            StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                            If DtpTranDate.Checked = True Then
                                StrColumn = StrColumn & "BillDate,"
                                StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                            End If
                            StrColumn = StrColumn & "InvoiceNo,"
                            StrInsert = StrInsert & "'" & SqlText(Trim(CStr(.Item(I, 1)))) & "',"
                            StrColumn = StrColumn & "BillNo,"
                            StrInsert = StrInsert & "'TR" & SqlText(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & Val(CRefNo) & "-" & CTYear & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                            StrColumn = StrColumn & "BType,"
                            If Trim(CboColl.Text) = "ADVANCE" Then
                                StrInsert = StrInsert & "'TRAD',"
                                StrColumn = StrColumn & "Flag,"
                                If Val(.Item(I, 6)) > 0 Then
                                    StrInsert = StrInsert & "'ADR',"
                                Else
                                    StrInsert = StrInsert & "'ADI',"
                                End If
                            Else
                                If Trim(CboColl.Text) = "ORDERADVANCE" Then
                                    StrInsert = StrInsert & "'TROR',"
                                    StrColumn = StrColumn & "OrderNo,"
                                    StrInsert = StrInsert & "'" & SqlText(Trim(CboOrderNo.Text)) & "',"
                                    StrColumn = StrColumn & "flag,"
                                    StrInsert = StrInsert & "'OR',"
                                Else
                                    If Trim(CboColl.Text) = "WORN OUT" Then
                                        StrInsert = StrInsert & "'TRWO',"
                                        StrColumn = StrColumn & "flag,"
                                        StrInsert = StrInsert & "'WO',"
                                    Else
                                        StrInsert = StrInsert & "'TROU',"
                                        StrColumn = StrColumn & "flag,"
                                        StrInsert = StrInsert & "'CR',"
                                    End If
                                End If
                            End If
                            ' Collection rows written by a transfer carry no pieces or weights;
                            ' those columns are set to 0.
                            StrColumn = StrColumn & "Pieces,"
                            StrInsert = StrInsert & "0,"
                            StrColumn = StrColumn & "Weight,"
                            StrInsert = StrInsert & "0,"
                            StrColumn = StrColumn & "LessWeight,"
                            StrInsert = StrInsert & "0,"
                            StrColumn = StrColumn & "NetWeight,"
                            StrInsert = StrInsert & "0,"
                            StrColumn = StrColumn & "PureWeight,"
                            StrInsert = StrInsert & "0,"
                            StrColumn = StrColumn & "Amount,"
                            If Val(Val(.Item(I, 6))) > 0 Then
                                StrInsert = StrInsert & Format(Val(Val(.Item(I, 6))), "0.00") & ","
                            Else
                                StrInsert = StrInsert & Format(Val(Val(.Item(I, 6))) * -1, "0.00") & ","
                            End If
                            StrColumn = StrColumn & "TCusCode,"
                            StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "AgainstCusCode,"
                            StrInsert = StrInsert & Val(.Item(I, 8)) & ","
                            StrColumn = StrColumn & "RefNo,"
                            StrInsert = StrInsert & RpcRefNo & ","
                            StrColumn = StrColumn & "RecIssNo,"
                            StrInsert = StrInsert & "" & CRefNo & ","
                            StrColumn = StrColumn & "YearControl,"
                            StrInsert = StrInsert & "'" & CTYear & "',"
                            StrColumn = StrColumn & "Remarks,"
                            StrInsert = StrInsert & "'" & SqlText(Trim(CboColl.Text) & " To " & Trim(CboCollTo.Text)) & IIf(Not Trim(TxtRemarks.Text) = "", "-" & Replace(Trim(TxtRemarks.Text), "'", "''"), "") & "',"
                            If Not Trim(TxtChqNo.Text) = "" Then
                                StrColumn = StrColumn & "ChqNo,"
                                StrInsert = StrInsert & "'" & Replace(Trim(TxtChqNo.Text), "'", "''") & "',"
                            End If
                            If Not Trim(TxtChqNo.Text) = "" Then
                                StrColumn = StrColumn & "ChqDate,"
                                StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy") & "',"
                            End If
                            StrColumn = StrColumn & "Node_Id,"
                            StrInsert = StrInsert & "'" & Node_ID & "',"
                            StrColumn = StrColumn & "CashCounterCode,"
                            StrInsert = StrInsert & "'" & SqlText(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & "',"
                            StrColumn = StrColumn & "Branch,"
                            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "updated,"
                            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "upstaff,"
                            StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                            StrColumn = StrColumn & "uptime,"
                            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                            StrColumn = StrColumn & "edi,"
                            StrInsert = StrInsert & "'" & "N" & "',"
                            StrColumn = StrColumn & "de,"
                            StrInsert = StrInsert & "'" & "N" & "',"
                            StrColumn = StrColumn & "ProjectCode,"
                            StrInsert = StrInsert & "" & SeleProjectCodeS & ","
                            StrColumn = StrColumn & "EntryPoint,"
                            StrInsert = StrInsert & "'Transfer(" & SqlText(Trim(CboColl.Text)) & ")' ,"
                            StrColumn = StrColumn & "RecIss"
                            If Val(Trim(.Item(I, 6))) > 0 Then
                                StrInsert = StrInsert & "'R'"
                            Else
                                StrInsert = StrInsert & "'I'"
                            End If
                            MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                            MainForm.StrSqlT.ExecuteNonQuery()
                            ' In the account-side Collection row, CusCode is AdvanceCode and
                            ' RecIssNo is PId. For an advance destination, the flag runs opposite
                            ' to the customer row (ADI for a positive amount), and RecIss is
                            ' likewise 'I' for a positive amount.
                            StrColumn = "CusCode,"
                            StrInsert = AdvanceCode
                            StrColumn = StrColumn & "RDate,"
                            StrInsert = StrInsert & ",'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                            If DtpTranDate.Checked = True Then
                                StrColumn = StrColumn & "BillDate,"
                                StrInsert = StrInsert & "'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & "',"
                            End If
                            StrColumn = StrColumn & "InvoiceNo,"
                            StrInsert = StrInsert & "'" & SqlText(Trim(CStr(.Item(I, 1)))) & "',"
                            StrColumn = StrColumn & "BillNo,"
                            StrInsert = StrInsert & "'TR" & SqlText(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & Val(CRefNo) & "-" & CTYear & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "',"
                            StrColumn = StrColumn & "BType,"
                            If Trim(CboCollTo.Text) = "ADVANCE" Then
                                StrInsert = StrInsert & "'TRAD',"
                                StrColumn = StrColumn & "Flag,"
                                If Val(.Item(I, 6)) > 0 Then
                                    StrInsert = StrInsert & "'ADI',"
                                Else
                                    StrInsert = StrInsert & "'ADR',"
                                End If
                            Else
                                If Trim(CboCollTo.Text) = "ORDERADVANCE" Then
                                    StrInsert = StrInsert & "'TROR',"
                                    StrColumn = StrColumn & "OrderNo,"
                                    StrInsert = StrInsert & "'" & SqlText(Trim(CboOrderNo.Text)) & "',"
                                    StrColumn = StrColumn & "flag,"
                                    StrInsert = StrInsert & "'OR',"
                                Else
                                    If Trim(CboCollTo.Text) = "WORN OUT" Then
                                        StrInsert = StrInsert & "'TRWO',"
                                        StrColumn = StrColumn & "flag,"
                                        StrInsert = StrInsert & "'WO',"
                                    Else
                                        StrInsert = StrInsert & "'TROU',"
                                        StrColumn = StrColumn & "flag,"
                                        StrInsert = StrInsert & "'CR',"
                                    End If
                                End If
                            End If
                            StrColumn = StrColumn & "Pieces,"
                            StrInsert = StrInsert & "0,"
                            StrColumn = StrColumn & "Weight,"
                            StrInsert = StrInsert & "0,"
                            StrColumn = StrColumn & "LessWeight,"
                            StrInsert = StrInsert & "0,"
                            StrColumn = StrColumn & "NetWeight,"
                            StrInsert = StrInsert & "0,"
                            StrColumn = StrColumn & "PureWeight,"
                            StrInsert = StrInsert & "0,"
                            StrColumn = StrColumn & "Amount,"
                            If Val(Val(.Item(I, 6))) > 0 Then
                                StrInsert = StrInsert & Format(Val(Val(.Item(I, 6))), "0.00") & ","
                            Else
                                StrInsert = StrInsert & Format(Val(Val(.Item(I, 6))) * -1, "0.00") & ","
                            End If
                            StrColumn = StrColumn & "TCusCode,"
                            StrInsert = StrInsert & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "AgainstCusCode,"
                            StrInsert = StrInsert & Val(.Item(I, 8)) & ","
                            StrColumn = StrColumn & "RefNo,"
                            StrInsert = StrInsert & RpcRefNo & ","
                            StrColumn = StrColumn & "RecIssNo,"
                            StrInsert = StrInsert & "" & PId & ","
                            StrColumn = StrColumn & "YearControl,"
                            StrInsert = StrInsert & "'" & CTYear & "',"
                            StrColumn = StrColumn & "Remarks,"
                            StrInsert = StrInsert & "'" & SqlText(Trim(CboColl.Text) & " To " & Trim(CboCollTo.Text)) & IIf(Not Trim(TxtRemarks.Text) = "", "-" & Replace(Trim(TxtRemarks.Text), "'", "''"), "") & "',"
                            If Not Trim(TxtChqNo.Text) = "" Then
                                StrColumn = StrColumn & "ChqNo,"
                                StrInsert = StrInsert & "'" & Replace(Trim(TxtChqNo.Text), "'", "''") & "',"
                            End If
                            If Not Trim(TxtChqNo.Text) = "" Then
                                StrColumn = StrColumn & "ChqDate,"
                                StrInsert = StrInsert & "'" & Format(DtpChqdate.Value, "dd/MMM/yyyy") & "',"
                            End If
                            StrColumn = StrColumn & "Node_Id,"
                            StrInsert = StrInsert & "'" & Node_ID & "',"
                            StrColumn = StrColumn & "CashCounterCode,"
                            StrInsert = StrInsert & "'" & SqlText(Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))) & "',"
                            StrColumn = StrColumn & "Branch,"
                            StrInsert = StrInsert & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ","
                            StrColumn = StrColumn & "updated,"
                            StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                            StrColumn = StrColumn & "upstaff,"
                            StrInsert = StrInsert & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ","
                            StrColumn = StrColumn & "uptime,"
                            StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                            StrColumn = StrColumn & "edi,"
                            StrInsert = StrInsert & "'" & "N" & "',"
                            StrColumn = StrColumn & "de,"
                            StrInsert = StrInsert & "'" & "N" & "',"
                            StrColumn = StrColumn & "ProjectCode,"
                            StrInsert = StrInsert & "" & SeleProjectCodeS & ","
                            StrColumn = StrColumn & "EntryPoint,"
                            StrInsert = StrInsert & "'Transfer(" & SqlText(Trim(CboColl.Text)) & ")' ,"
                            StrColumn = StrColumn & "RecIss"
                            If Val(Trim(.Item(I, 6))) > 0 Then
                                StrInsert = StrInsert & "'I'"
                            Else
                                StrInsert = StrInsert & "'R'"
                            End If
                            MainForm.StrSqlT.CommandText = "insert into Collection(" & StrColumn & ") values (" & StrInsert & ")"
                            MainForm.StrSqlT.ExecuteNonQuery()
                        End If
                    Next
                End With
                ' The party's LastVisitTime moves to the transaction date with the current clock
                ' time only when that is later than the stored value or none is stored; Transfered
                ' is cleared at the same time.
                MainForm.StrSqlT.CommandText = "update " & MAINDB & ".Dbo.Customer set Transfered='',LastVisitTime='" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & " " & Now.ToString("hh:mm tt") & "' where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and (LastVisitTime<'" & Format(DtpTranDate.Value, "dd/MMM/yyyy") & " " & Now.ToString("hh:mm tt") & "' or isnull(LastVisitTime,'')='')"
                MainForm.StrSqlT.ExecuteNonQuery()
                ' Unlocking BControl is the last write inside the transaction, so saves polling
                ' for an unlocked row can go on once this one commits or rolls back.
                MainForm.StrSqlT.CommandText = "Update Bcontrol set Lok='N'"
                MainForm.StrSqlT.ExecuteNonQuery()
            End With
3:
            ' Label 3 is reached both by falling through after a complete save and by an error; an
            ' empty Err.Description marks success. After an error, Yes rolls back whatever had
            ' begun and Resume 1 restarts at label 1 with fresh numbers. No rolls back, and then
            ' the form is cleared.
            If Not Trim(Err.Description) = "" Then
                If MsgBox(Err.Description & "Are You Continue", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Err.Description = ""
                    If I1 = 1 Then
                        TRANS.Rollback()
                        If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Then
                            ADOMainCon.RollbackTrans()
                        End If
                    End If
                    Err.Description = ""
                    Resume 1
                Else
                    Err.Description = ""
                    ' A rollback is only tried when the transaction began and still has a
                    ' connection; a SqlTransaction that has already been committed or rolled back
                    ' reports its Connection as Nothing.
                    If I1 = 1 AndAlso TRANS.Connection IsNot Nothing Then
                        TRANS.Rollback()
                        If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Then
                            ADOMainCon.RollbackTrans()
                        End If
                    End If
                End If
            Else
                ' The SQL transaction commits first, then the ADO transaction for the company
                ' codes that opened one.
                TRANS.Commit()
                If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Then
                    ADOMainCon.CommitTrans()
                End If
                ' The receipt number shown is the source-side RecIssNo, CRefNo.
                MsgBox("ReceiptNo : " & CRefNo, MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "J.Doe")
                ' SupSalPrint.txt in SKCurDir is overwritten with lines identifying the saved
                ' transfer: RefNo, RecIssNo, BillType J, YearControl and BillDate. The Space
                ' padding puts every colon in column 13; e.g. "RefNo" is 5 characters plus 7
                ' spaces.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(RpcRefNo))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(CRefNo))
                PrintLine(1, "BillType" & Space(4) & ":" & "J")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(CTYear))
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpTranDate.Value, "dd/MMM/yyyy"))
                FileClose(1)
                ' These company codes are never offered printing; for every other company,
                ' RecPrint runs only when the user answers Yes.
                If UCase(Trim(compcode)) = "SRR64" Or UCase(Trim(compcode)) = "SRR65" Or UCase(Trim(compcode)) = "SRR77" Or UCase(Trim(compcode)) = "SRR78" Or UCase(Trim(compcode)) = "SRR01" Or UCase(Trim(compcode)) = "CCCCC" Then
                Else
                    If MsgBox("Do You Want Print", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        RecPrint()
                    End If
                End If
            End If
            ' After a success or an abandoned error, cls and a simulated click on CmdAdd return
            ' the form to a fresh entry.
            cls()
            CmdAdd_Click(CmdAdd, SKClick)
        Else
            MsgBox("No Record Save")
        End If
    End Sub

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a T-SQL string literal; e.g. it's
    ''' becomes it''s. No surrounding quotes are added, so callers write those around the result.
    ''' </summary>
    Private Function SqlText(ByVal Value As String) As String
        Return Replace(Value, "'", "''")
    End Function

End Class
