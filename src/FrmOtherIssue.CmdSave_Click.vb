' Checks and completes an entry before saving it. The steps run in a fixed order: staff, then
' customer, then the purchase grid, and any failed check shows a message and leaves the handler.
' First the staff short name is turned into an operator code, and that code is stamped into the
' four list views. Next the customer is looked up and their phone, name and address lines are
' shown on the form. Then each flagged purchase-grid row has its metal, category, account and tax
' codes worked out from the transaction type and written back into the grid. The save routine is
' called last. The handler works through shared fields such as SalManCod, cuscode, SalesCode,
' STaxCode and CategoryCode rather than through local results.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient

Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Every check returns on failure, so save is reached only once the staff, customer, category
    ''' and account checks and the amount test have all passed.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim i As SqlDataReader
        Dim J As Integer, K As Integer, L As Integer, m As Integer, n As Integer, s As String, O As Integer, p As Integer
        Dim PTaxCode As Double
        Dim Reader As SqlDataReader, Str As String
        
        ' SalManCod is reset on each click so that a staff code resolved on an earlier click
        ' cannot pass the checks below.
        SalManCod = 0
        If Trim(TxtStaffName.Text) = "" Then
            ' A blank staff name is allowed only when the trimmed, upper-cased company code is in
            ' this fixed list. In that case SalManCod stays 0 and execution continues.
            Dim AEJ_COMPS As Boolean = UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86"
            If AEJ_COMPS = True Then
            Else
                MsgBox("Invalid Staff Name")
                TxtStaffName.Focus()
                Exit Sub
            End If
        Else
            ' Looks up an operator by short name, skipping rows whose de or Retd column is 'Y'.
            ' Single quotes in the typed name are doubled so the name stays inside the SQL string
            ' literal.
            i = SKDATA("Select * from Operator with (nolock) where Oper_ShName='" & Replace(Trim(TxtStaffName.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", MainCon)
            If i.Read = True Then
                ' Appending "" turns a DBNull Oper_Code into an empty string, which Val reads as
                ' 0. Such a code then falls to the second check below.
                SalManCod = Val(i("Oper_Code") & "")
            Else
                MsgBox("Invalid Staff Name Kindly Check")
                Exit Sub
            End If
        End If

        ' Catches both a blank name allowed above and an operator found with a code of zero or
        ' less. Only the same company list lets either case go on.
        If Val(SalManCod) <= 0 Then
            Dim AEJ_COMPS As Boolean = UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86"
            If AEJ_COMPS = True Then
            Else
                MsgBox("Invalid Staff Name")
                Exit Sub
            End If
        End If
     
        ' Only rows whose staff column is blank or zero get SalManCod. For example, "" gives Val 0
        ' and is replaced, while "7" is kept. Rows with their own staff code are left as they are.
        For J = 0 To LstSales.Items.Count - 1
            If Val(LstSales.Items(J).SubItems(16).Text) = 0 Then LstSales.Items(J).SubItems(16).Text = SalManCod
        Next

        For J = 0 To LstPurchase.Items.Count - 1
            If Val(LstPurchase.Items(J).SubItems(16).Text) = 0 Then LstPurchase.Items(J).SubItems(16).Text = SalManCod
        Next

        ' The stone lists keep the staff code in sub-item 11 instead of 16.
        For J = 0 To LstStone.Items.Count - 1
            If Val(LstStone.Items(J).SubItems(11).Text) = 0 Then LstStone.Items(J).SubItems(11).Text = SalManCod
        Next

        For J = 0 To LstPurStone.Items.Count - 1
            If Val(LstPurStone.Items(J).SubItems(11).Text) = 0 Then LstPurStone.Items(J).SubItems(11).Text = SalManCod
        Next

        ' Looks the customer up by short name and requires a non-empty name and short name. A
        ' blank ID skips the lookup altogether.
        If Trim(TxtCusID.Text) <> "" Then
            i = SKDATA("Select * from customer with (nolock) where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(CusName,'')<>'' and isnull(Oper_ShName,'')<>'' and isnull(de,'')<>'Y'", MainCon)
            If i.Read = True Then
                TxtCell.Text = Trim(i("Cell") & "")
                TxtNames.Text = Trim(i("CusName") & "")
                ' Rebuilds the address list from scratch, adding only non-blank parts, so missing
                ' fields leave no empty lines.
                With LstAddress
                    .Items.Clear()
                    s = ""
                    s = Trim(i("Sof") & "")
                    If Trim(s) <> "" Then .Items.Add(s)

                    s = Trim(i("DoorNo") & "")
                    ' The comma goes in only when a door number exists. DoorNo "12" with Add1
                    ' "Main St" gives "12, Main St", while a missing door number gives just "Main
                    ' St".
                    If Trim(s) <> "" Then s = s & ", "
                    s = s & Trim(i("Add1") & "")
                    If Trim(s) <> "" Then .Items.Add(s)

                    s = Trim(i("Add2") & "")
                    If Trim(s) <> "" Then .Items.Add(s)

                    s = Trim(i("Add3") & "")
                    If Trim(s) <> "" Then .Items.Add(s)

                    s = Trim(i("Area") & "")
                    If Trim(s) <> "" Then .Items.Add(s)

                    ' City and pincode are joined by a space. When both are empty the result is "
                    ' ", which trims to blank and is not added.
                    s = Trim(i("City") & "") & " " & Trim(i("Pincode") & "")
                    If Trim(s) <> "" Then .Items.Add(s)

                    s = Trim(i("Phone") & "")
                    If Trim(s) <> "" Then .Items.Add(s)

                    s = Trim(i("Cell") & "")
                    If Trim(s) <> "" Then .Items.Add(s)

                    s = Trim(i("Email") & "")
                    If Trim(s) <> "" Then .Items.Add(s)

                    s = Trim(i("TinNo") & "")
                    If Trim(s) <> "" Then .Items.Add(s)

                    s = Trim(i("PanNo") & "")
                    If Trim(s) <> "" Then .Items.Add(s)

                    s = Trim(i("GstNos") & "")
                    If Trim(s) <> "" Then .Items.Add(s)

                    TxtCusCode.Text = Val(i("Cuscode") & "")
                    ' The customer code is copied into the shared cuscode as well as the text box.
                    cuscode = Val(TxtCusCode.Text)

                End With
            Else

                ' An unknown customer raises a warning only for these four company codes, and even
                ' then saving goes on.
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                    MsgBox("Invalid Customer")
                End If
            End If
        Else
            ' For the same four company codes, a blank customer ID stops the save. For all other
            ' companies the customer is optional.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                MsgBox("Invalid Customer")
                Exit Sub
            End If
        End If

        ' Goes on only if at least one of the three grids has a row past row 0. Otherwise it falls
        ' to the "Invalid Details" message at the end.
        If MsfSA.Rows.Count > 1 Or MsfPU.Rows.Count > 1 Or MsfSR.Rows.Count > 1 Then
            m = 0
            With MsfPU
                ' Starts at row 1, so grid row 0 is never treated as data.
                For J = 1 To .Rows.Count - 1
                    ' Only rows whose column 16 holds a nonzero value are resolved. All other rows
                    ' keep their existing columns 18 to 23.
                    If Val(.Item(J, 16) & "") <> 0 Then
                        ' These values are cleared for each row so a failed lookup cannot reuse
                        ' the previous row's codes. A cleared SalesCode or STaxCode then fails the
                        ' zero checks below.
                        SalesCode = 0
                        STaxCode = 0
                        StockTypeCode = 0
                        MetalCode = ""
                        Metal_code = 0
                        ' Finds the stock type named in grid column 1. A subquery also pulls the
                        ' metal's MetalCode through the stock type's Metal_code.
                        Reader = SKDATA("select (select top 1 MetalCode from Metal with (nolock) where metal_code=D.Metal_code) Metal,* from stocktype D where stocktype='" & Replace(Trim(.Item(J, 1) & ""), "'", "''") & "'", MainCon)

                        If Reader.Read = True Then
                            MetalCode = UCase(Trim(Reader!Metal & ""))
                            Metal_code = Val(Trim(Reader!Metal_code & ""))
                            StockTypeCode = Val(Trim(Reader!StockTypeCode & ""))
                        End If
                        Str = ""
                        ' The metal code picks one of five category codes. Any other value,
                        ' including an empty one from a failed stock-type lookup, falls back to
                        ' GWOUT.
                        If UCase(Trim(MetalCode)) = "G" Then
                            Str = "Select * from Category with (nolock) where Categorycode='GWOUT'"
                        ElseIf UCase(Trim(MetalCode)) = "S" Then
                            Str = "Select * from Category with (nolock) where Categorycode='SWOUT'"
                        ElseIf UCase(Trim(MetalCode)) = "P" Then
                            Str = "Select * from Category with (nolock) where Categorycode='PWOUT'"
                        ElseIf UCase(Trim(MetalCode)) = "D" Then
                            Str = "Select * from Category with (nolock) where Categorycode='DWOUT'"
                        ElseIf UCase(Trim(MetalCode)) = "T" Then
                            Str = "Select * from Category with (nolock) where Categorycode='TWOUT'"
                        Else
                            Str = "Select * from Category with (nolock) where Categorycode='GWOUT'"
                        End If
                        Reader = SKDATA(Str, MainCon)
                        If Reader.Read = True Then
                            ' The transaction type picks which account pair of the category is
                            ' used. MELTING uses the same purchase-return columns as DEALER
                            ' RETURN, EXCHANGE uses the purchase columns, and any unlisted type
                            ' uses the sales columns.
                            If Trim(CboOnlineType.Text) = "SALES" Then
                                ' A null column leaves SalesCode or STaxCode at the 0 set above,
                                ' which the checks below then reject.
                                If Not Reader!SalesCode Is DBNull.Value Then SalesCode = Val(Reader!SalesCode & "")
                                If Not Reader!SalTaxCode Is DBNull.Value Then STaxCode = Val(Reader!SalTaxCode & "")
                            ElseIf Trim(CboOnlineType.Text) = "PURCHASE" Then
                                If Not Reader!PurchaseCode Is DBNull.Value Then SalesCode = Val(Reader!PurchaseCode & "")
                                If Not Reader!PurTaxCode Is DBNull.Value Then STaxCode = Val(Reader!PurTaxCode & "")
                            ElseIf Trim(CboOnlineType.Text) = "SALES RETURN" Then
                                If Not Reader!SalReturnCode Is DBNull.Value Then SalesCode = Val(Reader!SalReturnCode & "")
                                If Not Reader!SalRetTaxCode Is DBNull.Value Then STaxCode = Val(Reader!SalRetTaxCode & "")
                            ElseIf Trim(CboOnlineType.Text) = "DEALER RETURN" Then
                                If Not Reader!PurReturnCode Is DBNull.Value Then SalesCode = Val(Reader!PurReturnCode & "")
                                If Not Reader!PurRetTaxCode Is DBNull.Value Then STaxCode = Val(Reader!PurRetTaxCode & "")
                            ElseIf Trim(CboOnlineType.Text) = "BRANCH ISSUE" Then
                                If Not Reader!OutWardCode Is DBNull.Value Then SalesCode = Val(Reader!OutWardCode & "")
                                If Not Reader!OutWardTaxCode Is DBNull.Value Then STaxCode = Val(Reader!OutWardTaxCode & "")
                            ElseIf Trim(CboOnlineType.Text) = "MELTING" Then
                                If Not Reader!PurReturnCode Is DBNull.Value Then SalesCode = Val(Reader!PurReturnCode & "")
                                If Not Reader!PurRetTaxCode Is DBNull.Value Then STaxCode = Val(Reader!PurRetTaxCode & "")
                            ElseIf Trim(CboOnlineType.Text) = "EXCHANGE" Then
                                If Not Reader!PurchaseCode Is DBNull.Value Then SalesCode = Val(Reader!PurchaseCode & "")
                                If Not Reader!PurTaxCode Is DBNull.Value Then STaxCode = Val(Reader!PurTaxCode & "")
                            Else
                                If Not Reader!SalesCode Is DBNull.Value Then SalesCode = Val(Reader!SalesCode & "")
                                If Not Reader!SalTaxCode Is DBNull.Value Then STaxCode = Val(Reader!SalTaxCode & "")
                            End If
                            CategoryCode = Trim(Reader!CategoryCode & "")
                        End If

                        ' Each failure here leaves the whole handler. Rows already processed keep
                        ' the codes written into their columns 18 to 23, but save is not called.
                        If Trim(CategoryCode) = "" Then
                            MsgBox("Invalid Category")
                            Exit Sub
                        End If

                        If Val(SalesCode) = 0 Then
                            MsgBox("Invalid Sales Ac in Category")
                            Exit Sub
                        End If

                        If Val(STaxCode) = 0 Then
                            MsgBox("Invalid SalesTax Ac in Category")
                            Exit Sub
                        End If

                        ' Stores the resolved metal, category, account, tax and stock-type codes
                        ' in columns 18 to 23, with column 20 always set to 0.
                        .Item(J, 18) = MetalCode
                        .Item(J, 19) = CategoryCode
                        .Item(J, 20) = 0
                        .Item(J, 21) = SalesCode
                        .Item(J, 22) = STaxCode
                        .Item(J, 23) = StockTypeCode
                    End If

                Next

                ' Save runs only if at least one estimate amount is nonzero. A blank box counts as
                ' 0, because Val("") is 0.
                If Val(TxtEstSAmount.Text) <> 0 Or Val(TxtEstPAmount.Text) <> 0 Or Val(TxtEstSRAmount.Text) <> 0 Then
                    Call save()
                Else
                    MsgBox("Invalid Details")
                End If

            End With
        Else
            ' Reached when all three grids have no row past row 0.
            MsgBox("Invalid Details")
        End If
    End Sub
End Class
