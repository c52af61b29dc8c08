' Loads the outstanding position of the party and bill picked in CboTranNo, and refills the party
' list for the chosen collection type and branch. CboTranNo text carries the bill number before a
' backtick and the customer code after it. Each selection reloads three grids: the selected bill's
' rows, every row for the customer, and per-bill balances. It also recomputes bill and customer
' totals, picks the bill's project and lists the customer's name and address. FillParty runs when
' Enter is pressed in CboColl; deleting from LstAdd renumbers the rows and calls calc.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to False each time CmbParty gains focus.
    ''' </summary>
    Dim ViewState As Boolean

    ''' <summary>
    ''' Every total box is blanked first, so a blank or NONE selection leaves no totals from the
    ''' previous party on screen.
    ''' </summary>
    Private Sub CboTranNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTranNo.SelectedIndexChanged
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtTotBal.Text = ""
        TxtCr.Text = ""
        TxtDr.Text = ""
        TxtBal.Text = ""
        ' Everything below parses CboTranNo.Text the same way. For "B12`45", InStr finds the
        ' backtick at 4, so Val(Mid(text, 5)) gives customer 45 and Mid(text, 1, 3) gives bill
        ' "B12".
        If Trim(CboTranNo.Text) <> "" And Trim(CboTranNo.Text) <> "NONE" Then
            Dim cmd As SqlDataAdapter
            Dim ds As DataSet
            Dim rs As SqlDataReader
            rs = SKDATA("Select getdate() from Bcontrol", TranCon)
            rs.Close()
            ' The grid is unbound before refilling so old columns do not stay while the new table
            ' loads.
            DataProduct.DataSource = Nothing : DataProduct.Refresh()
            ' Loads only the rows that match both the bill and the customer, oldest first. Single
            ' quotes in the bill number are doubled so they stay inside the SQL string literal.
            cmd = New SqlClient.SqlDataAdapter("select CusName,RDate,Amount,Reciss,BillNo from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " and Billno='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "'" & _
                                               " Order By RDate ", TranCon)
            ds = New DataSet
            cmd.Fill(ds, "SKOutStanding" & Node_ID)
            With DataProduct.ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .BackColor = Color.Yellow
                .ForeColor = Color.Red
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            With DataProduct
                .DataSource = ds.Tables("SKOutStanding" & Node_ID)
                .Refresh()
                ' The widths assume the five selected columns in query order: name, date, amount,
                ' receipt/issue flag and bill number.
                .Columns(0).Width = 150
                .Columns(1).Width = 70
                .Columns(2).Width = 75
                .Columns(3).Width = 25
                .Columns(4).Width = 75
            End With
            Dim Opbal As String
            Opbal = "" : TxtCr.Text = "" : TxtDr.Text = "" : TxtBal.Text = ""
            rs = SKDATA("select sum(Case when RecIss='R' then Amount else - Amount End)Amount,sum(Case when RecIss='R' then Amount else 0 End)CrAmount,sum(Case when RecIss='I' then Amount else 0 End)DrAmount from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " and Billno='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "' ", TranCon)
            If rs.Read Then
                ' A total that is NULL or zero leaves its box blank instead of showing 0.00.
                Opbal = "" : If rs.Item("Amount") IsNot System.DBNull.Value Then Opbal = rs.Item("Amount")
                If Val(Opbal) <> 0 Then TxtBal.Text = Format(Val(Opbal), "0.00")
                Opbal = "" : If rs.Item("CrAmount") IsNot System.DBNull.Value Then Opbal = rs.Item("CrAmount")
                If Val(Opbal) <> 0 Then TxtCr.Text = Format(Val(Opbal), "0.00")
                Opbal = "" : If rs.Item("DrAmount") IsNot System.DBNull.Value Then Opbal = rs.Item("DrAmount")
                If Val(Opbal) <> 0 Then TxtDr.Text = Format(Val(Opbal), "0.00")
            End If
            rs.Close()
            ' Same columns as above, but for every bill of the customer, ordered by date and then
            ' bill number.
            cmd = New SqlClient.SqlDataAdapter("select CusName,RDate,Amount,Reciss,BillNo from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & _
                                               " Order By RDate,Billno ", TranCon)
            ds = New DataSet
            ' The table name repeats the one used for DataBal later, but each fill goes into its
            ' own new DataSet, so the two do not collide.
            cmd.Fill(ds, "SKOutStanding1" & Node_ID)
            With DataAll.ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .BackColor = Color.Yellow
                .ForeColor = Color.Red
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            With DataAll
                .DataSource = ds.Tables("SKOutStanding1" & Node_ID)
                .Refresh()
                .Columns(0).Width = 250
                .Columns(1).Width = 70
                .Columns(2).Width = 75
                .Columns(3).Width = 25
                .Columns(4).Width = 150
            End With
            TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = ""
            ' Same credit/debit/balance sums as the bill-level query, but over all of the
            ' customer's bills, feeding the Tot boxes.
            rs = SKDATA("select sum(Case when RecIss='R' then Amount else - Amount End)Amount,sum(Case when RecIss='R' then Amount else 0 End)CrAmount,sum(Case when RecIss='I' then Amount else 0 End)DrAmount from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " ", TranCon)
            If rs.Read Then
                Opbal = "" : If rs.Item("Amount") IsNot System.DBNull.Value Then Opbal = rs.Item("Amount")
                If Val(Opbal) <> 0 Then TxtTotBal.Text = Format(Val(Opbal), "0.00")
                Opbal = "" : If rs.Item("CrAmount") IsNot System.DBNull.Value Then Opbal = rs.Item("CrAmount")
                If Val(Opbal) <> 0 Then TxtTotCr.Text = Format(Val(Opbal), "0.00")
                Opbal = "" : If rs.Item("DrAmount") IsNot System.DBNull.Value Then Opbal = rs.Item("DrAmount")
                If Val(Opbal) <> 0 Then TxtTotDr.Text = Format(Val(Opbal), "0.00")
            End If
            rs.Close()
            Dim cmd1 As SqlDataAdapter
            Dim ds1 As DataSet
            ' One row per bill with its earliest date and net balance. The HAVING clause drops
            ' bills that net to zero, so only open bills are listed.
            cmd1 = New SqlClient.SqlDataAdapter("select Min(RDate) RDate,sum(case when RecIss='R' then amount else - amount end) Amount,BillNo from outstanding" & _
                                " O where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & _
                                " group by Billno  having sum(case when RecIss='R' then amount else - amount end)<>0" & _
                                 " Order By RDate,Billno ", TranCon)
            ds1 = New DataSet
            cmd1.Fill(ds1, "SKOutStanding1" & Node_ID)
            With DataBal.ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .BackColor = Color.Yellow
                .ForeColor = Color.Red
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            With DataBal
                .Visible = True
                .DataSource = ds1.Tables("SKOutStanding1" & Node_ID)
                .Refresh()
                .Columns(0).Width = 250
                .Columns(1).Width = 70
                .Columns(2).Width = 75
            End With
            ' The project is taken from the first outstanding row that carries this bill number.
            ' The customer is not part of that lookup.
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project " & _
                               " where projectCode=(select top 1 projectcode from " & TRANDB & ".Dbo.Outstanding where BillNo='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "')  Order By ProjectCode", MainCon, "")
            ' The first matching project is selected. When none is found, the user is only warned
            ' and loading continues.
            If cboProject.Items.Count > 0 Then
                cboProject.Text = cboProject.Items(0)
            Else
                MsgBox("Project Name Empty")
            End If
            With LstName
                ' Both items and columns are cleared, because the customer name becomes the column
                ' header.
                .Items.Clear() : .Clear()
                rs = SKDATA("select * from Customer where cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)), MainCon)
                r = 0
                Do While rs.Read
                    ' Clearing inside the loop means only the last customer row read stays in the
                    ' list.
                    .Clear()
                    .Columns.Add(IIf(rs.Item("cusname") & "" = "", "", rs.Item("cusname")), 500, HorizontalAlignment.Left)
                    ' Each address field that is non-blank after trimming becomes its own list
                    ' line, so empty fields leave no gaps.
                    Opbal = "" : Opbal = IIf(rs.Item("sof") & "" = "", "", rs.Item("sof")) : If Trim(Opbal) <> "" Then .Items.Add(Trim(Opbal))
                    Opbal = "" : Opbal = IIf(rs.Item("cof") & "" = "", "", rs.Item("cof")) : If Trim(Opbal) <> "" Then .Items.Add(Trim(Opbal))
                    Opbal = "" : Opbal = IIf(rs.Item("doorno") & "" = "", "", rs.Item("doorno")) : If Trim(Opbal) <> "" Then .Items.Add(Trim(Opbal))
                    Opbal = "" : Opbal = IIf(rs.Item("add1") & "" = "", "", rs.Item("add1")) : If Trim(Opbal) <> "" Then .Items.Add(Trim(Opbal))
                    Opbal = "" : Opbal = IIf(rs.Item("add2") & "" = "", "", rs.Item("add2")) : If Trim(Opbal) <> "" Then .Items.Add(Trim(Opbal))
                    Opbal = "" : Opbal = IIf(rs.Item("add3") & "" = "", "", rs.Item("add3")) : If Trim(Opbal) <> "" Then .Items.Add(Trim(Opbal))
                    Opbal = "" : Opbal = IIf(rs.Item("area") & "" = "", "", rs.Item("area")) : If Trim(Opbal) <> "" Then .Items.Add(Trim(Opbal))
                    ' City and pin code share one line, joined by three spaces. If both are blank,
                    ' the trimmed line is empty and is skipped.
                    Opbal = "" : Opbal = IIf(rs.Item("city") & "" = "", "", rs.Item("city")) & "   " & IIf(rs.Item("pincode") & "" = "", "", rs.Item("pincode")) : If Trim(Opbal) <> "" Then .Items.Add(Trim(Opbal))
                    Opbal = "" : Opbal = IIf(rs.Item("phone") & "" = "", "", rs.Item("phone")) : If Trim(Opbal) <> "" Then .Items.Add(Trim(Opbal))
                    Opbal = "" : Opbal = IIf(rs.Item("cell") & "" = "", "", rs.Item("cell")) : If Trim(Opbal) <> "" Then .Items.Add(Trim(Opbal))
                    ' r counts customer rows, so a code with no matching customer triggers the
                    ' warning below.
                    r = r + 1
                Loop
                If r = 0 Then MsgBox("Party Name Invalid")
                rs.Close() : CboTranNo.Focus()
            End With
        Else
            ' A blank or NONE selection only clears the bill grid. The other grids and lists keep
            ' their previous contents.
            DataProduct.DataSource = Nothing
            DataProduct.Refresh()
        End If
    End Sub


    Private Sub LstAdd_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        Dim I As Integer
        I = 0
        With LstAdd
            ' Only the first selected row is removed on Delete, and only when the list is
            ' non-empty and has a selection.
            If e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                ' The first column is rewritten as 1 to n, so serial numbers stay consecutive
                ' after a removal, and the totals are then recalculated.
                For I = 1 To .Items.Count
                    .Items(I - 1).Text = I
                Next I
                calc()
            End If
        End With
    End Sub

    Private Sub LstAdd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstAdd.SelectedIndexChanged

    End Sub

    Private Sub CboColl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboColl.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' The branch code is read as the number after the backtick in CboBranch. Rows flagged de = 'Y'
    ''' are excluded in every branch of this method.
    ''' </summary>
    Private Sub FillParty()
        ' OUTSTANDING lists customers with a bill in the branch that has a non-zero net balance.
        ' Bills flagged AD are excluded, as are bills that match an undelivered JO order number.
        If UCase(Trim(CboColl.Text)) = "OUTSTANDING" Then
            CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where Cuscode in(Select distinct CusCode from " & TRANDB & ".Dbo.outstanding" & _
                               " where isnull(de,'')<>'Y' and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and isnull(Flag,'') not in('AD') and Billno not in(Select distinct OrderNo from " & TRANDB & ".Dbo.JewelOrder where isnull(de,'')<>'Y' and isnull(OrderNo,'') like 'JO%' and isnull(delivered,'')<>'Y')  group by BillNo,CusCode having  sum(case when reciss='R' then Amount else -Amount End)<>0) Order by CusName", MainCon, "", 1)
        ElseIf UCase(Trim(CboColl.Text)) = "ADVANCE" Then
            ' ADVANCE keeps only AD-flagged bills that still have a non-zero net balance in the
            ' branch.
            CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where Cuscode in(Select distinct CusCode from " & TRANDB & ".Dbo.outstanding" & _
                               " where isnull(de,'')<>'Y' and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and isnull(Flag,'') in('AD') group by BillNo,CusCode having  sum(case when reciss='R' then Amount else -Amount End)<>0) Order by CusName", MainCon, "", 1)
        ElseIf UCase(Trim(CboColl.Text)) = "ORDERADVANCE" Then
            ' ORDERADVANCE lists customers who hold undelivered orders numbered with a JO prefix
            ' in the branch, based on the order's TCusCode.
            CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CusCode in(Select distinct TCusCode from " & TRANDB & ".Dbo.JewelOrder" & _
                               " where isnull(de,'')<>'Y' and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and isnull(OrderNo,'') like 'JO%' and isnull(delivered,'')<>'Y') Order by CusName", MainCon, "", 1)
        Else
            ' Any other collection type lists every customer with a non-zero bill balance in the
            ' branch, with no flag filter.
            CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where Cuscode in(Select distinct CusCode from " & TRANDB & ".Dbo.outstanding" & _
                               " where isnull(de,'')<>'Y' and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " group by BillNo,CusCode having  sum(case when reciss='R' then Amount else -Amount End)<>0) Order by CusName", MainCon, "", 1)
        End If
    End Sub

    Private Sub CboColl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboColl.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank collection type stops here, so the party list and the target type are left
            ' unchanged.
            If Trim(CboColl.Text) = "" Then MsgBox("Invalid Selection") : Exit Sub
            FillParty()
            ' The target collection type defaults to the source type before focus moves to it.
            CboCollTo.Text = CboColl.Text
            CboCollTo.Focus()
        End If
    End Sub


    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        ViewState = False
        BackColorSk(sender, 1)
        ' F4 opens the combo box drop-down as soon as the party field is entered.
        SendKeys.Send("{F4}")
    End Sub

End Class
