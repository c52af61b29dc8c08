' Handles keys in the silver-rate box of the savings-closing form: F1 refreshes the silver rate,
' and Enter loads the chosen savings account for closing. On Enter it refreshes both metal rates,
' drops an already-closed account from the list, and copies the account's live and ledger
' transactions into a per-node work table. That work table then feeds the installment grid, the
' totals, the customer address list and the closing-detail list. A bonus is worked out per
' installment from the days between receipt and the closing date at the rate in txtinterest, on
' amounts for cash schemes or on weights for weight schemes. Results land in text boxes and in
' form-level fields such as BonusAmt, BonusWt and tcuscode, so the work table must be built before
' any query that reads it.
Imports System.Data.SqlClient
Partial Public Class FrmSavClosing
    Inherits System.Windows.Forms.Form

    Private Sub TxtSRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSRate.KeyDown
        ' F1 sets only the silver rate, calling bullion with the closing date as dd/MMM/yyyy, the
        ' purity from the SAVINGSILVERRATEPURITY parameter and the letter "S".
        If e.KeyCode = Keys.F1 Then
            TxtSRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S")
        ElseIf e.KeyCode = Keys.Enter Then
            Dim rsCode As SqlDataReader
            Dim sSql As String
            rsCode = Nothing
            ' Enter refreshes both rates for the chosen date, because the weight-scheme branch
            ' below may value the bonus at either the gold or the silver rate.
            TxtGRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGGOLDRATEPURITY", "PARAMDOUBLE")), "G")
            TxtSRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S")
            TxtDiff.Text = ""
            If Trim(CboSavNo.Text) <> "" Then
                Dim Str As String = ""
                Dim i As Integer
                i = 0
                tcuscode = 0
                ' The scheme code is the number after the backtick in CboScheme, e.g. "Gold
                ' Plan`12": InStr gives 10, Mid from 11 gives "12", and Val gives 12. With no
                ' backtick, InStr gives 0, Mid starts at 1 and Val reads only leading digits.
                rsCode = SKDATA("select * from SavMaster where Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(closed,'')='Y' ", TranCon)
                If rsCode.Read Then
                    ' An account already marked closed is removed from the dropdown so it cannot
                    ' be picked again, and the handler stops with focus back on the account box.
                    If CboSavNo.SelectedIndex >= 0 Then CboSavNo.Items.RemoveAt(CboSavNo.SelectedIndex)
                    CboSavNo.Focus() : Exit Sub
                End If
                ' Scheme WeightCash and Metal default to blank when the scheme row or its values
                ' are missing; cSchemeMetal later chooses gold or silver rate in the weight
                ' branch.
                rsCode = SKDATA("select * from Scheme where schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & "", MainCon)
                cSchemeWC = ""
                cSchemeMetal = ""
                If rsCode.Read Then
                    If rsCode!WeightCash IsNot DBNull.Value Then cSchemeWC = rsCode!WeightCash
                    If rsCode!Metal IsNot DBNull.Value Then cSchemeMetal = rsCode!Metal
                End If
                ' SELECT INTO creates a new table and fails if one of that name exists, so the
                ' per-node table is passed to SKCLEAR first; the Node_ID suffix gives each node
                ' its own copy.
                SKCLEAR("SKSavTranC" & Node_ID, RepTranCon)
                ' UNION ALL joins live and ledger transactions, keeping duplicates, and leaves out
                ' rows flagged de='Y'.
                Str = "select * INTO  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " from savtran where  isnull(de,'')<>'Y' and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & _
                     " union all select * from savtranl where  isnull(de,'')<>'Y' and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & "" _
                     & ""
                SKCREATE(Str, TranCon)
                ' Qty counts work-table rows for this account whose Cuscode equals savCode; the
                ' loop counts matching open, undeleted master rows in i.
                rsCode = SKDATA("select (select count(*) from  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode) Qty,* from savmaster S where savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(closed,'')<>'Y'  " & _
                    " and isnull(s.de,'')<>'Y' ", TranCon)
                Do While rsCode.Read
                    tcuscode = rsCode!cuscode
                    TxtNo_Ins.Text = ""
                    If rsCode!Qty IsNot DBNull.Value Then TxtNo_Ins.Text = rsCode!Qty
                    If rsCode!Amount IsNot DBNull.Value Then TxtAmount.Text = rsCode!Amount
                    i = i + 1
                Loop
                ' Exactly one open master row is required; none or several stop the handler before
                ' anything else is filled.
                If i = 0 Then MsgBox("Invalid SavNo") : Exit Sub
                If i > 1 Then MsgBox("Multy SavNo Please Check") : Exit Sub
                If Val(tcuscode) = 0 Then MsgBox("CusCode Invalid in Savings Master Please Check") : Exit Sub
                Str = ""
                ' SAVINGSCODE is the Cuscode every later work-table query filters on; a zero or
                ' missing value stops the handler.
                Str = SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
                If Val(Str) = 0 Then MsgBox("Please Set SAVINGSCODE in ParamControl") : Exit Sub
                savCode = Val(Str)
                ' A separate connection is opened for the data adapter and disposed once the
                ' DataSet is filled.
                Dim connection As New SqlClient.SqlConnection
                connection.ConnectionString = TranStr
                connection.Open()
                ' TotWt is a running weight total over rows with no later installment number and
                ' receipt date, e.g. weights 1.000, 1.200, 0.800 give 1.000, 2.200, 3.000. The
                ' branch name comes from MAINDB's Branch table.
                sSql = "Select floor(No_Ins) No,convert(varchar, Recdate, 103) RDate,Amount,Weight,Rate,Flag,RecIssNo,Remarks,convert(varchar, Chqdate, 103) ChqDate,ChQNo,Node_Id,(Select top 1 Branch from " & MAINDB & ".dbo.Branch where BranchCode=S.Branch)Branch,RefNo,Rno" & _
                    ",isnull((select sum(isnull(Weight,0)) from  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " where Cuscode=" & savCode & " and Savno=S.Savno and SchemeCode=S.SchemeCode and no_ins<=s.no_ins and recdate<=s.recdate),0) TotWt " & _
                    "from  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " S where Cuscode=" & savCode & " and SavNo='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " order by RecDate,No_Ins"
                Dim adaptertemp As New SqlClient.SqlDataAdapter(sSql, connection)
                Dim dstemp As New DataSet
                adaptertemp.Fill(dstemp, "SKSavTranl" & Node_ID)
                connection.Dispose()
                With DataProduct
                    .DataSource = Nothing
                    .DataSource = dstemp.Tables("SKSavTranl" & Node_ID)
                    ' Widths are set by position, so the first six columns of the select must keep
                    ' their order.
                    .Columns(0).Width = 25
                    .Columns(1).Width = 75
                    .Columns(2).Width = 60
                    .Columns(3).Width = 50
                    .Columns(4).Width = 50
                    .Columns(5).Width = 20
                    .RowsDefaultCellStyle.BackColor = Color.PowderBlue
                    .Refresh()
                End With
                ' Bonus boxes and fields are reset so a previously loaded account's bonus does not
                ' carry over.
                TxtBonusAmt.Text = ""
                BonusAmt = Val(TxtBonusAmt.Text)
                Txtmonths.Text = ""
                TxtBonusWt.Text = ""
                BonusWt = Val(TxtBonusWt.Text)
                ' This aggregate always returns one row. Only a positive count, amount or weight
                ' overwrites its box, so a zero total leaves the box as it was, and TxtAmount
                ' keeps the master Amount set above.
                rsCode = SKDATA("select isnull(sum(isnull(Amount,0)),0) Amount,isnull(sum(isnull(Weight,0)),0) Weight,isnull(count(*),0) NoIns from  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " where Cuscode=" & savCode & " and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), TranCon)
                Do While rsCode.Read
                    Str = ""
                    If rsCode!NoIns IsNot DBNull.Value Then Str = rsCode!NoIns
                    If Val(Str) > 0 Then Txtmonths.Text = Format(Val(Str), "0")

                    Str = ""
                    If rsCode!Amount IsNot DBNull.Value Then Str = rsCode!Amount
                    If Val(Str) > 0 Then TxtAmount.Text = Format(Val(Str), "0.00")

                    Str = ""
                    If rsCode!Weight IsNot DBNull.Value Then Str = rsCode!Weight
                    If Val(Str) > 0 Then TxtWeight.Text = Format(Val(Str), "0.000")

                    i = i + 1
                Loop
                With LstAdd
                    .Items.Clear() : .Clear() ' summa clear pannama add aaidum
                    rsCode = SKDATA("select * from Customer where cuscode=" & Val(tcuscode) & "", MainCon)
                    i = 0
                    Do While rsCode.Read
                        ' Clear also removes columns; the customer name becomes the single column
                        ' header, and each non-blank field below becomes one line of the address.
                        .Clear() : .Columns.Add(IIf(rsCode!cusname & "" = "", "", rsCode!cusname), 500, HorizontalAlignment.Left)
                        Str = ""
                        Str = IIf(rsCode!sof & "" = "", "", rsCode!sof)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(rsCode!cof & "" = "", "", rsCode!cof)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(rsCode!doorno & "" = "", "", rsCode!doorno)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(rsCode!add1 & "" = "", "", rsCode!add1)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(rsCode!add2 & "" = "", "", rsCode!add2)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(rsCode!add3 & "" = "", "", rsCode!add3)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(rsCode!area & "" = "", "", rsCode!area)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        ' City and pincode share a line separated by three spaces; Trim drops the
                        ' padding when only one of them is present.
                        Str = IIf(rsCode!city & "" = "", "", rsCode!city) & "   " & IIf(rsCode!pincode & "" = "", "", rsCode!pincode)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(rsCode!phone & "" = "", "", rsCode!phone)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = ""
                        Str = IIf(rsCode!cell & "" = "", "", rsCode!cell)
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        i = i + 1
                    Loop
                    If i = 0 Then MsgBox("Party Name Invalid")
                End With

                ' The photo is the customer's pictpath file inside the PICTUREPATH folder, and the
                ' signature is the same name prefixed with "Sign". Dir returns "" for a missing
                ' file, and sksun.jpg from SKCurDir is shown instead.
                PICTPATH = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
                PictSavname = ""
                rsCode = SKDATA("select * from customer where Cuscode=" & tcuscode & " and isnull(de,'')<>'Y' and isnull(PictPath,'')<>'' ", MainCon)
                If rsCode.Read Then
                    If rsCode!pictpath IsNot DBNull.Value Then
                        PictSavname = rsCode!pictpath
                        If Dir(PICTPATH & "\" & PictSavname) <> "" Then PhotoPicture.Load(PICTPATH & "\" & PictSavname) Else PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                        If Dir(PICTPATH & "\Sign" & PictSavname) <> "" Then PhotoSignature.Load(PICTPATH & "\Sign" & PictSavname) Else PhotoSignature.Load(SKCurDir & "\sksun.jpg")
                    Else
                        PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                        PhotoSignature.Load(SKCurDir & "\sksun.jpg")
                    End If
                Else
                    PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                    PhotoSignature.Load(SKCurDir & "\sksun.jpg")
                End If
                rsCode.Close()

                ' Clear removes the old columns as well as the items, so the four headers are
                ' added again on each load.
                LstCloseDetails.Items.Clear()
                LstCloseDetails.Clear()
                LstCloseDetails.Columns.Add("RecDate", 100, HorizontalAlignment.Left)
                LstCloseDetails.Columns.Add("Amt/Wt", 100, HorizontalAlignment.Right)
                LstCloseDetails.Columns.Add("Days", 100, HorizontalAlignment.Right)
                LstCloseDetails.Columns.Add("Bonus", 100, HorizontalAlignment.Right)

                ' The account's own SavMaster WeightCash picks the branch: anything other than
                ' "W", in any case, is treated as a cash scheme.
                rsCode = SKDATA("select * from SavMaster where savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), TranCon)
                SchemeWC = ""
                ' The default of 15 is replaced at once by txtinterest; an empty box gives 0,
                ' which makes every bonus 0.
                Dim schintval As Double = 15
                schintval = Val(txtinterest.Text)
                If rsCode.Read Then
                    If rsCode!WeightCash IsNot DBNull.Value Then SchemeWC = rsCode!WeightCash
                End If

                TxtDiff.Text = ""
                If UCase(Trim(SchemeWC)) <> "W" Then
                    Dim bSavinf As Double
                    Dim wamt As Double
                    Dim amtinterest As Double
                    Dim amtdays As Double
                    Dim savamount As Double

                    bSavinf = 0
                    wamt = 0
                    Dim rsCloseCode As SqlCommand
                    Dim rsCodeClose As SqlDataReader
                    ' Cash branch: each undeleted installment, in receipt-date order, earns simple
                    ' interest on its amount.
                    rsCode = SKDATA("select * from  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " where Cuscode=" & savCode & " and Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(de,'')<>'Y' order by recdate", TranCon)
                    Do While rsCode.Read
                        amtdays = 0
                        ' The day count comes from SQL datediff between the receipt date and the
                        ' closing date, selected from table code. Only the first row is read, and
                        ' if code has no rows the installment is neither listed nor summed.
                        rsCloseCode = New SqlCommand("select floor(datediff(day,'" & Format(rsCode!recdate, "dd/MMM/yyyy") & "','" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "')) as re from code", MainCon)
                        ' MainCon is shared, so an open connection is closed and reopened before
                        ' these commands run.
                        If rsCloseCode.Connection.State Then rsCloseCode.Connection.Close()
                        rsCloseCode.Connection.Open()
                        rsCloseCode.ExecuteNonQuery()
                        rsCodeClose = rsCloseCode.ExecuteReader
                        If rsCodeClose.Read Then
                            amtdays = rsCodeClose!re
                            ' Example: amount 1000.00 held 180 days at 15 gives 1000 × 180/365 ×
                            ' 0.15 = 73.97; each installment's interest is rounded to two decimals
                            ' before it is added to bSavinf.
                            amtinterest = Format(rsCode!AMOUNT, "0.00") * (amtdays / 365) * (schintval / 100)
                            bSavinf = Format(Val(Format(Val(bSavinf), "0.00")) + Val(Format(Val(amtinterest), "0.00")), "0.00")
                            savamount = Val(savamount) + Val(rsCode!AMOUNT)

                            Dim k As Integer


                            k = 0
                            LstCloseDetails.Items.Add("")
                            k = 0
                            ' Five blank subitems are added after the item's own first subitem, so
                            ' the indices 0 to 3 written below exist.
                            For k = 0 To 4
                                LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems.Add(k).Text = " "
                            Next


                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(0).Text = Format(rsCode!recdate, "dd/MMM/yyyy")
                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(1).Text = Format(rsCode!Amount, "0.00")
                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(2).Text = Val(amtdays)
                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(3).Text = Format(Val(amtinterest), "0.00")
                        End If
                    Loop
                    TxtAmount.Text = Format(Val(savamount), "0.00")

                    ' The total bonus is rounded to a whole number and then shown with two
                    ' decimals, e.g. 73.97 becomes 74.00.
                    TxtBonusAmt.Text = Format(Val(bSavinf), "0")
                    TxtBonusAmt.Text = Format(Val(TxtBonusAmt.Text), "0.00")
                    BonusAmt = Val(TxtBonusAmt.Text)
                    TxtTotalAmt.Text = Format(Val(TxtAmount.Text) + Val(TxtBonusAmt.Text), "0.00")
                    ' Weight boxes are blanked because a cash scheme has no weight bonus.
                    TxtWeight.Text = ""

                    TxtBonusWt.Text = ""
                    BonusWt = Val(TxtBonusWt.Text)
                    TxtTotalWt.Text = ""

                    TxtTotalWtSAllow.Text = ""
                Else
                    ' Both rates must be nonzero here, even though only the one matching the
                    ' scheme metal is used.
                    If Val(TxtGRate.Text) = 0 Then MsgBox("Gold Rate Required") : Exit Sub
                    If Val(TxtSRate.Text) = 0 Then MsgBox("Silver Rate Required") : Exit Sub
                    Dim bSavinf As Double
                    Dim wamt As Double
                    Dim interst As Double
                    Dim amtdays As Double

                    bSavinf = 0
                    wamt = 0
                    Dim savamount As Double
                    Dim rsCloseCode As SqlCommand
                    Dim rsCodeClose As SqlDataReader
                    bSavinf = 0
                    savamount = 0
                    rsCode = SKDATA("select * from  " & RepTranDB & ".Dbo.SKSavTranC" & Node_ID & " where Cuscode=" & savCode & " and Savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "' and schemecode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & " and isnull(de,'')<>'Y' order by recdate", TranCon)
                    Do While rsCode.Read
                        amtdays = 0
                        rsCloseCode = New SqlCommand("select floor(datediff(day,'" & Format(rsCode!recdate, "dd/MMM/yyyy") & "','" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "')) as re from code", MainCon)
                        If rsCloseCode.Connection.State Then rsCloseCode.Connection.Close()
                        rsCloseCode.Connection.Open()
                        rsCloseCode.ExecuteNonQuery()
                        rsCodeClose = rsCloseCode.ExecuteReader
                        If rsCodeClose.Read Then
                            amtdays = rsCodeClose!re
                            ' Interest accrues on weight to three decimals, e.g. 2.000 held 365
                            ' days at 15 gives 0.300.
                            interst = Format(rsCode!weight, "0.000") * (amtdays / 365) * (schintval / 100)
                            bSavinf = Format(Val(Format(Val(bSavinf), "0.000")) + Val(Format(Val(interst), "0.000")), "0.000")
                            savamount = Val(savamount) + Val(rsCode!AMOUNT)
                            wamt = Val(wamt) + Val(rsCode!weight)

                            Dim k As Integer


                            k = 0
                            LstCloseDetails.Items.Add("")
                            k = 0
                            For k = 0 To 4
                                LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems.Add(k).Text = " "
                            Next


                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(0).Text = Format(rsCode!recdate, "dd/MMM/yyyy")
                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(1).Text = Format(rsCode!weight, "0.000")
                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(2).Text = Val(amtdays)
                            ' The per-installment weight bonus is listed with four decimals, while
                            ' the running total is kept to three.
                            LstCloseDetails.Items(LstCloseDetails.Items.Count - 1).SubItems(3).Text = Format(Val(interst), "0.0000")
                        End If
                    Loop

                    TxtWeight.Text = Format(Val(wamt), "0.000")
                    TxtBonusWt.Text = Format(Val(bSavinf), "0.000")
                    BonusWt = Val(TxtBonusWt.Text)
                    TxtAmount.Text = Format(Val(savamount), "0.00")
                    ' Metal "G" values the weight bonus at the gold rate and anything else at the
                    ' silver rate, rounded to a whole number, e.g. 0.300 × 6000 = 1800.
                    If UCase(Trim(cSchemeMetal)) = "G" Then
                        TxtBonusAmt.Text = Format(Val(bSavinf) * Val(TxtGRate.Text), "0")
                        BonusAmt = Val(TxtBonusAmt.Text)
                        ' When DiffAmtSave is set, TxtDiff holds the saved weight's value at
                        ' today's rate minus the amount paid, e.g. 10.000 × 6000 − 55000 = 5000.
                        If DiffAmtSave = True Then TxtDiff.Text = Format(Val(Val(Val(TxtWeight.Text) * Val(TxtGRate.Text)) - Val(TxtAmount.Text)), "0")
                    Else
                        TxtBonusAmt.Text = Format(Val(bSavinf) * Val(TxtSRate.Text), "0")
                        BonusAmt = Val(TxtBonusAmt.Text)
                        If DiffAmtSave = True Then TxtDiff.Text = Format(Val(Val(Val(TxtWeight.Text) * Val(TxtSRate.Text)) - Val(TxtAmount.Text)), "0")
                    End If

                    TxtBonusAmt.Text = Format(Val(TxtBonusAmt.Text), "0.00")
                    BonusAmt = Val(TxtBonusAmt.Text)
                    TxtTotalAmt.Text = Format(Val(TxtAmount.Text) + Val(TxtBonusAmt.Text), "0.00")
                    ' Both total-weight boxes get the same sum of saved weight and bonus weight.
                    TxtTotalWt.Text = Format(Val(TxtWeight.Text) + Val(TxtBonusWt.Text), "0.000")
                    TxtTotalWtSAllow.Text = Format(Val(TxtWeight.Text) + Val(TxtBonusWt.Text), "0.000")
                End If
                ' For the listed company codes focus moves to the staff box, and for all others to
                ' remarks.
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Then CboStaff.Focus() Else TxtRemarks.Focus()
            Else
                ' Enter with a blank account number only prompts and returns focus to the account
                ' box.
                MsgBox("Please Fill Saving No")
                CboSavNo.Focus()
            End If
        Else
            ' Any key other than F1 or Enter is marked handled here.
            e.Handled = True
        End If
    End Sub

End Class
