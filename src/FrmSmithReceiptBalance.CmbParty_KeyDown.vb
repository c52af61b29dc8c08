' Handles keys in the party combo box of a smith receipt balance form. Enter either resolves typed
' text to a party or, once the text carries a backtick followed by a code, loads that party's
' running balance and address details. The balance is built in two stages: the opening balance
' query fills the amount and weight boxes, and a second query adds dated purchase and collection
' totals to them. F1 instead reloads the party list filtered by the metal chosen in CboMetal.
' Every query goes through the shared MainForm.StrSql command and MainForm.RSS reader, so each
' reader is closed before the next command opens.
Imports System.Data.SqlClient
Partial Public Class FrmSmithReceiptBalance
    Inherits System.Windows.Forms.Form


    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        ' The type characters make BillQry, StrText and M strings and DealerCode a Double;
        ' DealerCode is never assigned before its test below, so it starts at 0.
        Dim BillQry$, DealerCode#, StrText$, M$
        If e.KeyCode = Keys.Enter Then
            BillQry = ""
            BillQry = ""
            ' Text without a backtick is treated as a search term; text with one is treated as a
            ' selected party whose code follows the backtick.
            If Val(InStr(Trim(CmbParty.Text), "`")) <= 0 Then
                ' M keeps the typed text so the prefix search below uses what was typed rather
                ' than re-reading the combo after the first fill replaces it.
                M = Trim(CmbParty.Text)
                If Trim(CmbParty.Text) <> "" Then
                    ' First pass: an exact match on DealerSeal, skipping rows whose de flag is
                    ' 'Y', with quotes doubled so the text stays a single SQL literal.
                    CmbParty = FillComboBox1(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'')='" & Replace(Trim(CmbParty.Text), "'", "''") & "' Order By Name", TranCon, "", 1)
                    ' One match is taken as the choice and the handler runs again with it as the
                    ' text; several matches are left in the list for the user to pick.
                    If CmbParty.Items.Count = 1 Then
                        CmbParty.Text = CmbParty.Items(0)
                        CmbParty_KeyDown(CmbParty, E1)
                        Exit Sub
                    ElseIf CmbParty.Items.Count > 1 Then
                        CmbParty.Focus()
                        Exit Sub
                    End If

                    ' For these company codes, the prefix search also requires the customer to be
                    ' in the ACCOUNTS category and not flagged deleted in the customer table.
                    If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" _
                        Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Then
                        CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode code from AcHeadMaster  A  with (nolock) INNER JOIN " & MAINDB & ".dbo.customer B  with (nolock) ON B.cuscode =a.cuscode  AND ISNULL(B.CATEGORY,'')='ACCOUNTS' where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.DealerSeal,'') like '" & Replace(M, "'", "''") & "%' Order By B.CusName", TranCon, "", 1)
                    Else
                        ' Other companies get a prefix match on DealerSeal only, e.g. typing AB
                        ' finds seals AB1 and ABX.
                        CmbParty = FillComboBox1(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'') like '" & Replace(M, "'", "''") & "%' Order By Name", TranCon, "", 1)
                    End If

                    ' Same outcome rules as the exact pass: one hit re-enters the handler, several
                    ' wait for a pick.
                    If CmbParty.Items.Count = 1 Then
                        CmbParty.Text = CmbParty.Items(0)
                        CmbParty_KeyDown(CmbParty, E1)
                        Exit Sub
                    ElseIf CmbParty.Items.Count > 1 Then
                        CmbParty.Focus()
                        Exit Sub
                    End If
                End If
                ' Reached when the text is blank or neither search found a party.
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
                Exit Sub
            Else
                ' Both boxes are cleared so the sums below start from the opening balance alone.
                TxtOpAmt.Text = ""
                TxtOpWeight.Text = ""
                ' The code is the number after the backtick, e.g. ABC`125 gives Val("125") = 125.
                ' Receipts ('R') count positive and anything else negative, limited to project 4.
                MainForm.StrSql = New SqlCommand("select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & " and projectcode=4 and " & _
            "isnull(de,'')<>'Y' ", TranCon)
                ' State is nonzero for any state other than Closed, so a connection left open is
                ' closed before reopening.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' An aggregate query returns one row; its sums are NULL when no rows matched, and
                ' then the boxes stay blank.
                If MainForm.RSS.Read Then
                    If MainForm.RSS.Item("Weight") Is DBNull.Value = False Then TxtOpWeight.Text = Format(MainForm.RSS.Item("Weight"), "0.000")
                    If MainForm.RSS.Item("Amount") Is DBNull.Value = False Then TxtOpAmt.Text = Format(MainForm.RSS.Item("Amount"), "0.00")
                End If

                ' DealerCode reaches this test as 0, so it becomes 1 and the divisions below only
                ' round issued weights to three decimals.
                If Val(DealerCode) = 0 Then
                    DealerCode = 1
                End If
                ' Amount sign depends on ConvertString: blank and 'WC' count receipts positive,
                ' 'WR' counts issues positive, and any other value adds 0. Weight counts only
                ' 'WC', 'WR' and 'CW' rows, receipts positive and issues negative. Only rows dated
                ' on or before the bill date are included.
                BillQry = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(DealerCode) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(DealerCode) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(DealerCode) & ",3) END)    else 0 End) Weight " & _
                        " from DPurchase where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & "   and isnull(de,'')<>'Y'  and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' "

                ' UNION ALL keeps both the purchase row and the collection row even when their
                ' totals are equal, where a plain UNION would drop one of them.
                BillQry = BillQry & " union all select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(DealerCode) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(DealerCode) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(DealerCode) & ",3) END)    else 0 End) Weight " & _
                         " from Collection where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & "   and isnull(de,'')<>'Y'  and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "'"

                MainForm.StrSql = New SqlCommand(BillQry, TranCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' Each returned row is added on top of what is already shown, e.g. opening weight
                ' 10.000 plus purchases 2.500 plus collections -1.000 gives 11.500.
                While MainForm.RSS.Read
                    ' Val of an empty box is 0, so a blank opening balance still sums correctly;
                    ' each term is rounded to three places before adding.
                    If MainForm.RSS.Item("Weight") Is DBNull.Value = False Then TxtOpWeight.Text = Format(Val(TxtOpWeight.Text) + Val(Format(MainForm.RSS.Item("Weight"), "0.000")), "0.000")
                    If MainForm.RSS.Item("Amount") Is DBNull.Value = False Then TxtOpAmt.Text = Format(Val(TxtOpAmt.Text) + Val(Format(MainForm.RSS.Item("Amount"), "0.00")), "0.00")
                End While
                MainForm.RSS.Close()
                MainForm.StrSql.Connection.Close()


                ' Party details come from the Customer table over MainCon, keyed by the same code
                ' taken from after the backtick.
                MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                Dim CountItem As Integer
                ' Items.Clear removes the rows and Clear also removes the columns, so no details
                ' from a previous party remain.
                With LstAddress
                    .Items.Clear()
                    .Clear()
                    CountItem = 0
                    While MainForm.RSS.Read
                        ' Clearing on every row means only the last matching customer row stays on
                        ' screen, while CountItem still counts them all.
                        .Clear()
                        ' The customer name becomes the single 500-pixel column header, and each
                        ' detail below becomes one row under it.
                        .Columns.Add(IIf(MainForm.RSS.Item("cusname") & "" = "", "", MainForm.RSS.Item("cusname")), 500, HorizontalAlignment.Left)
                        StrText = ""
                        ' Appending "" makes a null column compare the same as an empty one; blank
                        ' values add no row, so the list holds only the fields that are filled.
                        StrText = IIf(MainForm.RSS.Item("sof") & "" = "", "", MainForm.RSS.Item("sof"))
                        If Trim(StrText) <> "" Then .Items.Add(Trim(StrText))
                        StrText = ""
                        StrText = IIf(MainForm.RSS.Item("cof") & "" = "", "", MainForm.RSS.Item("cof"))
                        If Trim(StrText) <> "" Then .Items.Add(Trim(StrText))
                        StrText = ""
                        StrText = IIf(MainForm.RSS.Item("doorno") & "" = "", "", MainForm.RSS.Item("doorno"))
                        If Trim(StrText) <> "" Then .Items.Add(Trim(StrText))
                        StrText = ""
                        StrText = IIf(MainForm.RSS.Item("add1") & "" = "", "", MainForm.RSS.Item("add1"))
                        If Trim(StrText) <> "" Then .Items.Add(Trim(StrText))
                        StrText = ""
                        StrText = IIf(MainForm.RSS.Item("add2") & "" = "", "", MainForm.RSS.Item("add2"))
                        If Trim(StrText) <> "" Then .Items.Add(Trim(StrText))
                        StrText = ""
                        StrText = IIf(MainForm.RSS.Item("add3") & "" = "", "", MainForm.RSS.Item("add3"))

                        If Trim(StrText) <> "" Then .Items.Add(Trim(StrText))


                        StrText = ""
                        StrText = IIf(MainForm.RSS.Item("area") & "" = "", "", MainForm.RSS.Item("area"))
                        If Trim(StrText) <> "" Then .Items.Add(Trim(StrText))
                        StrText = ""
                        ' City and pincode share one line with three spaces between them; Trim
                        ' removes that gap when one is empty, e.g. only 600001 gives "600001".
                        StrText = IIf(MainForm.RSS.Item("city") & "" = "", "", MainForm.RSS.Item("city")) & "   " & _
                        IIf(MainForm.RSS.Item("pincode") & "" = "", "", MainForm.RSS.Item("pincode"))
                        If Trim(StrText) <> "" Then .Items.Add(Trim(StrText))

                        StrText = ""
                        StrText = IIf(MainForm.RSS.Item("phone") & "" = "", "", MainForm.RSS.Item("phone"))
                        If Trim(StrText) <> "" Then .Items.Add(Trim(StrText))
                        StrText = ""
                        StrText = IIf(MainForm.RSS.Item("cell") & "" = "", "", MainForm.RSS.Item("cell"))
                        If Trim(StrText) <> "" Then .Items.Add(Trim(StrText))
                        StrText = ""
                        StrText = IIf(MainForm.RSS.Item("PanNo") & "" = "", "", MainForm.RSS.Item("PanNo"))
                        If Trim(StrText) <> "" Then .Items.Add("Pan No : " & Trim(StrText))
                        StrText = ""
                        StrText = IIf(MainForm.RSS.Item("TinNo") & "" = "", "", MainForm.RSS.Item("TinNo"))
                        If Trim(StrText) <> "" Then .Items.Add("Tin No : " & Trim(StrText))

                        StrText = ""
                        ' The account number is appended only when present, e.g. a bank name with
                        ' no account number gives the bank name alone.
                        StrText = IIf(MainForm.RSS.Item("BankName") & "" = "", "", MainForm.RSS.Item("BankName")) & _
                        IIf(MainForm.RSS.Item("BankAcNo") & "" = "", "", "  A/c No " & MainForm.RSS.Item("BankAcNo"))
                        If Trim(StrText) <> "" Then .Items.Add(Trim(StrText))
                        StrText = ""
                        StrText = IIf(MainForm.RSS.Item("IFSCCODE") & "" = "", "", "IFSC : " & MainForm.RSS.Item("IFSCCODE"))
                        If Trim(StrText) <> "" Then .Items.Add(Trim(StrText))
                        StrText = ""
                        StrText = IIf(MainForm.RSS.Item("contactperson") & "" = "", "", "Contact   : " & MainForm.RSS.Item("contactperson"))
                        If Trim(StrText) <> "" Then .Items.Add(Trim(StrText))
                        StrText = ""
                        StrText = IIf(MainForm.RSS.Item("contactpersoncell") & "" = "", "", "ContactNo : " & MainForm.RSS.Item("contactpersoncell"))
                        If Trim(StrText) <> "" Then .Items.Add(Trim(StrText))

                        CountItem += 1
                    End While
                    MainForm.RSS.Close()
                    MainForm.StrSql.Connection.Close()
                    ' No customer row for the code means the selection is rejected, and focus does
                    ' not move on to remarks.
                    If CountItem = 0 Then
                        MsgBox("Party Name Invalid")
                        Exit Sub
                    End If

                End With
                ' A successful load moves the user on to the remarks field.
                TxtRemarks.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists non-deleted parties whose Metals flag matches the metal: G, S, O, P or D.
            ' Any other metal text leaves the list unchanged.
            If Trim(CboMetal.Text) = "GOLD" Then
                CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'') in('G') Order By B.CusName", TranCon, "", 1)
            ElseIf Trim(CboMetal.Text) = "SILVER" Then
                CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'') in('S') Order By B.CusName", TranCon, "", 1)
            ElseIf Trim(CboMetal.Text) = "OTHERS" Then
                CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'') in('O') Order By B.CusName", TranCon, "", 1)
            ElseIf Trim(CboMetal.Text) = "PLATINUM" Then
                CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'') in('P') Order By B.CusName", TranCon, "", 1)
            ElseIf Trim(CboMetal.Text) = "DIAMOND" Then
                CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'') in('D') Order By B.CusName", TranCon, "", 1)
            End If
        End If


    End Sub

End Class
