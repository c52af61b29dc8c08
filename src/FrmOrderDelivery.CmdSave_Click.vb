' Validates and prepares an order-delivery entry when the save button is clicked, then hands off
' to save(). Checks run in a fixed order: staff name, customer, then each purchase-grid row, and
' the first failure shows a message and ends the handler. The staff lookup sets SalManCod, which
' for some compcode values is copied into the sales, purchase and stone list views. The customer
' lookup fills TxtCell, TxtNames, LstAddress, TxtCusCode and cuscode. Purchase-grid rows get their
' metal, category and account codes written back into columns 18 to 23 before save() is called.
Imports System.Data.SqlClient
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim Myrs, rs As SqlDataReader

        ' Reset so that an allowed blank staff name leaves the code at zero instead of keeping a
        ' value from an earlier click.
        SalManCod = 0

        ' A blank staff name is accepted only when compcode, trimmed and upper-cased, is in this
        ' list; for any other value the user is sent back to TxtStaffName.
        If Trim(TxtStaffName.Text) = "" Then
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or _
               UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or _
               UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or _
   UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" _
   Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" _
      Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" _
     Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" _
 Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" _
   Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" _
   Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then

            Else

                MsgBox("Invalid Staff Name", MsgBoxStyle.OkOnly)
                TxtStaffName.Focus()
                Exit Sub
            End If
        Else
            ' Looks up the staff member by short name, skipping rows flagged de='Y' or Retd='Y'.
            ' Single quotes are doubled so a name such as O'Neil stays inside the SQL literal, and
            ' only the first returned row is read.
            Myrs = SKDATA("Select * from Operator with (nolock) where Oper_ShName='" & Replace(Trim(TxtStaffName.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", MainCon)
            If Myrs.Read Then
                ' Appending "" turns a DBNull Oper_Code into an empty string, which Val reads as
                ' 0.
                SalManCod = Val(Myrs("Oper_Code") & "")
            Else
                MsgBox("Invalid Staff Name Kindly Check", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
        End If
        ' None of these four compcode values is on the blank-name list, so a blank name has
        ' already ended the handler. The check below catches a staff row whose Oper_Code is
        ' missing or non-numeric, for example "ABC", where Val gives 0.
        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
            If Val(SalManCod) <= 0 Then
                MsgBox("Invalid Staff Name", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            ' Stamps the staff code on every row: column 16 in the sales and purchase lists,
            ' column 11 in the two stone lists. Each item must already have that many subitems.
            For cnt As Integer = 0 To LstSales.Items.Count - 1
                LstSales.Items(cnt).SubItems(16).Text = SalManCod
            Next
            For cnt As Integer = 0 To LstPurchase.Items.Count - 1
                LstPurchase.Items(cnt).SubItems(16).Text = SalManCod
            Next
            For cnt As Integer = 0 To LstStone.Items.Count - 1
                LstStone.Items(cnt).SubItems(11).Text = SalManCod
            Next
            For cnt As Integer = 0 To LstPurStone.Items.Count - 1
                LstPurStone.Items(cnt).SubItems(11).Text = SalManCod
            Next
        End If

        ' A customer is required; a blank TxtCusID ends the handler just as an unknown one does.
        If Trim(TxtCusID.Text) <> "" Then
            ' Matches on the customer's Oper_ShName and only accepts rows with a non-empty CusName
            ' and Oper_ShName that are not flagged de='Y'.
            Myrs = SKDATA("Select * from customer with (nolock) where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(CusName,'')<>'' and isnull(Oper_ShName,'')<>'' and isnull(de,'')<>'Y'", MainCon)
            If Myrs.Read Then
                TxtCell.Text = Trim(Myrs("Cell") & "")
                TxtNames.Text = Trim(Myrs("CusName") & "")
                ' The address list is rebuilt from scratch, one line per non-empty field, so
                ' fields missing on this customer leave no blank lines.
                With LstAddress
                    .Items.Clear()
                    Dim sad As String = ""
                    sad = Trim(Myrs("Sof") & "")

                    If Trim(sad) <> "" Then .Items.Add((sad))

                    ' DoorNo and Add1 share a line: "12" and "Main St" give "12, Main St", an
                    ' empty DoorNo gives just "Main St", and an empty Add1 gives "12, ".
                    sad = Trim(Myrs("DoorNo") & "")

                    If Trim(sad) <> "" Then sad = sad & ", "
                    sad = sad & Trim(Myrs("Add1") & "")
                    If Trim(sad) <> "" Then .Items.Add((sad))
                    sad = Trim(Myrs("Add2") & "")
                    If Trim(sad) <> "" Then .Items.Add((sad))
                    sad = Trim(Myrs("Add3") & "")
                    If Trim(sad) <> "" Then .Items.Add((sad))
                    sad = Trim(Myrs("Area") & "")
                    If Trim(sad) <> "" Then .Items.Add((sad))
                    ' City and Pincode are joined by a space. When both are empty the single space
                    ' trims to "" and the line is skipped; a pincode with no city keeps a leading
                    ' space.
                    sad = Trim(Myrs("City") & "") & " " & Trim(Myrs("Pincode") & "")
                    If Trim(sad) <> "" Then .Items.Add((sad))
                    sad = Trim(Myrs("Phone") & "")
                    If Trim(sad) <> "" Then .Items.Add((sad))
                    sad = Trim(Myrs("Cell") & "")
                    If Trim(sad) <> "" Then .Items.Add((sad))
                    sad = Trim(Myrs("Email") & "")
                    If Trim(sad) <> "" Then .Items.Add((sad))
                    sad = Trim(Myrs("TinNo") & "")
                    If Trim(sad) <> "" Then .Items.Add((sad))
                    sad = Trim(Myrs("PanNo") & "")
                    If Trim(sad) <> "" Then .Items.Add((sad))
                    sad = Trim(Myrs("GstNos") & "")
                    If Trim(sad) <> "" Then .Items.Add((sad))

                    ' The customer code goes through Val into the text box, and cuscode is then
                    ' read back from that text, so both hold the same number.
                    TxtCusCode.Text = Val(Myrs("Cuscode") & "")
                    cuscode = Val(TxtCusCode.Text)
                End With
            Else
                MsgBox("Invalid Customer", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
        Else
            MsgBox("Invalid Customer", MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        ' The row loop below starts at 1, so row 0 is not a data row. Continuing needs at least
        ' one row beyond it in any of the three grids, but only MsfPU is processed here.
        If MsfSA.Rows.Count > 1 Or MsfPU.Rows.Count > 1 Or MsfSR.Rows.Count > 1 Then
            Dim cnr As Integer = 0
            With MsfPU
                ' Because the type is forced to PURCHASE here, the branch chain below always takes
                ' the PURCHASE case and reads PurchaseCode and PurTaxCode.
                CboTransactionType.Text = "PURCHASE"
                For cnr = 1 To .Rows.Count - 1
                    ' Rows whose column 16 is empty or zero are skipped and keep their existing
                    ' columns 18 to 23.
                    If Val(.Item(cnr, 16) & "") <> 0 Then
                        ' Cleared per row so that a stock type that is not found cannot inherit
                        ' the previous row's metal, stock-type or account codes.
                        SalesCode = 0
                        STaxCode = 0
                        StockTypeCode = 0
                        MetalCode = ""
                        Metal_code = 0
                        ' The stock type is matched on the text in column 1, and the subquery
                        ' returns the MetalCode of the linked Metal row as the Metal column.
                        rs = SKDATA("select (select top 1 MetalCode from Metal where metal_code=D.Metal_code) Metal,* from stocktype D where stocktype='" & Replace(Trim(.Item(cnr, 1) & ""), "'", "''") & "'", MainCon)
                        If rs.Read Then
                            MetalCode = UCase(Trim(rs("Metal") & ""))
                            Metal_code = Val(Trim(rs("Metal_code") & ""))
                            StockTypeCode = Val(Trim(rs("StockTypeCode") & ""))
                        End If

                        Dim Query As String = ""
                        ' Each metal letter picks its own category row. An empty or unrecognised
                        ' metal code falls back to GWOUT, the same category as G.
                        If UCase(Trim(MetalCode)) = "G" Then
                            Query = "Select * from Category with (nolock) where Categorycode='GWOUT'"
                        ElseIf UCase(Trim(MetalCode)) = "S" Then
                            Query = "Select * from Category with (nolock) where Categorycode='SWOUT'"
                        ElseIf UCase(Trim(MetalCode)) = "P" Then
                            Query = "Select * from Category with (nolock) where Categorycode='PWOUT'"
                        ElseIf UCase(Trim(MetalCode)) = "D" Then
                            Query = "Select * from Category with (nolock) where Categorycode='DWOUT'"
                        ElseIf UCase(Trim(MetalCode)) = "T" Then
                            Query = "Select * from Category with (nolock) where Categorycode='TWOUT'"
                        Else
                            Query = "Select * from Category with (nolock) where Categorycode='GWOUT'"
                        End If

                        rs = SKDATA(Query, MainCon)

                        If rs.Read Then
                            ' Each transaction type reads its own pair of account columns. A
                            ' DBNull column is skipped, leaving the zero set for this row so that
                            ' the checks below reject it.
                            If Trim(CboTransactionType.Text) = "SALES" Then
                                If rs("SalesCode") IsNot System.DBNull.Value Then
                                    SalesCode = Val(rs("SalesCode") & "")
                                End If
                                If rs("SalTaxCode") IsNot System.DBNull.Value Then
                                    STaxCode = Val(rs("SalTaxCode") & "")
                                End If
                            ElseIf Trim(CboTransactionType.Text) = "PURCHASE" Then
                                If rs("PurchaseCode") IsNot System.DBNull.Value Then
                                    SalesCode = Val(rs("PurchaseCode") & "")
                                End If
                                If rs("PurTaxCode") IsNot System.DBNull.Value Then
                                    STaxCode = Val(rs("PurTaxCode") & "")
                                End If
                            ElseIf Trim(CboTransactionType.Text) = "SALES RETURN" Then
                                If rs("SalReturnCode") IsNot System.DBNull.Value Then
                                    SalesCode = Val(rs("SalReturnCode") & "")
                                End If
                                If rs("SalRetTaxCode") IsNot System.DBNull.Value Then
                                    STaxCode = Val(rs("SalRetTaxCode") & "")
                                End If
                            ElseIf Trim(CboTransactionType.Text) = "DEALER RETURN" Then
                                If rs("PurReturnCode") IsNot System.DBNull.Value Then
                                    SalesCode = Val(rs("PurReturnCode") & "")
                                End If
                                If rs("PurRetTaxCode") IsNot System.DBNull.Value Then
                                    STaxCode = Val(rs("PurRetTaxCode") & "")
                                End If
                            ElseIf Trim(CboTransactionType.Text) = "BRANCH ISSUE" Then
                                If rs("OutWardCode") IsNot System.DBNull.Value Then
                                    SalesCode = Val(rs("OutWardCode") & "")
                                End If
                                If rs("OutWardTaxCode") IsNot System.DBNull.Value Then
                                    STaxCode = Val(rs("OutWardTaxCode") & "")
                                End If
                            ElseIf Trim(CboTransactionType.Text) = "MELTING" Then
                                ' MELTING reads the same columns as DEALER RETURN, and EXCHANGE
                                ' the same as PURCHASE. Any unlisted type text falls through to
                                ' the sales columns.
                                If rs("PurReturnCode") IsNot System.DBNull.Value Then
                                    SalesCode = Val(rs("PurReturnCode") & "")
                                End If
                                If rs("PurRetTaxCode") IsNot System.DBNull.Value Then
                                    STaxCode = Val(rs("PurRetTaxCode") & "")
                                End If
                            ElseIf Trim(CboTransactionType.Text) = "EXCHANGE" Then
                                If rs("PurchaseCode") IsNot System.DBNull.Value Then
                                    SalesCode = Val(rs("PurchaseCode") & "")
                                End If
                                If rs("PurTaxCode") IsNot System.DBNull.Value Then
                                    STaxCode = Val(rs("PurTaxCode") & "")
                                End If
                            Else
                                If rs("SalesCode") IsNot System.DBNull.Value Then
                                    SalesCode = Val(rs("SalesCode") & "")
                                End If
                                If rs("SalTaxCode") IsNot System.DBNull.Value Then
                                    STaxCode = Val(rs("SalTaxCode") & "")
                                End If
                            End If

                            CategoryCode = Trim(rs("CategoryCode") & "")
                        End If

                        ' Checked in order: category, then account, then tax account. The first
                        ' failure ends the whole handler, and earlier rows already written back
                        ' keep their new values.
                        If Trim(CategoryCode) = "" Then
                            MsgBox("Invalid Category", MsgBoxStyle.OkOnly)
                            Exit Sub
                        ElseIf Val(SalesCode) = 0 Then
                            MsgBox("Invalid Sales Ac in Category", MsgBoxStyle.OkOnly)
                            Exit Sub
                        ElseIf Val(STaxCode) = 0 Then
                            MsgBox("Invalid SalesTax Ac in Category", MsgBoxStyle.OkOnly)
                            Exit Sub
                        End If
                        ' Writes the resolved codes into the row for save() to use; column 20 is
                        ' always set to 0.
                        .Item(cnr, 18) = MetalCode
                        .Item(cnr, 19) = CategoryCode
                        .Item(cnr, 20) = 0
                        .Item(cnr, 21) = SalesCode
                        .Item(cnr, 22) = STaxCode
                        .Item(cnr, 23) = StockTypeCode
                    End If
                Next
            End With

            ' Val of empty or non-numeric text is 0, so at least one estimated amount must hold a
            ' nonzero number before save() runs.
            If Val(TxtEstSAmount.Text) <> 0 Or Val(TxtEstPAmount.Text) <> 0 Or Val(TxtEstSRAmount.Text) <> 0 Then
                save()
            Else
                MsgBox("Invalid Details", MsgBoxStyle.OkOnly)
            End If
        Else
            ' Reached when none of the three grids has any row past row 0.
            MsgBox("Invalid Details", MsgBoxStyle.OkOnly)

        End If
    End Sub

End Class
