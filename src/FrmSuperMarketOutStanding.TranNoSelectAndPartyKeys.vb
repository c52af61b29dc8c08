' Shows a customer's outstanding ledger for the entry picked in CboTranNo, and handles keyboard
' entry for the party, collection and item-list controls. Picking an entry splits its text at the
' backtick into a bill number and a customer code. It then fills three grids from the outstanding
' table on TranCon: that bill's rows, all of the customer's rows, and the customer's bills that
' still carry a balance. Credit, debit and balance totals sit beside the first two grids. The
' bill's project and the customer's name and address come from MainCon, and entering a party in
' CmbParty resolves it to one customer before FillDetails runs.
Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtDiscount As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Declared WithEvents, so when CmbParty_KeyDown assigns it the combo returned by
    ''' FillComboBox1, its Handles clauses move to that instance.
    ''' </summary>
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox

    Dim ViewState As Boolean
    Private Sub CboTranNo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranNo.SelectedIndexChanged
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtTotBal.Text = ""

        TxtCr.Text = ""
        TxtDr.Text = ""
        TxtBal.Text = ""

        If Trim(CboTranNo.Text) <> "" And Trim(CboTranNo.Text) <> "NONE" Then
            Dim dr As SqlClient.SqlDataReader

            ' The reader is closed at once because the same connection is used for the next
            ' queries, and a SqlConnection can have only one open reader unless MARS is enabled.
            dr = SKDATA("Select getdate() from Bcontrol", TranCon)
            dr.Close()

            ' The entry text holds a bill number, a backtick, then a customer code. For "B12`45",
            ' Mid after the backtick gives "45", so Val gives 45. Mid up to InStr-1 gives "B12",
            ' with single quotes doubled for the SQL literal.
            Dim Da As New SqlClient.SqlDataAdapter("select CusName,RDate,Amount,Reciss,BillNo from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid((CboTranNo.Text), InStr(CboTranNo.Text, "`") + 1)) & " and Billno='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "' Order By RDate ", TranCon)
            Dim ds As New DataSet
            Da.Fill(ds, "SKOutStanding" & Node_ID)
            With DataProduct.ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .BackColor = Color.Yellow
                .ForeColor = Color.Red
                .Font = New System.Drawing.Font(.Font.FontFamily, 10.0, _
                 .Font.Style Or System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
            End With
            With DataProduct
                .DataSource = ds.Tables("SKOutStanding" & Node_ID)
                .Refresh()
                .Columns(0).Width = 150
                .Columns(1).Width = 70
                .Columns(2).Width = 75
                .Columns(3).Width = 25
                .Columns(4).Width = 75
            End With
            Dim P As String = ""

            TxtCr.Text = ""
            TxtDr.Text = ""
            TxtBal.Text = ""
            ' Amount adds rows with RecIss 'R' and subtracts every other row; CrAmount sums only
            ' 'R' and DrAmount only 'I'. With R 500 and I 300, the sums are 200, 500 and 300.
            dr = SKDATA("select sum(Case when RecIss='R' then Amount else - Amount End)Amount,sum(Case when RecIss='R' then Amount else 0 End)CrAmount,sum(Case when RecIss='I' then Amount else 0 End)DrAmount from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid((CboTranNo.Text), InStr(CboTranNo.Text, "`") + 1)) & " and Billno='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "' ", TranCon)
            If dr.Read Then
                P = ""
                If dr("Amount") IsNot DBNull.Value Then
                    P = dr("Amount")
                End If
                ' A NULL sum (no rows) leaves P empty, and Val gives 0. So a zero or missing total
                ' leaves its box blank rather than showing 0.00.
                If Val(P) <> 0 Then TxtBal.Text = Format(Val(P), "0.00")

                P = ""
                If dr("CrAmount") IsNot DBNull.Value Then
                    P = dr("CrAmount")
                End If

                If val(p) <> 0 Then TxtCr.Text = Format(Val(P), "0.00")

                P = ""
                If dr("DrAmount") IsNot DBNull.Value Then
                    P = dr("DrAmount")
                End If
                If val(p) <> 0 Then TxtDr.Text = Format(Val(P), "0.00")
            End If
            dr.Close()


            ' Same columns as the bill grid, but filtered on the customer code alone, so every
            ' bill of this customer is listed, ordered by date and then bill.
            Dim Da1 As New SqlClient.SqlDataAdapter("select CusName,RDate,Amount,Reciss,BillNo from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid((CboTranNo.Text), InStr(CboTranNo.Text, "`") + 1)) & " Order By RDate,Billno ", TranCon)
            Dim ds1 As New DataSet
            Da1.Fill(ds1, "SKOutStanding1" & Node_ID)
            With DataAll.ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .BackColor = Color.Yellow
                .ForeColor = Color.Red
                .Font = New System.Drawing.Font(.Font.FontFamily, 10.0, _
                 .Font.Style Or System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
            End With
            With DataAll
                .DataSource = ds1.Tables("SKOutStanding1" & Node_ID)
                .Refresh()
                .Columns(0).Width = 250
                .Columns(1).Width = 70
                .Columns(2).Width = 75
                .Columns(3).Width = 25
                .Columns(4).Width = 150
            End With

            TxtTotCr.Text = ""
            TxtTotDr.Text = ""
            TxtTotBal.Text = ""
            ' Repeats the per-bill sums without the bill filter, giving the customer's overall
            ' credit, debit and balance.
            dr = SKDATA("select sum(Case when RecIss='R' then Amount else - Amount End)Amount,sum(Case when RecIss='R' then Amount else 0 End)CrAmount,sum(Case when RecIss='I' then Amount else 0 End)DrAmount from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid((CboTranNo.Text), InStr(CboTranNo.Text, "`") + 1)) & " ", TranCon)
            If dr.Read Then
                P = ""
                If dr("Amount") IsNot DBNull.Value Then
                    P = dr("Amount")
                End If
                If Val(P) <> 0 Then TxtTotBal.Text = Format(Val(P), "0.00")

                P = ""
                If dr("CrAmount") IsNot DBNull.Value Then
                    P = dr("CrAmount")
                End If
                If Val(P) <> 0 Then TxtTotCr.Text = Format(Val(P), "0.00")

                P = ""
                If dr("DrAmount") IsNot DBNull.Value Then
                    P = dr("DrAmount")
                End If
                If Val(P) <> 0 Then TxtTotDr.Text = Format(Val(P), "0.00")
            End If
            dr.Close()

            ' Groups the customer's rows by bill and keeps only bills whose signed sum is nonzero.
            ' A bill with R 300 and I 300 nets to 0 and is dropped. Each bill is dated by its
            ' earliest row.
            Dim Da11 As New SqlClient.SqlDataAdapter("select Min(RDate) RDate,sum(case when RecIss='R' then amount else - amount end) Amount,BillNo from outstanding O where o.cuscode=" & Val(Mid((CboTranNo.Text), InStr(CboTranNo.Text, "`") + 1)) & " group by Billno  having sum(case when RecIss='R' then amount else - amount end)<>0 Order By RDate,Billno ", TranCon)
            Dim ds11 As New DataSet
            ' The table name matches the one used for DataAll, but each lives in its own DataSet,
            ' so the fills do not collide.
            Da11.Fill(ds11, "SKOutStanding1" & Node_ID)
            With DataBal.ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .BackColor = Color.Yellow
                .ForeColor = Color.Red
                .Font = New System.Drawing.Font(.Font.FontFamily, 10.0, _
                 .Font.Style Or System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
            End With
            With DataBal
                .Visible = True
                .DataSource = ds11.Tables("SKOutStanding1" & Node_ID)
                .Refresh()
                .Columns(0).Width = 250
                .Columns(1).Width = 70
                .Columns(2).Width = 75
            End With



            ' The project lookup filters only on the bill number, not on the customer code, and
            ' takes the project of one matching outstanding row.
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project  where projectCode=(select top 1 projectcode from " & TRANDB & ".Dbo.Outstanding where BillNo='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "')  Order By ProjectCode", MainCon, "")
            If cboProject.Items.Count > 0 Then
                cboProject.Text = cboProject.Items(0)
            Else
                MsgBox("Project Name Empty")
            End If

            With LstName
                .Items.Clear()
                ' Items.Clear removes the rows, and Clear also removes the columns, so the header
                ' set below starts fresh.
                .Clear()
                dr = SKDATA("select * from Customer where cuscode=" & Val(Mid((CboTranNo.Text), InStr(CboTranNo.Text, "`") + 1)) & "", MainCon)
                ' r counts customer rows read. Each row clears the list again, so only the last
                ' row's details stay visible.
                r = 0
                Do While dr.Read
                    .Clear()
                    ' The customer's name becomes the single column header, 500 pixels wide. The
                    ' address parts below are added as items under it.
                    .Columns.Add(IIf(dr("cusname") & "" = "", "", dr("cusname")), 500, HorizontalAlignment.Left)
                    Dim str As String
                    str = ""
                    str = IIf(dr("sof") & "" = "", "", dr("sof"))
                    If Trim(str) <> "" Then .Items.Add(Trim(str))

                    str = ""
                    str = IIf(dr("cof") & "" = "", "", dr("cof"))
                    If Trim(str) <> "" Then .Items.Add(Trim(str))

                    str = ""
                    str = IIf(dr("doorno") & "" = "", "", dr("doorno"))
                    If Trim(str) <> "" Then .Items.Add(Trim(str))

                    str = ""
                    str = IIf(dr("add1") & "" = "", "", dr("add1"))
                    If Trim(str) <> "" Then .Items.Add(Trim(str))

                    str = ""
                    str = IIf(dr("add2") & "" = "", "", dr("add2"))
                    If Trim(str) <> "" Then .Items.Add(Trim(str))

                    str = ""
                    str = IIf(dr("add3") & "" = "", "", dr("add3"))
                    If Trim(str) <> "" Then .Items.Add(Trim(str))

                    str = ""
                    str = IIf(dr("area") & "" = "", "", dr("area"))
                    If Trim(str) <> "" Then .Items.Add(Trim(str))

                    str = ""
                    ' City and pincode share one line, joined by three spaces. If both are blank,
                    ' Trim reduces the line to empty and it is skipped.
                    str = IIf(dr("city") & "" = "", "", dr("city")) & "   " & IIf(dr("pincode") & "" = "", "", dr("pincode"))
                    If Trim(str) <> "" Then .Items.Add(Trim(str))

                    str = ""
                    str = IIf(dr("phone") & "" = "", "", dr("phone"))
                    If Trim(str) <> "" Then .Items.Add(Trim(str))

                    str = ""
                    str = IIf(dr("cell") & "" = "", "", dr("cell"))
                    If Trim(str) <> "" Then .Items.Add(Trim(str))
                    r = r + 1
                Loop
                ' Zero rows means the code after the backtick matched no customer.
                If r = 0 Then MsgBox("Party Name Invalid")
                dr.Close()
                CboTranNo.Focus()
            End With
        Else
            ' A blank or "NONE" entry clears only the bill grid; the other grids, totals boxes and
            ' the address list keep whatever they last showed.
            DataProduct.DataSource = Nothing
            DataProduct.Refresh()
        End If
    End Sub
    Private Sub LstAdd_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        Dim i As Integer = 0
        With LstAdd
            ' Delete removes only the first selected item. The first column is then renumbered
            ' from 1, so items 1, 2, 3 with 2 deleted become 1, 2. calc then recomputes from what
            ' remains.
            If e.KeyCode = Keys.Delete And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                For i = 1 To .Items.Count
                    .Items(i - 1).Text = i
                Next
                Call calc()
            End If
        End With
    End Sub
    Private Sub LstAdd_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAdd.SelectedIndexChanged

    End Sub
    Private Sub CboColl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboColl.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboColl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboColl.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank collection mode stops here, before calc2 runs.
            If Trim(CboColl.Text) = "" Then MsgBox("Invalid Selection") : Exit Sub
            calc2()
            ' CASH needs no cheque details, so Enter is passed straight on to the bank combo's
            ' handler; any other mode goes to the cheque number first.
            If Trim(CboColl.Text) = "CASH" Then
                Call CboBank_KeyDown(CboBank, e)
            Else
                TxtChqNo.Focus()
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape clears the discount, TDS and other adjustments before moving on through the
            ' bank handler.
            TxtDiscount.Text = ""
            TxtTDS.Text = ""
            TxtOthers.Text = ""
            Call CboBank_KeyDown(CboBank, E1)
        End If
    End Sub
    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        ViewState = False
        BackColorSk(sender, 1)
        ' Sending F4 opens the party drop-down as soon as the combo gains focus.
        SendKeys.Send("{F4}")
    End Sub

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        Dim str As String = ""
        If e.KeyCode = Keys.Enter Then
            Dim i As Integer = 0
            ' The typed text is kept in strs because each FillComboBox1 call replaces the combo's
            ' items and may change its Text.
            Dim strs As String = CmbParty.Text
            ' The loop runs until the text has a backtick followed by a nonzero code. Both checks
            ' are needed: for "45", InStr gives 0, so Mid returns the whole text and Val gives 45,
            ' yet the missing backtick keeps the loop going.
            While Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Or InStr(Trim(CmbParty.Text), "`") = 0
                ' Three lookups run in turn on the original text: by Oper_ShName, then by customer
                ' code, then by cell number. Customers whose de column is 'Y' are excluded.
                If i = 0 Then
                    i = i + 1
                    CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and Oper_ShName='" & Replace(strs, "'", "''") & "' Order by CusName", MainCon, "", 1)
                    ' One match is taken as the text, and the loop condition then checks it.
                    ' Several matches open the drop-down and leave the user to choose. With no
                    ' match, the next lookup is tried.
                    If CmbParty.Items.Count = 1 Then
                        CmbParty.Text = CmbParty.Items(0)
                    ElseIf CmbParty.Items.Count > 1 Then
                        CmbParty.Focus()
                        SendKeys.Send("{F4}")
                        Exit Sub
                    End If
                ElseIf i = 1 Then
                    i = i + 1
                    CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CusCode=" & Val(strs) & " Order by CusName", MainCon, "", 1)
                    If CmbParty.Items.Count = 1 Then
                        CmbParty.Text = CmbParty.Items(0)
                    ElseIf CmbParty.Items.Count > 1 Then
                        CmbParty.Focus()
                        SendKeys.Send("{F4}")
                        Exit Sub
                    End If
                ElseIf i = 2 Then
                    i = i + 1
                    CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and Cell='" & Replace(Trim(strs), "'", "''") & "' Order by CusName", MainCon, "", 1)
                    If CmbParty.Items.Count = 1 Then
                        CmbParty.Text = CmbParty.Items(0)
                    ElseIf CmbParty.Items.Count > 1 Then
                        CmbParty.Focus()
                        SendKeys.Send("{F4}")
                        Exit Sub
                    End If
                Else
                    ' After all three lookups have run, the search stops and the final check below
                    ' decides.
                    Exit While
                End If
            End While
            ' The same test as the loop condition. If it still fails, the user gets a message and
            ' focus stays on the combo, so FillDetails runs only for a resolved customer.
            If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Or InStr(Trim(CmbParty.Text), "`") = 0 Then MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
            FillDetails(True)

        End If
    End Sub
    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
