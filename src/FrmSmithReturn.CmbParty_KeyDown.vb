' Handles key presses on the party combo: Enter resolves the typed text into a party, and F1 lists
' the parties for the chosen metal. Text without a backtick is treated as a search, first an exact
' DealerSeal match and then a prefix match, filled through FillComboBox1. One hit is put in the
' text and the handler runs again with E1; several hits open the drop-down. Text with a backtick
' is read as ending in a numeric customer code after the backtick. That code drives two balance
' sums on TranCon, added into TxtOpWeight and TxtOpAmt, and a Customer lookup on MainCon that
' fills LstAddress, all through the shared MainForm.StrSql and MainForm.RSS.
#Region "used namespace"
Imports System.Data.SqlClient
#End Region

Partial Public Class FrmSmithReturn
    Inherits System.Windows.Forms.Form


    Private Sub CmbParty_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        Dim addressLine As String
        If e.KeyCode = Keys.Enter Then
            addressLine = ""
            Dim divisor As Double
            addressLine = ""
            ' InStr returns 0 when there is no backtick, so this branch searches. For "RAMU`125"
            ' InStr gives 5, so the Else branch runs and reads the code from position 6, giving
            ' Val("125") = 125.
            If Val(InStr(Trim(CmbParty.Text), "`")) <= 0 Then
                Dim suspectname As String
                suspectname = Trim(CmbParty.Text)
                If Not Trim(CmbParty.Text) = "" Then
                    ' The exact seal match skips AcHeadMaster rows flagged de='Y'. Single quotes
                    ' in the typed text are doubled so they stay inside the SQL literal.
                    CmbParty = FillComboBox1(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'')='" & Replace(Trim(CmbParty.Text), "'", "''") & "' Order By Name", TranCon, "", 1)
                    If CmbParty.Items.Count = 1 Then
                        CmbParty.Text = CmbParty.Items(0)
                        ' Selecting the only match and calling the handler again with E1 means a
                        ' second Enter is not needed.
                        CmbParty_KeyDown(CmbParty, E1)
                        Exit Sub
                    ElseIf CmbParty.Items.Count > 1 Then
                        CmbParty.Focus()
                        ' F4 opens the combo's drop-down so the user can pick among the matches.
                        SendKeys.Send("{F4}")
                        Exit Sub
                    ElseIf UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Then
                        CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode code from AcHeadMaster  A  with (nolock) INNER JOIN " & MAINDB & ".dbo.customer B  with (nolock) ON B.cuscode =a.cuscode  AND ISNULL(B.CATEGORY,'')='ACCOUNTS' where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.DealerSeal,'') like '" & Replace(suspectname, "'", "''") & "%' Order By B.CusName", TranCon, "", 1)
                    Else
                        ' For all other companies the prefix search has no category filter, the
                        ' same as the exact-match query but with LIKE 'text%'.
                        CmbParty = FillComboBox1(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'') like '" & Replace(suspectname, "'", "''") & "%' Order By Name", TranCon, "", 1)
                    End If
                    If CmbParty.Items.Count = 1 Then
                        CmbParty.Text = CmbParty.Items(0)
                        CmbParty_KeyDown(CmbParty, E1)
                        Exit Sub
                    ElseIf CmbParty.Items.Count > 1 Then
                        CmbParty.Focus()
                        SendKeys.Send("{F4}")
                        Exit Sub
                    End If
                End If
                ' Reached when the text is blank or when neither search returned any row.
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
            Else
                ' The fields are cleared first so the DPurchase totals below add only onto this
                ' party's opening values. When no opening row exists they stay empty, and Val("")
                ' counts as 0.
                TxtOpAmt.Text = "" : TxtOpWeight.Text = ""
                ' Opening balance for projectcode 4: receipts ('R') add and every other RecIss
                ' subtracts, for both amount and pure weight.
                MainForm.StrSql = New SqlCommand("select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and projectcode=4 and isnull(de,'')<>'Y' ", TranCon)
                ' Open throws if the connection is already open, so it is closed first.
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                If MainForm.RSS.Read Then
                    If Not MainForm.RSS("Weight") Is System.DBNull.Value Then TxtOpWeight.Text = Format(MainForm.RSS!Weight, "0.000")
                    If Not MainForm.RSS("Amount") Is System.DBNull.Value Then TxtOpAmt.Text = Format(MainForm.RSS!Amount, "0.00")
                End If
                ' divisor is never assigned, so it is 0 here and becomes 1. The issue weights
                ' below are then only rounded to 3 decimals, and the query avoids dividing by
                ' zero.
                If Val(divisor) = 0 Then divisor = 1
                ' ConvertString picks the sign rules. For amount, '' and 'WC' add receipts, 'WR'
                ' adds issues instead, and any other value adds 0. For weight, 'WC', 'WR' and 'CW'
                ' add receipts and subtract issues rounded to 3 places, while '' adds 0. Only rows
                ' dated on or before the bill date count.
                MainForm.StrSql = New SqlCommand("select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(divisor) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(divisor) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(divisor) & ",3) END)    else 0 End) Weight  from DPurchase where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & "   and isnull(de,'')<>'Y'  and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "'", TranCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                If MainForm.RSS.Read Then
                    ' Adds to the opening figure. For example, an opening weight of 10.500 plus a
                    ' purchase net of 2.250 shows 12.750.
                    If Not MainForm.RSS("Weight") Is System.DBNull.Value Then TxtOpWeight.Text = Format(Val(TxtOpWeight.Text) + Val(Format(MainForm.RSS!Weight, "0.000")), "0.000")
                    If Not MainForm.RSS("Amount") Is System.DBNull.Value Then TxtOpAmt.Text = Format(Val(TxtOpAmt.Text) + Val(Format(MainForm.RSS!Amount, "0.00")), "0.00")
                End If
                MainForm.RSS.Close()


                ' The customer details come from the Customer table over MainCon, not from
                ' TranCon.
                MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & "", MainCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                With LstAddress
                    .Items.Clear()
                    ' Items.Clear removes only the rows, while Clear also removes the columns, so
                    ' the name header can be rebuilt below.
                    .Clear()
                    r = 0
                    Do While MainForm.RSS.Read
                        ' Clearing on each row means that, if several customer rows share the
                        ' code, only the last one read stays in the list.
                        .Clear()
                        ' The customer name becomes the single 500-pixel column header, and the
                        ' lines below are added as items under it.
                        .Columns.Add(IIf(MainForm.RSS!cusname & "" = "", "", MainForm.RSS.Item("cusname")), 500, HorizontalAlignment.Left)

                        addressLine = ""
                        ' Appending "" turns a DBNull field into "", so null fields and
                        ' whitespace-only fields both add no line. The same pattern repeats for
                        ' each field.
                        addressLine = IIf(MainForm.RSS!sof & "" = "", "", MainForm.RSS.Item("sof"))
                        If Not Trim(addressLine) = "" Then .Items.Add(Trim(addressLine))
                        addressLine = ""
                        addressLine = IIf(MainForm.RSS!cof & "" = "", "", MainForm.RSS.Item("cof"))
                        If Not Trim(addressLine) = "" Then .Items.Add(Trim(addressLine))
                        addressLine = ""
                        addressLine = IIf(MainForm.RSS!doorno & "" = "", "", MainForm.RSS.Item("doorno"))
                        If Not Trim(addressLine) = "" Then .Items.Add(Trim(addressLine))

                        addressLine = ""
                        addressLine = IIf(MainForm.RSS!add1 & "" = "", "", MainForm.RSS.Item("add1"))
                        If Not Trim(addressLine) = "" Then .Items.Add(Trim(addressLine))
                        addressLine = ""
                        addressLine = IIf(MainForm.RSS!add2 & "" = "", "", MainForm.RSS.Item("add2"))
                        If Not Trim(addressLine) = "" Then .Items.Add(Trim(addressLine))
                        addressLine = ""
                        addressLine = IIf(MainForm.RSS!add3 & "" = "", "", MainForm.RSS.Item("add3"))
                        If Not Trim(addressLine) = "" Then .Items.Add(Trim(addressLine))
                        addressLine = ""
                        addressLine = IIf(MainForm.RSS!area & "" = "", "", MainForm.RSS.Item("area"))
                        If Not Trim(addressLine) = "" Then .Items.Add(Trim(addressLine))
                        addressLine = ""
                        ' City and pincode share one line, separated by three spaces. If only one
                        ' of them is present, Trim removes the padding.
                        addressLine = IIf(MainForm.RSS!city & "" = "", "", MainForm.RSS.Item("city")) & "   " & IIf(MainForm.RSS!pincode & "" = "", "", MainForm.RSS.Item("pincode"))
                        If Not Trim(addressLine) = "" Then .Items.Add(Trim(addressLine))
                        addressLine = ""
                        addressLine = IIf(MainForm.RSS!phone & "" = "", "", MainForm.RSS.Item("phone"))
                        If Not Trim(addressLine) = "" Then .Items.Add(Trim(addressLine))
                        addressLine = ""
                        addressLine = IIf(MainForm.RSS!cell & "" = "", "", MainForm.RSS.Item("cell"))
                        If Not Trim(addressLine) = "" Then .Items.Add(Trim(addressLine))


                        addressLine = ""
                        addressLine = IIf(MainForm.RSS!PanNo & "" = "", "", MainForm.RSS.Item("PanNo"))
                        ' PAN and TIN get a label prefix, unlike the plain address lines above.
                        If Not Trim(addressLine) = "" Then .Items.Add("Pan No : " & Trim(addressLine))
                        addressLine = ""
                        addressLine = IIf(MainForm.RSS!TinNo & "" = "", "", MainForm.RSS.Item("TinNo"))
                        If Not Trim(addressLine) = "" Then .Items.Add("Tin No : " & Trim(addressLine))
                        addressLine = ""
                        ' The account number is appended only when present, so a bank name alone
                        ' still shows.
                        addressLine = IIf(MainForm.RSS!BankName & "" = "", "", MainForm.RSS.Item("BankName")) & IIf(MainForm.RSS!BankAcNo & "" = "", "", "  A/c No " & MainForm.RSS!BankAcNo)
                        If Not Trim(addressLine) = "" Then .Items.Add(Trim(addressLine))
                        addressLine = ""
                        addressLine = IIf(MainForm.RSS!IFSCCODE & "" = "", "", "IFSC : " & MainForm.RSS!IFSCCODE)
                        If Not Trim(addressLine) = "" Then .Items.Add(Trim(addressLine))
                        addressLine = ""
                        addressLine = IIf(MainForm.RSS!contactperson & "" = "", "", "Contact   : " & MainForm.RSS!contactperson)
                        If Not Trim(addressLine) = "" Then .Items.Add(Trim(addressLine))
                        addressLine = ""
                        addressLine = IIf(MainForm.RSS!contactpersoncell & "" = "", "", "ContactNo : " & MainForm.RSS!contactpersoncell)
                        If Not Trim(addressLine) = "" Then .Items.Add(Trim(addressLine))
                        ' r counts the customer rows read, and zero means the code matched no
                        ' customer.
                        r = r + 1
                    Loop
                    MainForm.RSS.Close()
                    MainForm.StrSql.Connection.Close()
                    ' The party is rejected when no Customer row exists, even after the balance
                    ' fields were filled.
                    If r = 0 Then
                        MsgBox("Party Name Invalid")
                        Exit Sub
                    End If
                End With

                ' Focus moves on to the remarks box only after a party loaded successfully.
                TxtRemarks.Focus()
            End If

        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists every non-deleted party whose Metals value equals the first character of
            ' the metal combo's text, joined to its customer name.
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'')='" & Replace(Mid(Trim(CboMetal.Text), 1, 1), "'", "''") & "' Order By B.CusName", TranCon, "", 1)
            SendKeys.Send("{F4}")
        End If
    End Sub

End Class
