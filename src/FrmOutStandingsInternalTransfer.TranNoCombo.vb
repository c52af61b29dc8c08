' When Enter is pressed in CboTranNo, the handler splits its text into a bill number and a
' customer code and fills three grids. DataProduct shows that bill's entries, DataAll shows all of
' the customer's entries, and DataBal shows each bill whose net is not zero. The six total boxes
' get receipt, issue and net sums for the bill and then for the whole customer. It then loads the
' bill's project into cboProject and the customer's name and address lines into LstName, and moves
' focus to CboColl.
Imports System.Windows.Forms.DataVisualization.Charting
Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every query below parses CboTranNo.Text again in the same way. For "B101`25", InStr gives 5,
    ''' Mid from 6 gives "25" and Val gives customer 25, while Mid(1, 4) gives bill "B101". Val
    ''' turns text with no leading digits into 0.
    ''' </summary>
    Private Sub CboTranNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTranNo.KeyDown
        ' Key code 13 is Enter. Other keys fall through untouched.
        If e.KeyCode = 13 Then
            ' All six totals are cleared first, so text that fails the check below leaves them
            ' blank rather than showing the previous bill's figures.
            TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = "" : TxtCr.Text = "" : TxtDr.Text = "" : TxtBal.Text = ""
            ' The text must hold the bill number, a backtick, then the numeric customer code. Text
            ' with no backtick is not looked up.
            If Trim(CboTranNo.Text) <> "" And Trim(CboTranNo.Text) <> "NONE" And InStr(CboTranNo.Text, "`") > 0 Then
                Dim RdrBal, RdrBill As SqlClient.SqlDataReader, OutStandingadp As SqlClient.SqlDataAdapter, ds As DataSet, ds1 As DataSet
                RdrBal = SKDATA("Select getdate() from Bcontrol", TranCon) : RdrBal.Close()
                ' Single quotes in the bill part are doubled so that it stays inside its SQL
                ' string literal. The customer code goes in as a bare number from Val.
                OutStandingadp = New SqlClient.SqlDataAdapter("select CusName,RDate,Amount,Reciss,BillNo from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " and Billno='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "' Order By RDate ", TranCon)
                ' The table name carries Node_ID, and the grid below looks it up by the same name.
                ds = New DataSet : OutStandingadp.Fill(ds, "SKOutStanding" & Node_ID)
                With DataProduct.ColumnHeadersDefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.TopLeft
                    .BackColor = Color.Yellow
                    .ForeColor = Color.Red
                    .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                End With
                With DataProduct
                    ' Widths are set by column index, which follows the SELECT order: CusName,
                    ' RDate, Amount, Reciss, BillNo. Changing that order shifts which column gets
                    ' which width.
                    .DataSource = ds.Tables("SKOutStanding" & Node_ID) : .Refresh() : .Columns(0).Width = 150 : .Columns(1).Width = 70 : .Columns(2).Width = 75 : .Columns(3).Width = 25 : .Columns(4).Width = 75
                End With
                Dim Str As String = ""
                TxtCr.Text = "" : TxtDr.Text = "" : TxtBal.Text = ""
                ' Amount is receipts minus everything else, CrAmount sums only 'R' rows and
                ' DrAmount sums only 'I' rows. For R 500 and I 200 this gives 300, 500 and 200.
                RdrBill = SKDATA("select sum(Case when RecIss='R' then Amount else - Amount End)Amount,sum(Case when RecIss='R' then Amount else 0 End)CrAmount,sum(Case when RecIss='I' then Amount else 0 End)DrAmount from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " and Billno='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "' ", TranCon)
                If RdrBill.Read Then
                    Str = ""
                    ' SUM returns NULL when no rows match, so Str stays empty. A zero or empty
                    ' value leaves the box blank instead of showing 0.00.
                    If RdrBill("Amount") IsNot DBNull.Value Then Str = RdrBill("Amount")
                    If Val(Str) <> 0 Then TxtBal.Text = Format(Val(Str), "0.00")
                    Str = ""
                    If RdrBill("CrAmount") IsNot DBNull.Value Then Str = RdrBill("CrAmount")
                    If Val(Str) <> 0 Then TxtCr.Text = Format(Val(Str), "0.00")
                    Str = ""
                    If RdrBill("DrAmount") IsNot DBNull.Value Then Str = RdrBill("DrAmount")
                    If Val(Str) <> 0 Then TxtDr.Text = Format(Val(Str), "0.00")
                End If
                RdrBill.Close()
                ' This is the same column list as the bill grid but with no bill filter, covering
                ' every bill of this customer.
                OutStandingadp = New SqlClient.SqlDataAdapter("select CusName,RDate,Amount,Reciss,BillNo from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " Order By RDate,Billno ", TranCon)
                ds1 = New DataSet : OutStandingadp.Fill(ds1, "SKOutStanding1" & Node_ID)
                With DataAll.ColumnHeadersDefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.TopLeft
                    .BackColor = Color.Yellow
                    .ForeColor = Color.Red
                    .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                End With
                With DataAll
                    .DataSource = ds1.Tables("SKOutStanding1" & Node_ID) : .Refresh() : .Columns(0).Width = 250 : .Columns(1).Width = 70 : .Columns(2).Width = 75 : .Columns(3).Width = 25 : .Columns(4).Width = 150
                End With
                TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = ""
                ' These are the same three sums over all of the customer's bills, shown in the Tot
                ' boxes.
                RdrBill = SKDATA("select sum(Case when RecIss='R' then Amount else - Amount End)Amount,sum(Case when RecIss='R' then Amount else 0 End)CrAmount,sum(Case when RecIss='I' then Amount else 0 End)DrAmount from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " ", TranCon)
                If RdrBill.Read Then
                    Str = ""
                    If RdrBill("Amount") IsNot DBNull.Value Then Str = RdrBill("Amount")
                    If Val(Str) <> 0 Then TxtTotBal.Text = Format(Val(Str), "0.00")
                    Str = ""
                    If RdrBill("CrAmount") IsNot DBNull.Value Then Str = RdrBill("CrAmount")
                    If Val(Str) <> 0 Then TxtTotCr.Text = Format(Val(Str), "0.00")
                    Str = ""
                    If RdrBill("DrAmount") IsNot DBNull.Value Then Str = RdrBill("DrAmount")
                    If Val(Str) <> 0 Then TxtTotDr.Text = Format(Val(Str), "0.00")
                End If
                RdrBill.Close()
                ' The grouping is per bill, with the earliest date as RDate. HAVING drops bills
                ' that net to zero, so a bill with R 500 and I 500 is not listed. There is no
                ' customer join, so only three columns exist.
                Dim DataAdp As New SqlClient.SqlDataAdapter("select Min(RDate) RDate,sum(case when RecIss='R' then amount else - amount end) Amount,BillNo from outstanding O where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " group by Billno having sum(case when RecIss='R' then amount else - amount end)<>0 Order By RDate,Billno ", TranCon)
                Dim ds2 As New DataSet : DataAdp.Fill(ds2, "SKOutStanding1" & Node_ID)
                With DataBal.ColumnHeadersDefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.TopLeft
                    .BackColor = Color.Yellow
                    .ForeColor = Color.Red
                    .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                End With
                With DataBal
                    .Visible = True
                    ' Only indexes 0 to 2 exist here: RDate, Amount and BillNo.
                    .DataSource = ds2.Tables("SKOutStanding1" & Node_ID) : .Refresh() : .Columns(0).Width = 250 : .Columns(1).Width = 70 : .Columns(2).Width = 75
                End With
                ' The project is found by bill number alone, not by customer code, through the
                ' first Outstanding row that the subquery returns in TRANDB. The project name
                ' itself comes from MainCon.
                cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project  where projectCode=(select top 1 projectcode from " & TRANDB & ".Dbo.Outstanding where BillNo='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "')  Order By ProjectCode", MainCon, "")
                ' The first project returned is selected. When nothing matches, the user is told
                ' and the combo is left as FillComboBox returned it.
                If cboProject.Items.Count > 0 Then
                    cboProject.Text = cboProject.Items(0)
                Else
                    MsgBox("Project Name Empty")
                End If
                With LstName
                    ' Items.Clear removes the rows, and Clear also removes the columns, so the
                    ' header from the previous customer is gone.
                    .Items.Clear() : .Clear()
                    ' r counts the customer rows read, and it drives the message after the loop.
                    RdrBal = SKDATA("select * from Customer where cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)), MainCon)
                    r = 0
                    Do Until RdrBal.Read = False
                        ' Clear on each row means that only the last customer row read stays in
                        ' the list. The customer name becomes the single column header, 500 pixels
                        ' wide.
                        .Clear() : .Columns.Add(IIf(RdrBal("cusname") & "" = "", "", RdrBal("cusname")), 500, HorizontalAlignment.Left) : Str = ""
                        ' Concatenating with "" turns DBNull into "", so a missing field and a
                        ' blank field are both skipped rather than added as empty lines.
                        Str = IIf(RdrBal("sof") & "" = "", "", RdrBal("sof"))
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = "" : Str = IIf(RdrBal("cof") & "" = "", "", RdrBal("cof"))
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = "" : Str = IIf(RdrBal("doorno") & "" = "", "", RdrBal("doorno"))
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = "" : Str = IIf(RdrBal("add1") & "" = "", "", RdrBal("add1"))
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = "" : Str = IIf(RdrBal("add2") & "" = "", "", RdrBal("add2"))
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = "" : Str = IIf(RdrBal("add3") & "" = "", "", RdrBal("add3"))
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = "" : Str = IIf(RdrBal("area") & "" = "", "", RdrBal("area"))
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        ' City and pincode share one line, separated by three spaces. Trim strips
                        ' the spaces when one side is blank, and when both are blank the line is
                        ' skipped.
                        Str = "" : Str = IIf(RdrBal("city") & "" = "", "", RdrBal("city")) & "   " & IIf(RdrBal("pincode") & "" = "", "", RdrBal("pincode"))
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = "" : Str = IIf(RdrBal("phone") & "" = "", "", RdrBal("phone"))
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        Str = "" : Str = IIf(RdrBal("cell") & "" = "", "", RdrBal("cell"))
                        If Trim(Str) <> "" Then .Items.Add(Trim(Str))
                        r += 1
                    Loop
                    ' No matching customer row leaves LstName empty and warns the user.
                    If r = 0 Then MsgBox("Party Name Invalid")
                    RdrBal.Close()
                End With
                ' CboColl is expected to already hold at least one item. Its first item is
                ' selected and focus moves there for the next entry.
                CboColl.Text = CboColl.Items(0) : CboColl.Focus()
            End If
        End If
    End Sub
    Private Sub CboTranNo_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles CboTranNo.Layout

    End Sub

    ''' <summary>
    ''' On leaving the combo, the sender is passed to BackColorSk with 0.
    ''' </summary>
    Private Sub CboTranNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranNo.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
