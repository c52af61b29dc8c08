' Handles Enter and F1 in the party combo box of the smith receipt form, resolving typed text to a
' party and loading that party's balances and details. Text without a backtick is treated as a
' seal search key: the combo is refilled from the account head master, a single match is selected
' and the handler re-runs itself, and several matches leave the list for the user to choose from.
' Text with a backtick is treated as a chosen item whose customer code follows the backtick. That
' code drives three reads: the opening balance, the running amount and weight balance from
' purchases and collections, and the customer record listed in LstAddress. Each query reuses the
' shared MainForm.StrSql command and MainForm.RSS reader, closing the connection before reopening
' it.
Imports System.Data.SqlClient
Partial Public Class FrmSmithReceipt
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Divisor applied to issued pure weights in the balance queries; it is set to 1 before
            ' they are built, so it only rounds, never scales.
            Dim i As Double
            Dim Str As String
            Dim Str1 As String
            Str = ""
            Str = ""
            ' No backtick means the text has not been resolved to a party yet, so it is used as a
            ' search key rather than parsed for a customer code.
            If Val(InStr(Trim(CmbParty.Text), "`")) <= 0 Then
                Str1 = Trim(CmbParty.Text)
                If Trim(CmbParty.Text) <> "" Then
                    ' First pass looks for an exact seal match, escaping single quotes by doubling
                    ' them; the result is assigned back to CmbParty and its item count decides the
                    ' next step.
                    CmbParty = FillComboBox1(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'')='" & Replace(Trim(CmbParty.Text), "'", "''") & "' Order By Name", TranCon, "", 1)
                    If CmbParty.Items.Count = 1 Then
                        CmbParty.Text = CmbParty.Items(0)
                        ' Re-entering the handler with the selected item means that, when the item
                        ' text contains a backtick, the balance-loading branch runs without
                        ' another key press.
                        CmbParty_KeyDown(CmbParty, E1)
                        Exit Sub
                    ElseIf CmbParty.Items.Count > 1 Then
                        CmbParty.Focus()
                        Exit Sub
                    Else
                        ' For this fixed set of company codes the prefix search joins the customer
                        ' table directly and also requires category ACCOUNTS and a customer row
                        ' not marked deleted.
                        If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Then
                            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode code from AcHeadMaster  A  with (nolock) INNER JOIN " & MAINDB & ".dbo.customer B  with (nolock) ON B.cuscode =a.cuscode  AND ISNULL(B.CATEGORY,'')='ACCOUNTS' where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.DealerSeal,'') like '" & Replace(Str1, "'", "''") & "%' Order By B.CusName", TranCon, "", 1)
                        Else
                            ' Fallback for all other companies: a prefix match on the seal using
                            ' LIKE with a trailing %, so typing "AB" matches any seal starting
                            ' with "AB".
                            CmbParty = FillComboBox1(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'') like '" & Replace(Str1, "'", "''") & "%' Order By Name", TranCon, "", 1)
                        End If
                        If CmbParty.Items.Count = 1 Then
                            CmbParty.Text = CmbParty.Items(0)
                            CmbParty_KeyDown(CmbParty, E1)
                            Exit Sub
                        ElseIf CmbParty.Items.Count > 1 Then
                            CmbParty.Focus()
                            Exit Sub
                        End If
                    End If
                End If
                ' Reached when the text was blank or neither the exact nor the prefix search
                ' returned any rows.
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
            Else
                ' Both totals are cleared first so that, if the opening query yields NULL, Val of
                ' the empty text is 0 when purchase and collection figures are added below.
                TxtOpAmt.Text = ""
                TxtOpWeight.Text = ""
                ' The customer code is the number after the backtick; for "ABC`125", Mid starts
                ' just past the backtick, giving "125", and Val turns it into 125. Opening balance
                ' counts receipts (R) as positive and everything else as negative.
                MainForm.StrSql = New SqlCommand("select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and projectcode=4 and isnull(de,'')<>'Y' ", TranCon)
                ' The command shares its connection with earlier calls, so an open connection is
                ' closed before being reopened to avoid an error from opening twice.
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                If MainForm.RSS.Read = True Then
                    If MainForm.RSS.Item("Weight") Is DBNull.Value = False Then
                        TxtOpWeight.Text = Format(MainForm.RSS.Item("Weight"), "0.000")
                    End If
                    If MainForm.RSS.Item("Amount") Is DBNull.Value = False Then
                        TxtOpAmt.Text = Format(MainForm.RSS.Item("Amount"), "0.00")
                    End If
                End If
                i = 1
                If RadioNew.Checked = True Then
                    ' New entry: balances include every purchase and collection up to the bill
                    ' date. Amount signs depend on ConvertString: blank and WC add receipts, WR
                    ' adds issues, other values add 0. Weight counts only WC, WR and CW rows; an
                    ' issued pure weight of 10.1234 becomes -round(10.1234/1,3) = -10.123.
                    Str = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(i) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(i) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(i) & ",3) END)    else 0 End) Weight  from DPurchase where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and isnull(de,'')<>'Y'  and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "'"
                    ' The union adds a second result row from Collection with the same formulas,
                    ' so the reader below sees two rows to accumulate.
                    Str = Str & " union all select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(i) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(i) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(i) & ",3) END)    else 0 End) Weight  from Collection where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and isnull(de,'')<>'Y'  and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "'"
                    MainForm.StrSql = New SqlCommand(Str, TranCon)
                Else
                    ' Editing: only rows before the bill selected in MsfShow (lower RecIssNo and
                    ' not after its date) are summed, giving the balance as it stood before that
                    ' bill.
                    Str = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(i) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(i) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(i) & ",3) END)    else 0 End) Weight  from DPurchase where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and RecIssNo<" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and RDate<='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
                    Str = Str & " union all select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(i) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(i) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(i) & ",3) END)    else 0 End) Weight  from Collection where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and RecIssNo<" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and RDate<='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y' "
                    MainForm.StrSql = New SqlCommand(Str, TranCon)
                End If
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' Each union row is added onto the opening figures; for opening weight 5.000,
                ' purchases -2.500 and collections 1.250 the box ends at 3.750.
                Do While MainForm.RSS.Read
                    If MainForm.RSS.Item("Weight") Is DBNull.Value = False Then
                        TxtOpWeight.Text = Format(Val(TxtOpWeight.Text) + Val(Format(MainForm.RSS.Item("Weight"), "0.000")), "0.000")
                    End If
                    If MainForm.RSS.Item("Amount") Is DBNull.Value = False Then
                        TxtOpAmt.Text = Format(Val(TxtOpAmt.Text) + Val(Format(MainForm.RSS.Item("Amount"), "0.00")), "0.00")
                    End If
                Loop

                ' Customer details come through MainCon instead of TranCon, as the customer table
                ' is read from the main database connection.
                MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "", MainCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                LstAddress.Items.Clear()
                LstAddress.Clear()
                ' r counts customer rows read; it stays 0 when the code matches no customer, which
                ' is treated as an invalid party below.
                r = 0
                Do While MainForm.RSS.Read
                    ' Clearing inside the loop means that if several rows came back, only the last
                    ' row's details stay displayed.
                    LstAddress.Clear()
                    ' The customer name becomes the single 500-pixel column header, and each
                    ' non-blank detail below is added as its own item.
                    LstAddress.Columns.Add(IIf(MainForm.RSS.Item("cusname") & "" = "", "", MainForm.RSS.Item("cusname")), 500, HorizontalAlignment.Left)
                    Str = ""
                    Str = IIf(MainForm.RSS.Item("sof") & "" = "", "", MainForm.RSS.Item("sof"))
                    If Trim(Str) <> "" Then
                        LstAddress.Items.Add(Trim(Str))
                    End If
                    Str = ""
                    Str = IIf(MainForm.RSS.Item("cof") & "" = "", "", MainForm.RSS.Item("cof"))
                    If Trim(Str) <> "" Then
                        LstAddress.Items.Add(Trim(Str))
                    End If
                    Str = ""
                    Str = IIf(MainForm.RSS.Item("doorno") & "" = "", "", MainForm.RSS.Item("doorno"))
                    If Trim(Str) <> "" Then
                        LstAddress.Items.Add(Trim(Str))
                    End If
                    Str = ""
                    Str = IIf(MainForm.RSS.Item("add1") & "" = "", "", MainForm.RSS.Item("add1"))
                    If Trim(Str) <> "" Then
                        LstAddress.Items.Add(Trim(Str))
                    End If
                    Str = ""
                    Str = IIf(MainForm.RSS.Item("add2") & "" = "", "", MainForm.RSS.Item("add2"))
                    If Trim(Str) <> "" Then
                        LstAddress.Items.Add(Trim(Str))
                    End If
                    Str = ""
                    Str = IIf(MainForm.RSS.Item("add3") & "" = "", "", MainForm.RSS.Item("add3"))
                    If Trim(Str) <> "" Then
                        LstAddress.Items.Add(Trim(Str))
                    End If
                    Str = ""
                    Str = IIf(MainForm.RSS.Item("area") & "" = "", "", MainForm.RSS.Item("area"))
                    If Trim(Str) <> "" Then
                        LstAddress.Items.Add(Trim(Str))
                    End If
                    Str = ""
                    ' City and pincode share one line separated by three spaces; if both are
                    ' empty, the trimmed result is blank and the line is skipped.
                    Str = IIf(MainForm.RSS.Item("city") & "" = "", "", MainForm.RSS.Item("city")) & "   " & IIf(MainForm.RSS.Item("pincode") & "" = "", "", MainForm.RSS.Item("pincode"))
                    If Trim(Str) <> "" Then
                        LstAddress.Items.Add(Trim(Str))
                    End If
                    Str = ""
                    Str = IIf(MainForm.RSS.Item("phone") & "" = "", "", MainForm.RSS.Item("phone"))
                    If Trim(Str) <> "" Then
                        LstAddress.Items.Add(Trim(Str))
                    End If
                    Str = ""
                    Str = IIf(MainForm.RSS.Item("cell") & "" = "", "", MainForm.RSS.Item("cell"))
                    If Trim(Str) <> "" Then
                        LstAddress.Items.Add(Trim(Str))
                    End If
                    Str = ""
                    Str = IIf(MainForm.RSS.Item("PanNo") & "" = "", "", MainForm.RSS.Item("PanNo"))
                    If Trim(Str) <> "" Then
                        LstAddress.Items.Add("Pan No : " & Trim(Str))
                    End If
                    Str = ""
                    Str = IIf(MainForm.RSS.Item("TinNo") & "" = "", "", MainForm.RSS.Item("TinNo"))
                    If Trim(Str) <> "" Then
                        LstAddress.Items.Add("Tin No : " & Trim(Str))
                    End If
                    Str = ""
                    ' Account number is appended after the bank name only when present, so a bank
                    ' with no account still shows alone.
                    Str = IIf(MainForm.RSS.Item("BankName") & "" = "", "", MainForm.RSS.Item("BankName")) & IIf(MainForm.RSS.Item("BankAcNo") & "" = "", "", "  A/c No " & MainForm.RSS.Item("BankAcNo"))
                    If Trim(Str) <> "" Then
                        LstAddress.Items.Add(Trim(Str))
                    End If
                    Str = ""
                    Str = IIf(MainForm.RSS.Item("IFSCCODE") & "" = "", "", "IFSC : " & MainForm.RSS.Item("IFSCCODE"))
                    If Trim(Str) <> "" Then
                        LstAddress.Items.Add(Trim(Str))
                    End If
                    Str = ""
                    Str = IIf(MainForm.RSS.Item("contactperson") & "" = "", "", "Contact   : " & MainForm.RSS.Item("contactperson"))
                    If Trim(Str) <> "" Then
                        LstAddress.Items.Add(Trim(Str))
                    End If
                    Str = ""
                    Str = IIf(MainForm.RSS.Item("contactpersoncell") & "" = "", "", "ContactNo : " & MainForm.RSS.Item("contactpersoncell"))
                    If Trim(Str) <> "" Then
                        LstAddress.Items.Add(Trim(Str))
                    End If
                    r = r + 1
                Loop
                ' Exiting here skips the date warning and leaves focus where it is, so no remarks
                ' are entered for an unknown code.
                If r = 0 Then
                    MsgBox("Party Name Invalid") : Exit Sub
                End If

                If RadioNew.Checked = True Then
                    Dim Dt As Date
                    Dt = Now()
                    ' Dates are compared as upper-cased dd/MMM/yyyy strings, so only the day
                    ' matters, not the time; a mismatch only warns and does not block the entry.
                    If UCase(Trim(Dt.ToString("dd/MMM/yyyy"))) <> UCase(Trim(Format(DtpBillDate.Value, "dd/MMM/yyyy"))) Then
                        Dim dtx As Date
                        dtx = Now()
                        MsgBox("Current Date is " & UCase(Trim(dtx.ToString("dd/MMM/yyyy"))) & " But Entry Date is " & UCase(Trim(Format(DtpBillDate.Value, "dd/MMM/yyyy"))))
                    End If
                End If

                ' Focus moves to remarks only after a party was resolved and its balances and
                ' details loaded.
                TxtRemarks.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the combo with every active party whose Metals field equals the first
            ' character of the selected metal, without running any balance lookup.
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')='" & Replace(Mid(Trim(CboMetal.Text), 1, 1), "'", "''") & "' Order By B.CusName", TranCon, "", 1)
        End If
    End Sub
End Class
