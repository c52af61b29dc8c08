' Loads a bill and its customer into the form when Return is pressed in CboTranNo. The combo text
' is split into a bill number and a customer code, and these drive a chain of queries. DataProduct
' shows the bill's entries, DataAll shows the customer's whole ledger, and DataBal shows the
' customer's open bills. Six text boxes show receipt, issue and net sums, once for the bill and
' once for the customer. cboProject and LstName are filled last, and focus then moves to CboColl.
' Each SKDATA reader is closed before the next query is sent on the same connection, and each grid
' is bound to a freshly filled DataSet.
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any key other than Return passes through untouched. The work done here matches the
    ''' CboTranNo_SelectedIndexChanged handler, except that this handler also requires the backtick
    ''' and ends by focusing CboColl.
    ''' </summary>
    Private Sub CboTranNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTranNo.KeyDown
        If e.KeyCode = Keys.Return Then
            ' Totals are cleared before the checks, so a blank or NONE entry leaves no figures
            ' from the previous bill.
            TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = ""
            TxtCr.Text = "" : TxtDr.Text = "" : TxtBal.Text = ""
            ' VB's And does not short-circuit, so all three tests run. InStr returns 0 when there
            ' is no backtick, and the body is then skipped. Example: "B12`45" gives InStr 4, bill
            ' Mid(1,3) = "B12", and customer Val(Mid(5)) = 45.
            If Trim(CboTranNo.Text) <> "" And Trim(CboTranNo.Text) <> "NONE" And InStr(CboTranNo.Text, "`") > 0 Then
                Dim Cmd As SqlClient.SqlDataReader
                ' The reader is closed without being read, so the date it selects is not used
                ' here.
                Cmd = SKDATA("Select getdate() from Bcontrol", TranCon) : Cmd.Close()
                Dim DaSep As SqlClient.SqlDataAdapter
                ' The combo text must read as bill number, a backtick, then customer code. An entry
                ' without a backtick is skipped by the check above.
                DaSep = New SqlClient.SqlDataAdapter("select CusName,RDate,Amount,Reciss,BillNo from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " and Billno='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "' Order By RDate ", TranCon)
                Dim dsSep As New DataSet
                ' The table name carries Node_ID, and the DataSource line below must look it up
                ' under the same name.
                DaSep.Fill(dsSep, "SKOutStanding" & Node_ID)
                With DataProduct.ColumnHeadersDefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.TopLeft
                    .BackColor = Color.Yellow
                    .ForeColor = Color.Red
                    ' The header font keeps the current family and style, adds Bold, and is set to
                    ' 10 points. The header style is applied again on every load.
                    .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                End With
                With DataProduct
                    .DataSource = dsSep.Tables("SKOutStanding" & Node_ID)
                    .Refresh()
                    ' Widths are set by column position and follow the order of the select list.
                    ' Reordering the query changes which column gets each width.
                    .Columns(0).Width = 150
                    .Columns(1).Width = 70
                    .Columns(2).Width = 75
                    .Columns(3).Width = 25
                    .Columns(4).Width = 75
                End With
                Dim RetStr As String
                RetStr = ""
                TxtCr.Text = "" : TxtDr.Text = "" : TxtBal.Text = ""
                Cmd = SKDATA("select sum(Case when RecIss='R' then Amount else - Amount End)Amount,sum(Case when RecIss='R' then Amount else 0 End)CrAmount,sum(Case when RecIss='I' then Amount else 0 End)DrAmount from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " and Billno='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "' ", TranCon)
                If Cmd.Read Then
                    RetStr = ""
                    ' The value converts to a string on assignment, and Val reads it back as a
                    ' number. A negative net shows with its sign, for example -250.00.
                    If Cmd.Item("Amount") IsNot System.DBNull.Value Then RetStr = Cmd.Item("Amount")
                    ' A zero or NULL sum (no matching rows) leaves the box blank instead of
                    ' showing 0.00.
                    If Val(RetStr) <> 0 Then TxtBal.Text = Format(Val(RetStr), "0.00")

                    RetStr = ""
                    If Cmd.Item("CrAmount") IsNot System.DBNull.Value Then RetStr = Cmd.Item("CrAmount")
                    If Val(RetStr) <> 0 Then TxtCr.Text = Format(Val(RetStr), "0.00")

                    RetStr = ""
                    If Cmd.Item("DrAmount") IsNot System.DBNull.Value Then RetStr = Cmd.Item("DrAmount")
                    If Val(RetStr) <> 0 Then TxtDr.Text = Format(Val(RetStr), "0.00")
                End If
                Cmd.Close()
                Dim DaSep1 As SqlClient.SqlDataAdapter
                ' Same columns as the bill grid but with no bill filter. Sorting by date, then
                ' bill number, keeps entries of the same day grouped by bill.
                DaSep1 = New SqlClient.SqlDataAdapter("select CusName,RDate,Amount,Reciss,BillNo from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " Order By RDate,Billno ", TranCon)
                Dim dsSep1 As New DataSet
                DaSep1.Fill(dsSep1, "SKOutStanding1" & Node_ID)
                With DataAll.ColumnHeadersDefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.TopLeft
                    .BackColor = Color.Yellow
                    .ForeColor = Color.Red
                    .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                End With
                With DataAll
                    .DataSource = dsSep1.Tables("SKOutStanding1" & Node_ID)
                    .Refresh()
                    ' DataAll gets wider name and bill columns than DataProduct, because this grid
                    ' mixes many bills.
                    .Columns(0).Width = 250
                    .Columns(1).Width = 70
                    .Columns(2).Width = 75
                    .Columns(3).Width = 25
                    .Columns(4).Width = 150
                End With
                TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = ""
                ' Same sums as for the bill, but over every bill of the customer.
                Cmd = SKDATA("select sum(Case when RecIss='R' then Amount else - Amount End)Amount,sum(Case when RecIss='R' then Amount else 0 End)CrAmount,sum(Case when RecIss='I' then Amount else 0 End)DrAmount from outstanding O left join " & MAINDB & ".Dbo.Customer C on C.CusCode=O.CusCode where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " ", TranCon)
                If Cmd.Read Then
                    RetStr = ""
                    If Cmd.Item("Amount") IsNot System.DBNull.Value Then RetStr = Cmd.Item("Amount")
                    If Val(RetStr) <> 0 Then TxtTotBal.Text = Format(Val(RetStr), "0.00")

                    RetStr = ""
                    If Cmd.Item("CrAmount") IsNot System.DBNull.Value Then RetStr = Cmd.Item("CrAmount")
                    If Val(RetStr) <> 0 Then TxtTotCr.Text = Format(Val(RetStr), "0.00")

                    RetStr = ""
                    If Cmd.Item("DrAmount") IsNot System.DBNull.Value Then RetStr = Cmd.Item("DrAmount")
                    If Val(RetStr) <> 0 Then TxtTotDr.Text = Format(Val(RetStr), "0.00")
                End If
                Cmd.Close()
                Dim DaSep2 As SqlClient.SqlDataAdapter
                ' Lists each bill once, dated by its earliest entry, and keeps only bills whose
                ' R-minus-other balance is not zero.
                DaSep2 = New SqlClient.SqlDataAdapter("select Min(RDate) RDate,sum(case when RecIss='R' then amount else - amount end) Amount,BillNo from outstanding O where o.cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)) & " group by Billno having sum(case when RecIss='R' then amount else - amount end)<>0 Order By RDate,Billno ", TranCon)
                Dim dsSep2 As New DataSet
                ' This DataSet is separate, so reusing the SKOutStanding1 table name does not
                ' clash with DataAll's table.
                DaSep2.Fill(dsSep2, "SKOutStanding1" & Node_ID)
                With DataBal.ColumnHeadersDefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.TopLeft
                    .BackColor = Color.Yellow
                    .ForeColor = Color.Red
                    .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                End With
                With DataBal
                    ' DataBal is made visible here, and nothing in this handler hides it again.
                    .Visible = True
                    .DataSource = dsSep2.Tables("SKOutStanding1" & Node_ID)
                    .Refresh()
                    ' Only three columns exist here, RDate, Amount and BillNo, taken from the
                    ' grouped query.
                    .Columns(0).Width = 250
                    .Columns(1).Width = 70
                    .Columns(2).Width = 75
                End With
                ' The project is looked up by bill number alone, not by customer code.
                cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project  where projectCode=(select top 1 projectcode from " & TRANDB & ".Dbo.Outstanding where BillNo='" & Replace(Trim(Mid(CboTranNo.Text, 1, InStr(CboTranNo.Text, "`") - 1)), "'", "''") & "')  Order By ProjectCode", MainCon, "")
                ' An empty project list only warns; loading the rest of the form goes on.
                If cboProject.Items.Count > 0 Then cboProject.Text = cboProject.Items(0) Else MsgBox("Project Name Empty")
                With LstName
                    ' Items.Clear removes the rows and Clear also drops the columns, so the
                    ' previous customer's header goes as well.
                    .Items.Clear() : .Clear()
                    Cmd = SKDATA("select * from Customer where cuscode=" & Val(Mid(CboTranNo.Text, InStr(CboTranNo.Text, "`") + 1)), MainCon)
                    ' r counts the customer rows read. If it stays 0, the invalid-party message
                    ' below is shown.
                    r = 0
                    Do While Cmd.Read
                        ' Columns are cleared on every row read, so only the last customer row
                        ' read stays in the list.
                        .Clear()
                        ' Appending "" turns a DBNull field into an empty string before the
                        ' comparison. The list header carries the customer name.
                        .Columns.Add(IIf(Cmd.Item("cusname") & "" = "", "", Cmd.Item("cusname")), 500, HorizontalAlignment.Left)
                        RetStr = ""
                        ' Lines are added in a fixed order: sof, cof, door number, three address
                        ' lines, area, city with pincode, phone, then cell. Each value is trimmed,
                        ' and blank ones are left out.
                        RetStr = IIf(Cmd.Item("sof") & "" = "", "", Cmd.Item("sof"))
                        If Not Trim(RetStr) = "" Then
                            .Items.Add(Trim(RetStr))
                        End If

                        RetStr = ""
                        RetStr = IIf(Cmd.Item("cof") & "" = "", "", Cmd.Item("cof"))
                        If Not Trim(RetStr) = "" Then
                            .Items.Add(Trim(RetStr))
                        End If

                        RetStr = ""
                        RetStr = IIf(Cmd.Item("doorno") & "" = "", "", Cmd.Item("doorno"))
                        If Not Trim(RetStr) = "" Then
                            .Items.Add(Trim(RetStr))
                        End If

                        RetStr = ""
                        RetStr = IIf(Cmd.Item("add1") & "" = "", "", Cmd.Item("add1"))
                        If Not Trim(RetStr) = "" Then
                            .Items.Add(Trim(RetStr))
                        End If

                        RetStr = ""
                        RetStr = IIf(Cmd.Item("add2") & "" = "", "", Cmd.Item("add2"))
                        If Not Trim(RetStr) = "" Then
                            .Items.Add(Trim(RetStr))
                        End If

                        RetStr = ""
                        RetStr = IIf(Cmd.Item("add3") & "" = "", "", Cmd.Item("add3"))
                        If Not Trim(RetStr) = "" Then
                            .Items.Add(Trim(RetStr))
                        End If

                        RetStr = ""
                        RetStr = IIf(Cmd.Item("area") & "" = "", "", Cmd.Item("area"))
                        If Not Trim(RetStr) = "" Then
                            .Items.Add(Trim(RetStr))
                        End If

                        RetStr = ""
                        ' City and pincode share one line. Trim drops the padding when either is
                        ' empty and skips the line when both are.
                        RetStr = IIf(Cmd.Item("city") & "" = "", "", Cmd.Item("city")) & "   " & IIf(Cmd.Item("pincode") & "" = "", "", Cmd.Item("pincode"))
                        If Not Trim(RetStr) = "" Then
                            .Items.Add(Trim(RetStr))
                        End If

                        RetStr = ""
                        RetStr = IIf(Cmd.Item("phone") & "" = "", "", Cmd.Item("phone"))
                        If Not Trim(RetStr) = "" Then
                            .Items.Add(Trim(RetStr))
                        End If

                        RetStr = ""
                        RetStr = IIf(Cmd.Item("cell") & "" = "", "", Cmd.Item("cell"))
                        If Not Trim(RetStr) = "" Then
                            .Items.Add(Trim(RetStr))
                        End If
                        r = r + 1
                    Loop
                    ' The message only warns. The handler still goes on to set and focus CboColl.
                    If r = 0 Then MsgBox("Party Name Invalid")
                    Cmd.Close()
                End With
                ' CboColl must already hold at least one item, or indexing item 0 raises an error.
                CboColl.Text = CboColl.Items(0)
                ' An exception in any earlier query leaves the handler before focus moves, so the
                ' cursor stays in CboTranNo.
                CboColl.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Empty handler. Layout events on the combo do nothing.
    ''' </summary>
    Private Sub CboTranNo_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles CboTranNo.Layout
    End Sub

    ''' <summary>
    ''' Passes 0, whereas the Enter handlers of CboColl and CmbParty pass 1 to the same routine.
    ''' </summary>
    Private Sub CboTranNo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTranNo.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
