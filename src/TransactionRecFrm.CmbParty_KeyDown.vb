' Handles keys in the party combo of the transaction form: F1 loads the party list, and Enter
' loads the chosen party's balances and details. Each combo item is the party name and numeric
' code joined by a backtick, and every Enter query takes the code from after that backtick. On
' Enter the method checks the account, sums an opening weight and amount from the opening,
' purchase and collection tables, may set the tax type, fills the address list and moves focus on.
' All queries share MainForm's StrSql command and RSS reader and reopen the connection before each
' one, and the form-level R counts rows read.
Imports System.Data.SqlClient

Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        ' Divisor for issued pure weight in the balance queries: the account's purity percent
        ' divided by 100, or 1 when purity is missing or zero.
        Dim INT_PURITY As Double = 0
        If e.KeyCode = Keys.Enter Then
            ' Takes the text after the first backtick as the party code. For "RAVI`125", InStr
            ' gives 5, Mid starts at 6 and Val yields 125. With no backtick, InStr gives 0 and Mid
            ' returns the whole text, so a name such as "RAVI" gives 0 and is rejected.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
                Exit Sub
            End If
            Dim tempMetals As String = "", OPBAL_CHECK As String = ""
            TxtOpWeight.Text = ""
            TxtOpAmt.Text = ""
            ' Set before the account lookup so that a party without a purity divides by 1 and its
            ' weights pass through unchanged.
            INT_PURITY = 1
            ' Reads the account row from AcHeadMaster on TranCon, together with the first
            ' CreditDays from Customer in the MAINDB database. No row means the code has no
            ' account here, and the party is rejected.
            MainForm.StrSql = New SqlClient.SqlCommand("select (Select top 1 CreditDays from " & MAINDB & ".Dbo.Customer with (nolock) where CusCode=D.CusCode) CreditDays,* from AcHeadMaster D where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "", TranCon)
            ' ConnectionState.Closed is 0, so any other state tests true and the shared connection
            ' is closed and reopened before each new reader on it.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If Not MainForm.RSS.Read Then
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
                Exit Sub
            End If
            ' Example: purity 91.6 gives 0.916, so an issue of 10 pure weight later counts as
            ' -round(10/0.916,3) = -10.917.
            If MainForm.RSS("purity") Is DBNull.Value = False AndAlso Val(MainForm.RSS("purity") & "") <> 0 Then
                INT_PURITY = MainForm.RSS("purity") / 100
            End If
            ' Only in entry mode 1. The Customer lookup further down clears and refills this box
            ' in every mode.
            If EntMode = 1 Then TxtCreditDays.Text = Trim(MainForm.RSS("CreditDays") & "")

            ' The account's metal, upper-cased. When it is not blank, it limits the
            ' opening-balance and purchase sums to that metal.
            tempMetals = UCase(Trim(MainForm.RSS("metals") & ""))
            ' Opening balance for project 4: receipts add, issues subtract, and rows with de = 'Y'
            ' are skipped. The result is the base that purchase and collection movements are added
            ' to.
            MainForm.StrSql = New SqlClient.SqlCommand("select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount," & _
                                                        "Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight " & _
                                                         " from OpeningBal where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and projectcode=4 and isnull(de,'')<>'Y' " & _
                                                         IIf(Trim(tempMetals) = "", "", " and isnull(MEtal,'')=@Metal"), TranCon)
            ' Added even when the metal clause is left out, in which case the query does not use
            ' it.
            MainForm.StrSql.Parameters.AddWithValue("@Metal", Trim(tempMetals))
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' SUM over no matching rows returns NULL, so a party without opening entries leaves
            ' both boxes blank, and Val later reads them as 0.
            If MainForm.RSS.Read Then
                If MainForm.RSS("Weight") Is DBNull.Value = False Then
                    TxtOpWeight.Text = Format(MainForm.RSS("Weight"), "0.000")
                End If
                If MainForm.RSS("Amount") Is DBNull.Value = False Then
                    TxtOpAmt.Text = Format(MainForm.RSS("Amount"), "0.00")
                End If
            End If
            OPBAL_CHECK = ""

            ' Movements up to the bill date from DPurchase. For amount, a blank ConvertString and
            ' 'WC' count receipts as positive, 'WR' counts issues as positive, and any other code
            ' adds 0. For weight, only 'WC', 'WR' and 'CW' count: receipts add pure weight, and
            ' issues subtract pure weight divided by purity, rounded to 3 places. The metal filter
            ' applies to this half only.
            OPBAL_CHECK = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)" & _
                                                    " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end)" & _
                                                    " when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)" & _
                                                    " else 0 End) Amount," & _
                                                            "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(INT_PURITY) & ",3) end)" & _
                                                             " when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(INT_PURITY) & ",3) end)" & _
                                                             " when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(INT_PURITY) & ",3) END)   " & _
                                                             " else 0 End) Weight " & _
                                                              " from DPurchase with (nolock) where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "   and isnull(de,'')<>'Y' " & _
                                                              " and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & _
                                                              IIf(Trim(tempMetals) = "", "", " and isnull(MEtal,'')=@Metal")
            ' The same sums over Collection, joined with UNION ALL so the reader returns one row
            ' per table, each added in turn.
            OPBAL_CHECK = OPBAL_CHECK & " union all select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)" & _
                                                    " when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end)" & _
                                                    " when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end)" & _
                                                    " else 0 End) Amount," & _
                                                             "Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(INT_PURITY) & ",3) end)" & _
                                                             " when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(INT_PURITY) & ",3) end)" & _
                                                             " when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(INT_PURITY) & ",3) END)   " & _
                                                             " else 0 End) Weight " & _
                                                            " from Collection where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "   and isnull(de,'')<>'Y' " & _
                                                            " and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "'"

            MainForm.StrSql = New SqlClient.SqlCommand(OPBAL_CHECK, TranCon)
            MainForm.StrSql.Parameters.AddWithValue("@Metal", Trim(tempMetals))
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            While MainForm.RSS.Read
                If MainForm.RSS("Weight") Is DBNull.Value = False Then
                    ' Running totals: an opening of 12.500 plus a purchase row of -2.250 and a
                    ' collection row of 1.000 gives 11.250. Each row is rounded to 3 places (2 for
                    ' amount) before it is added.
                    TxtOpWeight.Text = Format(Val(TxtOpWeight.Text) + Val(Format(MainForm.RSS("Weight"), "0.000")), "0.000")
                End If
                If MainForm.RSS("Amount") Is DBNull.Value = False Then
                    TxtOpAmt.Text = Format(Val(TxtOpAmt.Text) + Val(Format(MainForm.RSS("Amount"), "0.00")), "0.00")
                End If
            End While
            ' Copies the chosen party into CmbStParty.
            CmbStParty.Text = CmbParty.Text
            ' The tax type is chosen from the customer's state only for these six company codes.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                Dim RS1 As SqlDataReader
                ' Returns a row only when the state is not blank and is neither of the two Tamil
                ' Nadu spellings, so a row means an out-of-state party. A blank state or a missing
                ' customer leads to LOCAL GST.
                RS1 = SKDATA("Select State from .dbo.Customer with (nolock) where CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and isnull(State,'') not in('TAMIL NADU','TAMILNADU','') ", MainCon)
                If RS1.Read Then
                    If UCase(Trim(RS1("State") & "")) <> "TAMIL NADU" And UCase(Trim(RS1("State") & "")) <> "TAMILNADU" And UCase(Trim(RS1("State") & "")) <> "" Then
                        CboTaxType.Text = "OTHERSTATE"
                    End If
                Else
                    CboTaxType.Text = "LOCAL GST"
                End If
                RS1.Close()
            End If
            ' Fetches the customer's contact, tax and bank fields through MainCon to build the
            ' address panel and set the credit days.
            MainForm.StrSql = New SqlClient.SqlCommand("select CusName,GstNos,MSMENo,Sof,Cof,Doorno,Add1,Add2,Add3,Area,City,State,Pincode,Phone,Cell,PanNo,CreditDays,BankName,BankAcNo,IFSCCode,ContactPerson,ContactPersonCell from .dbo.Customer with (nolock) where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "", MainCon)
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            ' Each customer row rebuilds the list. Clear removes both columns and items, the
            ' customer name becomes the single 500-pixel column header, and each field that is not
            ' blank becomes a line, with labels for GST, MSME, PAN, IFSC and contact.
            With LstAddress
                .Items.Clear()
                .Clear()
                Dim StrMaterial As String
                ' R is a form-level counter reset here. Zero rows after the loop means the code
                ' has no Customer record.
                R = 0
                While MainForm.RSS.Read
                    .Clear()
                    .Columns.Add(IIf(MainForm.RSS("cusname") & "" = "", "", MainForm.RSS("cusname")), 500, HorizontalAlignment.Left)
                    ' The label is added at Items.Add, so only the bare value is tested for blank.
                    StrMaterial = "GST : " : StrMaterial = IIf(MainForm.RSS("GstNos") & "" = "", "", MainForm.RSS("GstNos"))
                    If Trim(StrMaterial) <> "" Then .Items.Add("GST : " & Trim(StrMaterial))
                    StrMaterial = "MSME : " : StrMaterial = IIf(MainForm.RSS("MSMENo") & "" = "", "", MainForm.RSS("MSMENo"))
                    If Trim(StrMaterial) <> "" Then .Items.Add("MSME : " & Trim(StrMaterial))
                    StrMaterial = "" : StrMaterial = IIf(MainForm.RSS("sof") & "" = "", "", MainForm.RSS("sof"))
                    If Trim(StrMaterial) <> "" Then .Items.Add(Trim(StrMaterial))
                    StrMaterial = "" : StrMaterial = IIf(MainForm.RSS("cof") & "" = "", "", MainForm.RSS("cof"))
                    If Trim(StrMaterial) <> "" Then .Items.Add(Trim(StrMaterial))
                    StrMaterial = "" : StrMaterial = IIf(MainForm.RSS("doorno") & "" = "", "", MainForm.RSS("doorno"))
                    If Trim(StrMaterial) <> "" Then .Items.Add(Trim(StrMaterial))
                    StrMaterial = "" : StrMaterial = IIf(MainForm.RSS("add1") & "" = "", "", MainForm.RSS("add1"))
                    If Trim(StrMaterial) <> "" Then .Items.Add(Trim(StrMaterial))
                    StrMaterial = "" : StrMaterial = IIf(MainForm.RSS("add2") & "" = "", "", MainForm.RSS("add2"))
                    If Trim(StrMaterial) <> "" Then .Items.Add(Trim(StrMaterial))
                    StrMaterial = "" : StrMaterial = IIf(MainForm.RSS("add3") & "" = "", "", MainForm.RSS("add3"))
                    If Trim(StrMaterial) <> "" Then .Items.Add(Trim(StrMaterial))
                    StrMaterial = "" : StrMaterial = IIf(MainForm.RSS("area") & "" = "", "", MainForm.RSS("area"))
                    If Trim(StrMaterial) <> "" Then .Items.Add(Trim(StrMaterial))
                    ' City and pincode share one line, three spaces apart. If both are blank, Trim
                    ' leaves an empty string and no line is added.
                    StrMaterial = "" : StrMaterial = IIf(MainForm.RSS("city") & "" = "", "", MainForm.RSS("city")) & "   " & IIf(MainForm.RSS("pincode") & "" = "", "", MainForm.RSS("pincode"))
                    If Trim(StrMaterial) <> "" Then .Items.Add(Trim(StrMaterial))
                    StrMaterial = "" : StrMaterial = IIf(MainForm.RSS("phone") & "" = "", "", MainForm.RSS("phone"))
                    If Trim(StrMaterial) <> "" Then .Items.Add(Trim(StrMaterial))
                    StrMaterial = "" : StrMaterial = IIf(MainForm.RSS("cell") & "" = "", "", MainForm.RSS("cell"))
                    If Trim(StrMaterial) <> "" Then .Items.Add(Trim(StrMaterial))
                    StrMaterial = "" : StrMaterial = IIf(MainForm.RSS("PanNo") & "" = "", "", MainForm.RSS("PanNo"))
                    If Trim(StrMaterial) <> "" Then .Items.Add("Pan No : " & Trim(StrMaterial))
                    ' Credit days are cleared for each row and set from the Customer record only
                    ' when it has a value, replacing anything set from the account query.
                    StrMaterial = "" : TxtCreditDays.Text = "" : StrMaterial = ""
                    StrMaterial = IIf(MainForm.RSS("CreditDays") & "" = "", "", MainForm.RSS("CreditDays"))
                    If Trim(StrMaterial) <> "" Then TxtCreditDays.Text = Val(Trim(StrMaterial))
                    ' Bank name followed by the account number, with the "A/c No" label added only
                    ' when a number exists.
                    StrMaterial = "" : StrMaterial = IIf(MainForm.RSS("BankName") & "" = "", "", MainForm.RSS("BankName")) & IIf(MainForm.RSS("BankAcNo") & "" = "", "", "  A/c No " & MainForm.RSS("BankAcNo"))
                    If Trim(StrMaterial) <> "" Then .Items.Add(Trim(StrMaterial))
                    StrMaterial = "" : StrMaterial = IIf(MainForm.RSS("IFSCCODE") & "" = "", "", "IFSC : " & MainForm.RSS("IFSCCODE"))
                    If Trim(StrMaterial) <> "" Then .Items.Add(Trim(StrMaterial))
                    StrMaterial = "" : StrMaterial = IIf(MainForm.RSS("contactperson") & "" = "", "", "Contact   : " & MainForm.RSS("contactperson"))
                    If Trim(StrMaterial) <> "" Then .Items.Add(Trim(StrMaterial))
                    StrMaterial = "" : StrMaterial = IIf(MainForm.RSS("contactpersoncell") & "" = "", "", "ContactNo : " & MainForm.RSS("contactpersoncell"))
                    If Trim(StrMaterial) <> "" Then .Items.Add(Trim(StrMaterial))
                    R = R + 1
                End While
                ' Exits before FillDetails and the focus change, so nothing further is loaded for
                ' an unknown customer.
                If R = 0 Then
                    MsgBox("Party Name Invalid")
                    Exit Sub
                End If
            End With
            ' Runs FillDetails(True) only when ChkOpe is ticked, after the balances and address
            ' are loaded.
            If ChkOpe.Checked = True Then FillDetails(True)
            CboTrantype.Focus()

        ElseIf e.KeyCode = Keys.Escape And LstAdd.Items.Count > 0 Then
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the party list with accounts and customers that are not marked deleted,
            ' sorted by name and filtered by CboCategory when it has text.
            With CmbParty
                .Items.Clear()
                MainForm.StrSql = New SqlClient.SqlCommand("select B.CUSNAME,A.CusCode from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' " & _
        IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')=@Category") & _
        " Order By B.CusName", TranCon)
                MainForm.StrSql.Parameters.AddWithValue("@Category", Trim(CboCategory.Text))
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                R = 0
                While MainForm.RSS.Read
                    ' Each item is the name, a backtick and the code, the format the Enter branch
                    ' parses. A blank code leaves nothing after the backtick, so that item is
                    ' rejected on Enter.
                    .Items.Add(IIf(Trim(MainForm.RSS("CusName") & "") = "", "", Trim(MainForm.RSS("CusName") & "")) & "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode")))
                    R = R + 1
                End While
                ' R counts the loaded parties, and only an empty result shows a message.
                If R > 0 Then
                Else
                    MsgBox("Party Name Empty")
                End If
            End With
        End If

    End Sub

End Class
