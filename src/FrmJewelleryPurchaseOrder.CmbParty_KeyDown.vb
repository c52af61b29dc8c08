' When Enter is pressed in the party combo, the handler either resolves typed text to a party or,
' when the text holds a backtick followed by a customer code, loads that party's running balance
' and address. Resolution tries an exact DealerSeal match first, then a prefix match. One hit is
' written back and the handler re-enters itself; several hits open the drop-down so the user can
' choose. The balance is the opening balance plus signed purchase and collection totals up to the
' bill date, written into TxtOpWeight and TxtOpQty, and the customer record fills LstAddress. F1
' instead lists the parties for the chosen metal and optional category, and all queries share
' MainForm.StrSql and MainForm.RSS.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports OBVITO.conset
Partial Public Class FrmJewelleryPurchaseOrder
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        ' Only Enter searches or loads, and F1 below lists parties by metal; any other key is
        ' ignored here.
        If e.KeyCode = Keys.Enter Then
            Dim strPartyNameForSearch As String
            Dim str As String = ""
            Dim AVGPURCONV As Double
            str = ""
            ' InStr returns 0 when there is no backtick, so this branch handles free text typed by
            ' the user. Text containing a backtick is treated as a chosen entry whose code follows
            ' the backtick.
            If Val(InStr(Trim(CmbParty.Text), "`")) <= 0 Then
                ' Saved before the combo is refilled, so the prefix search below still uses the
                ' text the user typed.
                strPartyNameForSearch = Trim(CmbParty.Text)
                If Trim(CmbParty.Text) <> "" Then
                    ' Exact DealerSeal match against heads not marked deleted. Single quotes are
                    ' doubled so a quote in the typed text stays inside the SQL literal.
                    CmbParty = FillComboBox1(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'')='" & Replace(Trim(CmbParty.Text), "'", "''") & "' Order By Name", TranCon, "", 1)
                    ' A single match is taken as the party: it is written into the text and the
                    ' handler is re-entered with E1, so the chosen entry goes through the Enter
                    ' logic again.
                    If CmbParty.Items.Count = 1 Then
                        CmbParty.Text = CmbParty.Items(0)
                        CmbParty_KeyDown(CmbParty, E1)
                        Exit Sub
                    ElseIf CmbParty.Items.Count > 1 Then
                        ' For several matches, focus plus F4 opens the drop-down so the user can
                        ' pick one. Nothing is loaded until Enter is pressed on the chosen entry.
                        CmbParty.Focus()
                        SendKeys.Send("{F4}")
                        Exit Sub
                    End If


                    ' For these company codes, the prefix search also requires the customer record
                    ' to be in category ACCOUNTS and not deleted. Other companies filter on
                    ' AcHeadMaster alone.
                    If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Then
                        CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode code from AcHeadMaster  A  with (nolock) INNER JOIN " & MAINDB & ".dbo.customer B  with (nolock) ON B.cuscode =a.cuscode  AND ISNULL(B.CATEGORY,'')='ACCOUNTS' where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.DealerSeal,'') like '" & Replace(strPartyNameForSearch, "'", "''") & "%' Order By B.CusName", TranCon, "", 1)
                    Else
                        ' LIKE with a trailing % matches seals that start with the typed text, so
                        ' "AB" finds "ABC01" and "ABX7".
                        CmbParty = FillComboBox1(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'') like '" & Replace(strPartyNameForSearch, "'", "''") & "%' Order By Name", TranCon, "", 1)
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
                ' Reached when the text is blank or when neither search found a party.
                MsgBox("Party Name Invalid", MsgBoxStyle.OkOnly)
                CmbParty.Focus()
            Else
                ' Cleared first because the loop further down adds into these boxes, and figures
                ' left from a previous party would otherwise be summed in.
                TxtOpQty.Text = ""
                TxtOpWeight.Text = ""
                ' Opening balance for projectcode 4, where R rows count positive and all others
                ' negative: R 50.000 and I 20.000 give 30.000. The code after the backtick is read
                ' with Val, so "X`125" yields 125, and non-numeric text yields 0.
                MainForm.StrSql = New SqlCommand("select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and projectcode=4 and isnull(de,'')<>'Y' ", TranCon)
                ' State is nonzero while the shared connection is open. Closing it before
                ' reopening releases any reader still open on it.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader()
                If MainForm.RSS.Read Then
                    ' SUM over no rows returns NULL, so a box stays empty when the party has no
                    ' opening rows.
                    If MainForm.RSS!Weight Is DBNull.Value = False Then TxtOpWeight.Text = Format(MainForm.RSS!Weight, "0.000")
                    If MainForm.RSS!Amount Is DBNull.Value = False Then TxtOpQty.Text = Format(MainForm.RSS!Amount, "0.00")
                End If

                ' Keeps the divisor in the weight expressions below nonzero. Since nothing assigns
                ' it before this point, issued weights are divided by 1.
                If Val(AVGPURCONV) = 0 Then AVGPURCONV = 1

                str = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(AVGPURCONV) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(AVGPURCONV) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(AVGPURCONV) & ",3) END)    else 0 End) Weight  from DPurchase where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "   and isnull(de,'')<>'Y'  and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' "
                ' UNION ALL keeps both single-row totals even when they are equal, so DPurchase
                ' and Collection each supply one row to add.
                str = str & " union all select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(AVGPURCONV) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(AVGPURCONV) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(AVGPURCONV) & ",3) END)    else 0 End) Weight  from Collection where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "   and isnull(de,'')<>'Y'  and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "'"
                MainForm.StrSql = New SqlCommand(str, TranCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' Each row is added onto the opening figures: opening 10.000, purchases 2.500 and
                ' collections -1.250 give 11.250. A NULL total, from a table with no matching
                ' rows, is skipped.
                While MainForm.RSS.Read
                    If MainForm.RSS!Weight Is DBNull.Value = False Then TxtOpWeight.Text = Format(Val(TxtOpWeight.Text) + Val(Format(MainForm.RSS!Weight, "0.000")), "0.000")
                    If MainForm.RSS!Amount Is DBNull.Value = False Then TxtOpQty.Text = Format(Val(TxtOpQty.Text) + Val(Format(MainForm.RSS!Amount, "0.00")), "0.00")
                End While

                ' The address comes from Customer through MainCon, keyed by the same code taken
                ' from after the backtick.
                MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.RSS = MainForm.StrSql.ExecuteReader

                With LstAddress

                    .Items.Clear()
                    ' Clear on a ListView also removes its columns, so the name header added below
                    ' starts fresh.
                    .Clear()
                    Dim i As Integer = 0
                    While MainForm.RSS.Read
                        ' Cleared for each record, so if several records share the code only the
                        ' last one is shown.
                        .Clear()
                        ' The customer name becomes the single 500-pixel column header, and the
                        ' fields below become rows under it. Concatenating with "" turns DBNull
                        ' into an empty string, so null and blank fields are treated alike.
                        .Columns.Add(IIf(MainForm.RSS!cusname & "" = "", "", MainForm.RSS!cusname), 500, HorizontalAlignment.Left)

                        str = ""
                        str = IIf(MainForm.RSS!sof & "" = "", "", MainForm.RSS!sof)
                        ' Values that are blank or only whitespace are skipped, so the list has no
                        ' empty lines.
                        If Trim(str) <> "" Then
                            .Items.Add(Trim(str))
                        End If

                        str = ""
                        str = IIf(MainForm.RSS!cof & "" = "", "", MainForm.RSS!cof)
                        If Trim(str) <> "" Then
                            .Items.Add(Trim(str))
                        End If

                        str = ""
                        str = IIf(MainForm.RSS!doorno & "" = "", "", MainForm.RSS!doorno)
                        If Trim(str) <> "" Then
                            .Items.Add(Trim(str))
                        End If

                        str = ""
                        str = IIf(MainForm.RSS!add1 & "" = "", "", MainForm.RSS!add1)
                        If Trim(str) <> "" Then
                            .Items.Add(Trim(str))
                        End If

                        str = ""
                        str = IIf(MainForm.RSS!add2 & "" = "", "", MainForm.RSS!add2)
                        If Trim(str) <> "" Then
                            .Items.Add(Trim(str))
                        End If

                        str = ""
                        str = IIf(MainForm.RSS!add3 & "" = "", "", MainForm.RSS!add3)
                        If Trim(str) <> "" Then
                            .Items.Add(Trim(str))
                        End If

                        str = ""
                        str = IIf(MainForm.RSS!area & "" = "", "", MainForm.RSS!area)
                        If Trim(str) <> "" Then
                            .Items.Add(Trim(str))
                        End If

                        str = ""
                        ' City and pincode share one line. When both are blank, the three spaces
                        ' trim to nothing and the line is skipped.
                        str = IIf(MainForm.RSS!city & "" = "", "", MainForm.RSS!city) & "   " & IIf(MainForm.RSS!pincode & "" = "", "", MainForm.RSS!pincode)
                        If Trim(str) <> "" Then
                            .Items.Add(Trim(str))
                        End If

                        str = ""
                        str = IIf(MainForm.RSS!phone & "" = "", "", MainForm.RSS!phone)
                        If Trim(str) <> "" Then
                            .Items.Add(Trim(str))
                        End If

                        str = ""
                        str = IIf(MainForm.RSS!cell & "" = "", "", MainForm.RSS!cell)
                        If Trim(str) <> "" Then
                            .Items.Add(Trim(str))
                        End If

                        str = ""
                        str = IIf(MainForm.RSS!PanNo & "" = "", "", MainForm.RSS!PanNo)
                        If Trim(str) <> "" Then
                            .Items.Add("Pan No : " & Trim(str))
                        End If

                        str = ""
                        str = IIf(MainForm.RSS!TinNo & "" = "", "", MainForm.RSS!TinNo)
                        If Trim(str) <> "" Then
                            .Items.Add("Tin No : " & Trim(str))
                        End If

                        str = ""
                        ' The account number is appended after the bank name. With only an account
                        ' number present, the trimmed line starts with "A/c No".
                        str = IIf(MainForm.RSS!BankName & "" = "", "", MainForm.RSS!BankName) & IIf(MainForm.RSS!BankAcNo & "" = "", "", "  A/c No " & MainForm.RSS!BankAcNo)

                        If Trim(str) <> "" Then
                            .Items.Add(Trim(str))
                        End If

                        str = ""
                        str = IIf(MainForm.RSS!IFSCCODE & "" = "", "", "IFSC : " & MainForm.RSS!IFSCCODE)
                        If Trim(str) <> "" Then
                            .Items.Add(Trim(str))
                        End If

                        str = ""
                        str = IIf(MainForm.RSS!contactperson & "" = "", "", "Contact   : " & MainForm.RSS!contactperson)
                        If Trim(str) <> "" Then
                            .Items.Add(Trim(str))
                        End If

                        str = ""
                        str = IIf(MainForm.RSS!contactpersoncell & "" = "", "", "ContactNo : " & MainForm.RSS!contactpersoncell)
                        If Trim(str) <> "" Then
                            .Items.Add(Trim(str))
                        End If
                        ' Counts the records read, so an unknown code can be detected after the
                        ' loop.
                        i += 1
                    End While

                    ' With no customer record, the message is shown and focus is not moved on to
                    ' the delivery field.
                    If i = 0 Then MsgBox("Party Name Invalid", MsgBoxStyle.OkOnly) : Exit Sub

                End With
                ' Delivery is the next field once a party has loaded.
                CboDelivery.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists active parties whose Metals value equals the code of the first metal named
            ' in CboMetal. A category filter is added only when CboCategory has text. If no metal
            ' has that name, the subquery yields NULL and no party matches.
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "'") & " and isnull(A.Metals,'')=(Select Top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') Order By B.CusName", TranCon, "", 1)
            ' Opens the drop-down on the refilled list.
            SendKeys.Send("{F4}")
        End If
    End Sub
End Class
