' Resolves the party picked in the combo box and, once a party is chosen, totals its opening
' amount and pure weight from the OpeningBal and DPurchase tables. It also paints input
' backgrounds and fills a pop-up grid of open repair orders. Party lookup works in stages: typed
' text is first matched as a dealer seal. A single match re-enters the Enter handler on that
' entry. Only text that carries a backtick-separated code reaches the balance queries. The balance
' queries and the grid fill share the form-level MainForm.StrSql and MainForm.RSS objects and the
' TranCon or TranStr connection strings.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmRepairSmithIssue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter either narrows the typed text to a party or, when a party is already chosen, loads its
    ''' balances. F1 reloads the full party list, filtered by CboCategory when that box is not
    ''' blank.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        Dim Wght As Double
        If e.KeyCode = Keys.Enter Then
            Dim cuscode As String = ""
            cuscode = ""
            ' No backtick means the text is not yet a chosen entry, so it is treated as a dealer
            ' seal code to search for.
            If Val(InStr(Trim(CmbParty.Text), "`")) <= 0 Then
                Dim Str As String = Trim(CmbParty.Text)
                If Trim(CmbParty.Text) <> "" Then
                    ' The first attempt is an exact seal match. A single hit is put in the box and
                    ' the handler runs again with E1, while several hits drop the list open with
                    ' F4 so the user can choose.
                    CmbParty = FillComboBox1(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'')='" & Replace(Trim(CmbParty.Text), "'", "''") & "' Order By Name", TranCon, "", 1)
                    If CmbParty.Items.Count = 1 Then
                        CmbParty.Text = CmbParty.Items(0)
                        CmbParty_KeyDown(CmbParty, E1)
                        Exit Sub
                    ElseIf CmbParty.Items.Count > 1 Then
                        CmbParty.Focus()
                        SendKeys.Send("{F4}")
                        Exit Sub
                    Else
                        ' With no exact match, a prefix match (LIKE 'text%') is tried. For the
                        ' listed company codes, only customers in the ACCOUNTS category that are
                        ' not deleted are offered.
                        If UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Then
                            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode code from AcHeadMaster  A  with (nolock) INNER JOIN " & MAINDB & ".dbo.customer B  with (nolock) ON B.cuscode =a.cuscode  AND ISNULL(B.CATEGORY,'')='ACCOUNTS' where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' and isnull(A.DealerSeal,'') like '" & Replace(Str, "'", "''") & "%' Order By B.CusName", TranCon, "", 1)
                        Else
                            CmbParty = FillComboBox1(CmbParty, "select (select CusName from " & MAINDB & ".dbo.customer  with (nolock) where cuscode =a.cuscode) Name,CusCode code from AcHeadMaster A  with (nolock) where isnull(de,'')<>'Y' and isnull(A.DealerSeal,'') like '" & Replace(Str, "'", "''") & "%' Order By Name", TranCon, "", 1)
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
                End If
                ' This is reached when the text is blank or neither the exact nor the prefix
                ' search found a row.
                MsgBox("Party Name Invalid")
                CmbParty.Focus()
                Exit Sub
            Else
                TxtOpAmt.Text = "" : TxtOpWeight.Text = ""
                ' The customer code is the number after the backtick. For example, "NAME`123"
                ' gives Mid from the character after the backtick, which is "123", and Val returns
                ' 123. Opening rows add receipts ('R') and subtract issues, for project code 4
                ' only.
                MainForm.StrSql = New SqlCommand("select SUM(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight  from OpeningBal where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and projectcode=4 and isnull(de,'')<>'Y' ", conset.TranCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                If MainForm.RSS.Read Then
                    If MainForm.RSS.Item("Weight") Is DBNull.Value = False Then
                        TxtOpWeight.Text = Format(MainForm.RSS.Item("Weight"), "0.000")
                    End If
                    If MainForm.RSS.Item("Amount") Is DBNull.Value = False Then
                        TxtOpAmt.Text = Format(MainForm.RSS.Item("Amount"), "0.00")
                    End If
                End If

                Wght = 1
                ' Purchase rows are folded into the same totals. With ConvertString blank or 'WC',
                ' amounts add on 'R'. With 'WR', the sign flips, so issues ('I') add. Any other
                ' ConvertString contributes no amount. For weight, 'WC', 'WR' and 'CW' rows add on
                ' 'R' and otherwise subtract the weight divided by Wght (1) and rounded to 3
                ' places.
                MainForm.StrSql = New SqlCommand("select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(Wght) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Wght) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(Wght) & ",3) END)    else 0 End) Weight  from DPurchase where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "   and isnull(de,'')<>'Y' ", conset.TranCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                If MainForm.RSS.Read Then
                    If MainForm.RSS.Item("Weight") Is DBNull.Value = False Then
                        ' The purchase result is added to the opening value already in the box.
                        ' For example, an opening weight of 10.000 and a purchase weight of -2.500
                        ' show 7.500. Each part is formatted before summing, so rounding happens
                        ' per part.
                        TxtOpWeight.Text = Format((Val(TxtOpWeight.Text) + Val(Format(MainForm.RSS.Item("Weight"), "0.000"))), "0.000")
                    End If
                    If MainForm.RSS.Item("Amount") Is DBNull.Value = False Then
                        TxtOpAmt.Text = Format((Val(TxtOpAmt.Text) + Val(Format(MainForm.RSS.Item("Amount"), "0.00"))), "0.00")
                    End If
                End If
                MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & "", MainCon)
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                MainForm.RSS.Close()
                TxtStaffName.Focus()
            End If

        ElseIf e.KeyCode = Keys.F1 Then
            CmbParty = FillComboBox1(CmbParty, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y'  and isnull(A.Metals,'') in('G','S','P','O','D')  " & IIf(Trim(CboCategory.Text) = "", "", " and isnull(B.Category,'')='" & Replace(Trim(CboCategory.Text), "'", "''") & "'") & " Order By B.CusName", TranCon, "", 1)
        End If
    End Sub

    ''' <summary>
    ''' Str is late-bound, so this works for any control exposing BackColor. Pattern 1 is aqua, 2 is
    ''' a light peach (255,224,192), and any other value resets to white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.BackColor = System.Drawing.Color.Aqua
        ElseIf Pattern = 2 Then
            Str.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Else
            Str.BackColor = System.Drawing.Color.White
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        ' Leaving the party box restores the plain white background.
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Enter is handed to the product grid's own key handler, and Down moves focus into the grid,
    ''' but only while the grid is shown.
    ''' </summary>
    Private Sub CboSASubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSASubName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfSaProduct.Visible Then
                MsfSaProduct_KeyDown(MsfSaProduct, e)
            End If
        ElseIf e.KeyCode = Keys.Down Then
            If MsfSaProduct.Visible Then MsfSaProduct.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The grid opens only when the current MsfSA column is 1. It lists repair orders for one bill
    ''' number, or for all bills when RepairNo is blank.
    ''' </summary>
    Private Sub FillProduct(ByVal RepairNo As String)
        If MsfSA.Col = 1 Then
            With MsfSaProduct
                Dim chhei, ij As Integer
                chhei = 0
                chhei = MsfSA.Row
                ' The header row is treated as row 1, so the grid never sits above the first data
                ' row.
                If chhei = 0 Then
                    chhei = 1
                End If
                ' The grid is placed just under the current MsfSA row. Row 3, for example, gives
                ' 3*19+157 = 214.
                .Top = (chhei * 19) + 157
                .Width = 1200
                .Height = 225
                .Left = 15
                .Visible = True
                Dim SqlConnection As New SqlConnection
                SqlConnection.ConnectionString = TranStr
                SqlConnection.Open()
                Dim SqlText As String = ""
                SqlText = "Select 0 SNo,'' Sele,convert(varchar,RDate,103) RepairDate,OrderNo,RecIssno BillNo,StoneLine,(select top 1 SubSHName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Product,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Description,SubCode,Pieces,Weight,LessWeight DustWt,NetWeight,Remarks Work,convert(varchar,DueDate,103) DueDates,DueDate,(select top 1 Category from " & MAINDB & ".Dbo.Product where Procode=(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Category,Metal,Procode,RefNo,YearControl,Branch,RDate From JewelOrder D "
                ' Only repair orders (OrderNo starting with "JR") that have no SIDate and are not
                ' marked deleted are listed.
                SqlText = SqlText & " where isnull(OrderNo,'') Like 'JR%' and  isnull(SIDate,'')='' and isnull(de,'')<>'Y' "
                If Trim(RepairNo) = "" Then
                Else
                    ' RepairNo goes through Val, so non-numeric text becomes 0 rather than
                    ' breaking the SQL.
                    SqlText = SqlText & "  and RecIssNo=" & Val(RepairNo) & " "
                End If
                SqlText = SqlText & " order by RDate,RecIssNo"
                Dim SqlDataAdapter As New SqlDataAdapter(SqlText, SqlConnection)
                Dim DataSet As New DataSet
                ' The table name carries Node_ID so each node fills its own named table in the
                ' DataSet. The connection is disposed right after Fill, because the grid reads
                ' from the filled DataSet, not from the database.
                SqlDataAdapter.Fill(DataSet, "SKSalProduct" & Node_ID)
                SqlConnection.Dispose()
                ' Clearing DataSource first makes the grid rebuild its columns from the new table
                ' instead of keeping the old layout.
                .DataSource = Nothing
                .DataSource = DataSet.Tables("SKSalProduct" & Node_ID)
                .Cols(0).Width = 40
                .Cols(1).Width = 40
                .Cols(2).Width = 75
                .Cols(3).Visible = False
                .Cols(4).Width = 100
                .Cols(5).Visible = False
                .Cols(6).Width = 75
                .Cols(7).Width = 250
                .Cols(8).Visible = False
                .Cols(9).Width = 75
                .Cols(10).Width = 75
                .Cols(11).Width = 75
                .Cols(12).Width = 75
                .Cols(13).Width = 200
                .Cols(14).Width = 75
                .Refresh()
                ' Every column from index 15 onward is hidden, whatever the query returns beyond
                ' the sized ones.
                For ij = 15 To .Cols.Count - 1
                    .Cols(ij).Visible = False
                Next
                ' Column 0 of each data row gets its 1-based position, and row 0 is left as the
                ' header.
                For ij = 1 To .Rows.Count - 1
                    .Item(ij, 0) = ij
                Next
                ' Focus returns to the search box so that Enter and Down keys route to the grid
                ' through CboSASubName_KeyDown.
                CboSASubName.Focus()
            End With
        ElseIf MsfSA.Col = 88 Then
        End If
    End Sub

    Private Sub CboSASubName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboSASubName.KeyPress


    End Sub

    Private Sub CboSASubName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.TextChanged
    End Sub
End Class
