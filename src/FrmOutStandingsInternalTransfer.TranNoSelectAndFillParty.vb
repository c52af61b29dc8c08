' Loads a customer's bill and outstanding details when a transaction number is picked, and fills
' the party list for a chosen collection type. Picking an entry in CboTranNo, whose text holds a
' bill number and a customer code split by a backtick, fills three grids, six total boxes, the
' project combo and the customer's name and address list. FillParty loads CmbParty from the
' collection type in CboColl and the branch code in CboBranch, and runs when Enter is pressed in
' CboColl. Deleting a row in LstAdd renumbers the rows that remain and then calls calc.
Imports System.Data.SqlClient
Imports System.Windows.Forms.DataGridView
Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set back to False each time CmbParty gains focus.
    ''' </summary>
    Private ViewState As Boolean


    ''' <summary>
    ''' Parses CboTranNo text as "BillNo`CusCode". For example, "B12`45" gives bill "B12" (text
    ''' before the backtick, trimmed) and customer 45 (Val of the text after it). Every query below
    ''' reuses this split.
    ''' </summary>
    Private Sub CboTranNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTranNo.SelectedIndexChanged
        ' All six total boxes are blanked first, so a blank or NONE selection leaves none of them
        ' showing a figure.
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtTotBal.Text = ""
        TxtCr.Text = ""
        TxtDr.Text = ""
        TxtBal.Text = ""
        If Trim(CboTranNo.Text) <> "" And Trim(CboTranNo.Text) <> "NONE" Then
            Dim Da As SqlDataAdapter
            Dim Da1 As SqlDataAdapter
            Dim Da2 As SqlDataAdapter
            Dim Ds As DataSet
            Dim Ds1 As DataSet
            Dim Ds2 As DataSet
            Dim Dr As SqlDataReader
            Dim Amt As String
            Dim no() As String
            Dr = SKDATA("Select getdate() from Bcontrol", TranCon)
            Dr.Close()

            ReDim no(6)
            ' Rows for this one bill of this customer, ordered by date. The bill number is passed
            ' as the @BillNo parameter set below.
            no(0) = "select CusName,RDate,Amount,Reciss,BillNo from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " and Billno=@BillNo"
            no(1) = " Order By RDate "
            Da = New SqlDataAdapter(String.Concat(no), TranCon)
            Da.SelectCommand.Parameters.AddWithValue("@BillNo", Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)))
            Ds = New DataSet
            Da.Fill(Ds, "SKOutStanding" & Node_ID)
            ' The same yellow, red and bold header style is applied to each of the three grids
            ' before binding.
            With DataProduct.ColumnHeadersDefaultCellStyle
                .Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
                .BackColor = Color.Yellow
                .ForeColor = Color.Red
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            With DataProduct
                .DataSource = Ds.Tables("SKOutStanding" & Node_ID)
                .Refresh()
                ' The widths are set by position, so they follow the select order CusName, RDate,
                ' Amount, Reciss, BillNo. Reordering or dropping a select column changes which
                ' column gets which width.
                .Columns(0).Width = 150
                .Columns(1).Width = 70
                .Columns(2).Width = 75
                .Columns(3).Width = 25
                .Columns(4).Width = 75
            End With
            Amt = ""
            TxtCr.Text = ""
            TxtDr.Text = ""
            TxtBal.Text = ""
            ReDim no(6)
            ' Totals for the selected bill. Amount is receipts minus issues, CrAmount is receipts
            ' only and DrAmount is issues only. For example, R 1000 and I 400 give a balance of
            ' 600, Cr 1000 and Dr 400. Here the bill number is embedded in the text with its
            ' single quotes doubled.
            no(0) = "select sum(Case when RecIss='R' then Amount else - Amount End)Amount,sum(Case when RecIss='R' then Amount else 0 End)CrAmount,sum(Case when RecIss='I' then Amount else 0 End)DrAmount from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " and Billno='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "' "
            Dr = SKDATA(String.Concat(no), TranCon)
            If Dr.Read Then
                Amt = ""
                ' A NULL sum (no matching rows) leaves Amt empty, and a zero sum also leaves the
                ' box blank, because only non-zero values are formatted to two decimals.
                If Not Dr("Amount") Is DBNull.Value Then Amt = Dr("Amount")
                If Val(Amt) <> 0 Then TxtBal.Text = Format(Val(Amt), "0.00")
                Amt = ""
                If Not Dr("CrAmount") Is DBNull.Value Then Amt = Dr("CrAmount")
                If Val(Amt) <> 0 Then TxtCr.Text = Format(Val(Amt), "0.00")
                Amt = ""
                If Not Dr("DrAmount") Is DBNull.Value Then Amt = Dr("DrAmount")
                If Val(Amt) <> 0 Then TxtDr.Text = Format(Val(Amt), "0.00")
            End If
            Dr.Close()

            ReDim no(4)
            ' The same row query without the bill filter, so DataAll shows every outstanding row
            ' of the customer, ordered by date and then bill.
            no(0) = "select CusName,RDate,Amount,Reciss,BillNo from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1))
            no(1) = " Order By RDate,Billno "
            Da1 = New SqlDataAdapter(String.Concat(no), TranCon)
            Ds1 = New DataSet
            Da1.Fill(Ds1, "SKOutStanding1" & Node_ID)
            With DataAll.ColumnHeadersDefaultCellStyle
                .Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
                .BackColor = Color.Yellow
                .ForeColor = Color.Red
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            With DataAll
                .DataSource = Ds1.Tables("SKOutStanding1" & Node_ID)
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
            ReDim no(4)
            ' Customer-wide totals use the same receipt-minus-issue sums as the bill totals, but
            ' without the bill filter. They go into the Tot boxes.
            no(0) = "select sum(Case when RecIss='R' then Amount else - Amount End)Amount,sum(Case when RecIss='R' then Amount else 0 End)CrAmount,sum(Case when RecIss='I' then Amount else 0 End)DrAmount from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " "
            Dr = SKDATA(String.Concat(no), TranCon)
            If Dr.Read Then
                Amt = ""
                If Not Dr("Amount") Is DBNull.Value Then Amt = Dr("Amount")
                If Val(Amt) <> 0 Then TxtTotBal.Text = Format(Val(Amt), "0.00")
                Amt = ""
                If Not Dr("CrAmount") Is DBNull.Value Then Amt = Dr("CrAmount")
                If Val(Amt) <> 0 Then TxtTotCr.Text = Format(Val(Amt), "0.00")
                Amt = ""
                If Not Dr("DrAmount") Is DBNull.Value Then Amt = Dr("DrAmount")
                If Val(Amt) <> 0 Then TxtTotDr.Text = Format(Val(Amt), "0.00")
            End If
            Dr.Close()

            ' One row per bill of the customer, holding the earliest date and the net
            ' receipt-minus-issue amount. HAVING keeps only bills whose net is not zero, so
            ' settled bills are left out of DataBal.
            Da2 = New SqlDataAdapter("select Min(RDate) RDate,sum(case when RecIss='R' then amount else - amount end) Amount,BillNo from outstanding O where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " group by Billno  having sum(case when RecIss='R' then amount else - amount end)<>0 Order By RDate,Billno ", TranCon)
            Ds2 = New DataSet
            Da2.Fill(Ds2, "SKOutStanding1" & Node_ID)
            With DataBal.ColumnHeadersDefaultCellStyle
                .Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
                .BackColor = Color.Yellow
                .ForeColor = Color.Red
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            With DataBal
                .Visible = True
                .DataSource = Ds2.Tables("SKOutStanding1" & Node_ID)
                .Refresh()
                .Columns(0).Width = 250
                .Columns(1).Width = 70
                .Columns(2).Width = 75
            End With
            ' Loads the project linked to the first Outstanding row found for this bill number.
            ' That lookup matches on BillNo alone, not on the customer code. The first item found
            ' is selected.
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project  where projectCode=(select top 1 projectcode from " & TRANDB & ".Dbo.Outstanding where BillNo='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "')  Order By ProjectCode", MainCon, "")
            If cboProject.Items.Count > 0 Then
                cboProject.Text = cboProject.Items.Item(0)
            Else
                MsgBox("Project Name Empty")
            End If

            ' Clear on the ListView removes both its columns and its items. Items.Clear alone
            ' would keep the columns.
            With LstName
                .Items.Clear()
                .Clear()
            End With
            ' r counts the customer rows read, and a count of zero triggers the "Party Name
            ' Invalid" message below.
            Dr = SKDATA("select * from Customer where cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)), MainCon)
            r = 0
            While Dr.Read
                ' The list is cleared inside the loop, so if several rows match, only the last
                ' one's name and address remain.
                LstName.Clear()
                ' The customer name becomes the single 500-wide column header, and the address
                ' lines are added as items under it.
                LstName.Columns.Add(IIf((Dr("cusname") & "") = "", "", Dr("cusname")), 500, HorizontalAlignment.Left)
                Amt = ""
                ' Each address field is added only when it is non-empty after trimming. This keeps
                ' blank lines out of the list.
                Amt = IIf((Dr("sof") & "") = "", "", Dr("sof"))
                If Trim(Amt) <> "" Then
                    LstName.Items.Add(Trim(Amt))
                End If
                Amt = ""
                Amt = IIf((Dr("cof") & "") = "", "", Dr("cof"))
                If Trim(Amt) <> "" Then
                    LstName.Items.Add(Trim(Amt))
                End If
                Amt = ""
                Amt = IIf((Dr("doorno") & "") = "", "", Dr("doorno"))
                If Trim(Amt) <> "" Then
                    LstName.Items.Add(Trim(Amt))
                End If
                Amt = ""
                Amt = IIf((Dr("add1") & "") = "", "", Dr("add1"))
                If Trim(Amt) <> "" Then
                    LstName.Items.Add(Trim(Amt))
                End If
                Amt = ""
                Amt = IIf((Dr("add2") & "") = "", "", Dr("add2"))
                If Trim(Amt) <> "" Then
                    LstName.Items.Add(Trim(Amt))
                End If
                Amt = ""
                Amt = IIf((Dr("add3") & "") = "", "", Dr("add3"))
                If Trim(Amt) <> "" Then
                    LstName.Items.Add(Trim(Amt))
                End If
                Amt = ""
                Amt = IIf((Dr("area") & "") = "", "", Dr("area"))
                If Trim(Amt) <> "" Then
                    LstName.Items.Add(Trim(Amt))
                End If
                Amt = ""
                ' City and pincode share one line, joined by three spaces. If only one of them is
                ' present, trimming removes the padding.
                Amt = IIf((Dr("city") & "") = "", "", Dr("city")) & "   " & IIf((Dr("pincode") & "") = "", "", Dr("pincode"))
                If Trim(Amt) <> "" Then
                    LstName.Items.Add(Trim(Amt))
                End If
                Amt = ""
                Amt = IIf((Dr("phone") & "") = "", "", Dr("phone"))
                If Trim(Amt) <> "" Then
                    LstName.Items.Add(Trim(Amt))
                End If
                Amt = ""
                Amt = IIf((Dr("cell") & "") = "", "", Dr("cell"))
                If Trim(Amt) <> "" Then
                    LstName.Items.Add(Trim(Amt))
                End If
                r = r + 1
            End While
            If r = 0 Then
                MsgBox("Party Name Invalid")
            End If
            Dr.Close()
            CboTranNo.Focus()

        Else


            ' With a blank or NONE selection, only the bill grid is unbound. DataAll, DataBal and
            ' the other lists keep what they showed before.
            DataProduct.DataSource = Nothing
            DataProduct.Refresh()

        End If

    End Sub


    ''' <summary>
    ''' On Delete with a row selected, the first selected item is removed. The first column is then
    ''' renumbered 1..n so the serial numbers stay contiguous, and calc is called after the
    ''' renumbering.
    ''' </summary>
    Private Sub LstAdd_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        Dim Cnt As Integer = 0
        With LstAdd
            If e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                For Cnt = 1 To .Items.Count
                    .Items(Cnt - 1).Text = Cnt
                Next
                Call calc()
            End If
        End With

    End Sub
    Private Sub LstAdd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstAdd.SelectedIndexChanged

    End Sub


    Private Sub CboColl_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboColl.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Fills CmbParty with Name/Code pairs for customers of the branch whose code follows the
    ''' backtick in CboBranch. Deleted rows (de='Y') are ignored, and a customer qualifies only if
    ''' some bill nets to a non-zero receipt-minus-issue amount.
    ''' </summary>
    Private Sub FillParty()
        If UCase(Trim(CboColl.Text)) = "OUTSTANDING" Then
            ' OUTSTANDING leaves out advance bills (Flag AD) and bills whose number is an
            ' undelivered JO-prefixed jewel order.
            CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where Cuscode in(Select distinct CusCode from " & TRANDB & ".Dbo.outstanding where isnull(de,'')<>'Y' and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and isnull(Flag,'') not in('AD') and Billno not in(Select distinct OrderNo from " & TRANDB & ".Dbo.JewelOrder where isnull(de,'')<>'Y' and isnull(OrderNo,'') like 'JO%' and isnull(delivered,'')<>'Y')  group by BillNo,CusCode having  sum(case when reciss='R' then Amount else -Amount End)<>0) Order by CusName", MainCon, "", 1)

        ElseIf UCase(Trim(CboColl.Text)) = "ADVANCE" Then


            ' ADVANCE keeps only bills flagged AD.
            CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where Cuscode in(Select distinct CusCode from " & TRANDB & ".Dbo.outstanding where isnull(de,'')<>'Y' and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and isnull(Flag,'') in('AD') group by BillNo,CusCode having  sum(case when reciss='R' then Amount else -Amount End)<>0) Order by CusName", MainCon, "", 1)

        ElseIf UCase(Trim(CboColl.Text)) = "ORDERADVANCE" Then

            ' ORDERADVANCE uses no balance test. It lists customers (by TCusCode) with an
            ' undelivered, non-deleted JO-prefixed jewel order in the branch.
            CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CusCode in(Select distinct TCusCode from " & TRANDB & ".Dbo.JewelOrder where isnull(de,'')<>'Y' and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and isnull(OrderNo,'') like 'JO%' and isnull(delivered,'')<>'Y') Order by CusName", MainCon, "", 1)

        Else
            ' Any other collection type lists every customer with a non-zero bill balance in the
            ' branch, with no flag or order filter.
            CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where Cuscode in(Select distinct CusCode from " & TRANDB & ".Dbo.outstanding where isnull(de,'')<>'Y' and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " group by BillNo,CusCode having  sum(case when reciss='R' then Amount else -Amount End)<>0) Order by CusName", MainCon, "", 1)

        End If


    End Sub
    Private Sub CboColl_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboColl.KeyDown
        ' Key code 13 is Enter. A blank collection type is rejected before the party list is
        ' loaded, and focus then moves on to CboCollTo.
        If e.KeyCode = 13 Then
            If Trim(CboColl.Text) = "" Then
                MsgBox("Invalid Selection")
                Exit Sub
            End If
            Call FillParty()
            CboCollTo.Focus()
        End If
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        ViewState = False
        BackColorSk(sender, 1)
        ' Sending F4 opens the combo's drop-down list as soon as CmbParty gains focus.
        SendKeys.Send("{F4}")
    End Sub
End Class
