' Drives product picking and party lookup on the order-issue form. Rows marked "Y" in the
' MsfSaProduct popup grid are copied into the MsfSA grid on Enter, skipping any whose order number
' and stone line are already there, and Calc then runs once over the result. In CmbParty, Enter
' with plain text searches AcHeadMaster by DealerSeal. Enter with text containing a backtick takes
' the number after it as the customer code and totals its opening and purchase balances into
' TxtOpAmt and TxtOpWeight. F1 lists every active party, filtered by CboCategory when one is
' chosen.
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class FrmOrderIssue
    Inherits System.Windows.Forms.Form

#Region "Tranceiver Variables"
#End Region

    ''' <summary>
    ''' Row 0 is treated as the header, since every loop starts at 1, and column 1 holds the "Y"
    ''' mark. Any key not handled here leaves the handler without changing anything.
    ''' </summary>
    Private Sub MsfSaProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSaProduct.KeyDown
        Dim K, Row, LastRow As Integer
        With MsfSaProduct
            If e.KeyCode = Keys.Escape Then MsfSaProduct.Visible = False : Exit Sub
            If e.KeyCode = Keys.Space Then
                Row = .Row
                ' Toggles the mark: a "Y" in any case is cleared, and anything else, including
                ' blank, becomes "Y".
                If UCase(Trim(.Item(Row, 1) & "")) = "Y" Then .Item(Row, 1) = "" Else .Item(Row, 1) = "Y"
            ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
                For Row = 1 To .Rows.Count - 1
                    .Item(Row, 1) = ""
                Next
            ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
                For Row = 1 To .Rows.Count - 1
                    .Item(Row, 1) = "Y"
                Next
            ElseIf e.KeyCode = Keys.Enter Then
                K = 0
                For LastRow = 1 To .Rows.Count - 1
                    If UCase(Trim(.Item(LastRow, 1) & "")) = "Y" Then
                        ' Looks for an existing MsfSA row with the same order number in column 14
                        ' and stone line in column 15. With a header plus two data rows
                        ' (Rows.Count 3), a miss leaves K at 3, which is past the last index 2.
                        For K = 1 To MsfSA.Rows.Count - 1
                            If Trim(MsfSA.Item(K, 14) & "") = Trim(.Item(LastRow, "OrderNo") & "") And Val(MsfSA.Item(K, 15) & "") = Val(.Item(LastRow, "StoneLine") & "") Then Exit For
                        Next
                        ' K stops inside the range only when a match broke the loop, so that popup
                        ' row is skipped as a duplicate.
                        If K <= MsfSA.Rows.Count - 1 Then Continue For
                        ' Adds one row and makes it current, so every following write goes to
                        ' MsfSA.Row.
                        MsfSA.Rows.Count = MsfSA.Rows.Count + 1 : MsfSA.Row = MsfSA.Rows.Count - 1
                        ' Column 0 holds the serial number, which equals the row index.
                        MsfSA.Item(MsfSA.Row, 0) = MsfSA.Row
                        MsfSA.Item(MsfSA.Row, 1) = .Item(LastRow, "Product") & ""
                        MsfSA.Item(MsfSA.Row, 2) = Trim(.Item(LastRow, "Description") & "")
                        MsfSA.Item(MsfSA.Row, 3) = Val(.Item(LastRow, "Pieces") & "")
                        ' Val of a blank cell is 0, so missing weights show as "0.000" rather than
                        ' blank.
                        MsfSA.Item(MsfSA.Row, 4) = Format(Val(.Item(LastRow, "Weight") & ""), "0.000")
                        MsfSA.Item(MsfSA.Row, 5) = Format(Val(.Item(LastRow, "DustWt") & ""), "0.000")
                        MsfSA.Item(MsfSA.Row, 6) = Format(Val(.Item(LastRow, "NetWeight") & ""), "0.000")
                        MsfSA.Item(MsfSA.Row, 7) = Trim(.Item(LastRow, "Remarks") & "")
                        MsfSA.Item(MsfSA.Row, 8) = Val(.Item(LastRow, "BillNo") & "")
                        MsfSA.Item(MsfSA.Row, 9) = .Item(LastRow, "DueDate")
                        MsfSA.Item(MsfSA.Row, 10) = Val(.Item(LastRow, "ProCode") & "")
                        MsfSA.Item(MsfSA.Row, 11) = Val(.Item(LastRow, "SubCode") & "")
                        MsfSA.Item(MsfSA.Row, 12) = Trim(.Item(LastRow, "Metal") & "")
                        MsfSA.Item(MsfSA.Row, 13) = Trim(.Item(LastRow, "Category") & "")
                        MsfSA.Item(MsfSA.Row, 14) = Trim(.Item(LastRow, "OrderNo") & "")
                        MsfSA.Item(MsfSA.Row, 15) = Val(.Item(LastRow, "StoneLine") & "")
                        MsfSA.Item(MsfSA.Row, 16) = Val(.Item(LastRow, "BillNo") & "")
                        MsfSA.Item(MsfSA.Row, 17) = Val(.Item(LastRow, "RefNo") & "")
                        MsfSA.Item(MsfSA.Row, 18) = Trim(.Item(LastRow, "YearControl") & "")
                        MsfSA.Item(MsfSA.Row, 19) = Val(.Item(LastRow, "Branch") & "")
                        MsfSA.Item(MsfSA.Row, 20) = .Item(LastRow, "RDate")
                    End If
                Next
                ' Runs once after all marked rows are copied, not once per row.
                Calc()
                MsfSA.Focus() : MsfSaProduct.Visible = False
            ElseIf e.KeyCode = Keys.Down Then
                MsfSaProduct.Focus()
                Exit Sub
            Else
                Exit Sub
            End If
        End With
    End Sub
    ''' <summary>
    ''' The product list is refilled on every click of the sub name combo.
    ''' </summary>
    Private Sub CboSASubName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.Click
        FillProduct()
    End Sub
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim OpInput As String
            'Customer And Owner Amoint
            Dim CusAmoint As String = ""
            CusAmoint = ""
            ' A backtick marks text that came from the list, with the code after it. Text without
            ' one is taken as a DealerSeal search string.
            If Val(InStr(Trim(CmbParty.Text), "`")) <= 0 Then
                OpInput = Trim(CmbParty.Text)
                If Trim(CmbParty.Text) <> "" Then
                    ' An exact DealerSeal match is tried first. Single quotes are doubled so names
                    ' containing them do not break the SQL.
                    CmbParty = FillComboBox1(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'')='" & Trim(CmbParty.Text).Replace("'", "''") & "' Order By Name", TranCon, "", 1)
                    ' On a single match, the item is put into the text and this handler is called
                    ' again with E1.
                    If CmbParty.Items.Count = 1 Then CmbParty.Text = CmbParty.Items.Item(0) : CmbParty_KeyDown(CmbParty, E1) : Exit Sub
                    ' When there are several matches, F4 opens the dropdown so the user can pick
                    ' one.
                    If CmbParty.Items.Count > 1 Then CmbParty.Focus() : SendKeys.Send("{F4}") : Exit Sub
                    ' For these company codes, the prefix search is limited to non-deleted
                    ' customers whose category is ACCOUNTS. Other companies get the plain prefix
                    ' search.
                    If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Then
                        CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode code from AcHeadMaster  A  with (nolock) INNER JOIN " & MAINDB & ".dbo.customer B  with (nolock) ON B.cuscode =a.cuscode  AND ISNULL(B.CATEGORY,'')='ACCOUNTS' where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.DealerSeal,'') like '" & OpInput.Replace("'", "''") & "%' Order By B.CusName", TranCon, "", 1)
                    Else
                        CmbParty = FillComboBox1(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'') like '" & OpInput.Replace("'", "''") & "%' Order By Name", TranCon, "", 1)
                    End If
                    If CmbParty.Items.Count = 1 Then CmbParty.Text = CmbParty.Items.Item(0) : CmbParty_KeyDown(CmbParty, E1) : Exit Sub
                    If CmbParty.Items.Count > 1 Then CmbParty.Focus() : SendKeys.Send("{F4}") : Exit Sub
                End If
                ' Reached when the text is blank or neither search found a party.
                MsgBox("Party Name Invalid") : CmbParty.Focus()
                Exit Sub

            Else
                'Get Party
                TxtOpAmt.Text = "" : TxtOpWeight.Text = ""
                ' The code is the number after the backtick: for "RAMAN`125", InStr gives 6 and
                ' Mid from 7 gives "125". Receipts add and issues subtract, limited to project
                ' code 4.
                MainForm.StrSql = New SqlCommand("select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and projectcode=4 and isnull(de,'')<>'Y' ", TranCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                ' The select is executed by both ExecuteNonQuery and ExecuteReader, and only the
                ' reader's row is used.
                MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery() : MainForm.RSS = MainForm.StrSql.ExecuteReader
                If MainForm.RSS.Read Then
                    If Not MainForm.RSS("Weight") Is DBNull.Value Then TxtOpWeight.Text = Format(MainForm.RSS("Weight"), "0.000")
                    If Not MainForm.RSS("Amount") Is DBNull.Value Then TxtOpAmt.Text = Format(MainForm.RSS("Amount"), "0.00")
                End If
                Dim PureRate As Double

                ' Because PureRate is fixed at 1, the divisions below only round issued weights to
                ' three decimals.
                PureRate = 1
                ' The sign depends on ConvertString. Blank and WC count receipts as positive
                ' amounts, while WR counts issues as positive. For weight, WC, WR and CW all count
                ' receipts as positive. Any other value adds nothing.
                MainForm.StrSql = New SqlCommand("select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(PureRate) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PureRate) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(PureRate) & ",3) END)    else 0 End) Weight  from DPurchase where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "   and isnull(de,'')<>'Y' ", TranCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open() : MainForm.StrSql.ExecuteNonQuery() : MainForm.RSS = MainForm.StrSql.ExecuteReader
                If MainForm.RSS.Read Then
                    ' These totals are added to the opening-balance figures already placed in the
                    ' boxes, not substituted for them.
                    If Not MainForm.RSS("Weight") Is DBNull.Value Then TxtOpWeight.Text = Format(Val(TxtOpWeight.Text) + Val(Format(MainForm.RSS("Weight"), "0.000")), "0.000")
                    If Not MainForm.RSS("Amount") Is DBNull.Value Then TxtOpAmt.Text = Format(Val(TxtOpAmt.Text) + Val(Format(MainForm.RSS("Amount"), "0.00")), "0.00")
                End If

                ' The customer row is read on MainCon, and the reader is closed at once without
                ' any field being used.
                MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "", MainCon)
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open() : MainForm.RSS = MainForm.StrSql.ExecuteReader : MainForm.RSS.Close()
                TxtStaffName.Focus()

            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' Parties are limited to metals G, S, P, O and D, and the category condition is added
            ' only when CboCategory is not blank.
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.Metals,'') in('G','S','P','O','D') " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')='" & Trim(CboCategory.Text).Replace("'", "''") & "'") & " Order By B.CusName", TranCon, "", 1)
        End If
    End Sub

End Class
