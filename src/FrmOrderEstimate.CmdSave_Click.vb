' Checks and completes an order estimate, then saves it. The staff short name is checked against
' active operators to set SalManCod, and for four company codes that code is stamped into the
' sales, purchase and stone list rows. The customer is looked up by short name to fill cell, name,
' address list and customer code. Each marked purchase-grid row then gets metal, category, account
' and stock-type codes from the Stocktype, Metal and Category tables. save() runs only after every
' check passes; any failure shows a message and exits, but changes already made to the form stay
' in place.
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The checks run in a fixed order: staff, customer, grid rows and finally totals. The first
    ''' failure stops the save.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Reset on each click so an earlier click's staff code cannot carry over. For the exempt
        ' companies a blank name leaves it at 0.
        SalManCod = 0
        If Trim(TxtStaffName.Text) = "" Then
            ' A blank staff name is accepted only for the listed company codes. The Then branch is
            ' empty, so those companies go on with SalManCod = 0, and every other company is
            ' stopped.
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
            Else
                MsgBox("Invalid Staff Name") : TxtStaffName.Focus() : Exit Sub
            End If
        Else
            Dim RsCom As SqlDataReader
            ' Single quotes are doubled before being placed in the SQL. isnull makes rows with
            ' null de or Retd count as active, and only rows flagged 'Y' are excluded.
            RsCom = SKDATA("Select * from Operator where Oper_ShName='" & Replace(Trim(TxtStaffName.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", MainCon)
            ' Only the first matching operator is read. Appending "" before Val turns a null
            ' Oper_Code into 0.
            If RsCom.Read Then SalManCod = Val(RsCom.Item("Oper_Code") & "") Else MsgBox("Invalid Staff Name Kindly Check") : Exit Sub
        End If

        ' Any blank name has already exited, because these four codes are not in the exempt list.
        ' The check below therefore catches a matched operator whose Oper_Code is null or 0, for
        ' example Oper_Code "0" giving SalManCod 0.
        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
            If Val(SalManCod) <= 0 Then
                MsgBox("Invalid Staff Name") : Exit Sub
            End If
            Dim i As Integer
            ' The staff code goes into sub-item 16 of the sales and purchase lists and sub-item 11
            ' of the two stone lists.
            For i = 0 To LstSales.Items.Count - 1
                LstSales.Items(i).SubItems(16).Text = SalManCod
            Next
            For i = 0 To LstPurchase.Items.Count - 1
                LstPurchase.Items(i).SubItems(16).Text = SalManCod
            Next
            For i = 0 To LstStone.Items.Count - 1
                LstStone.Items(i).SubItems(11).Text = SalManCod
            Next
            For i = 0 To LstPurStone.Items.Count - 1
                LstPurStone.Items(i).SubItems(11).Text = SalManCod
            Next
        End If
        ' A customer is required, and a blank ID ends the click with "Invalid Customer".
        If Trim(TxtCusID.Text) <> "" Then
            Dim RsTemp As SqlDataReader
            Dim NameValid As Boolean = False
            Dim AddStr As String
            Dim i As Integer
            ' The customer must have a non-empty CusName and short name and must not be flagged
            ' deleted. Only the first match is used.
            RsTemp = SKDATA("Select * from customer where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(CusName,'')<>'' and isnull(Oper_ShName,'')<>'' and isnull(de,'')<>'Y'", MainCon)
            If RsTemp.Read Then
                TxtCell.Text = Trim(RsTemp!Cell & "")
                TxtNames.Text = Trim(RsTemp!CusName & "")
                ' The address list is rebuilt with one entry per non-blank customer field, in a
                ' fixed order, and blank fields are skipped.
                With LstAddress
                    .Items.Clear()
                    AddStr = ""
                    AddStr = Trim(RsTemp!Sof & "")
                    If Trim(AddStr) <> "" Then
                        .Items.Add(AddStr)
                    End If
                    ' The door number is prefixed to Add1. For example, DoorNo "12" and Add1 "Main
                    ' St" give "12, Main St". If Add1 is blank the entry is "12, ", and if DoorNo
                    ' is blank it is just Add1.
                    AddStr = Trim(RsTemp!DoorNo & "")
                    If Trim(AddStr) <> "" Then
                        AddStr = AddStr & ", "
                    End If
                    AddStr = AddStr & Trim(RsTemp!Add1 & "")
                    If Trim(AddStr) <> "" Then
                        .Items.Add(AddStr)
                    End If
                    AddStr = Trim(RsTemp!Add2 & "")
                    If Trim(AddStr) <> "" Then
                        .Items.Add(AddStr)
                    End If
                    AddStr = Trim(RsTemp!Add3 & "")
                    If Trim(AddStr) <> "" Then
                        .Items.Add(AddStr)
                    End If
                    AddStr = Trim(RsTemp!Area & "")
                    If Trim(AddStr) <> "" Then
                        .Items.Add(AddStr)
                    End If
                    ' City and pincode are joined with a space. If both are blank the entry is a
                    ' single space, which trims to "" and is skipped. If only one is present the
                    ' entry keeps a leading or trailing space.
                    AddStr = Trim(RsTemp!City & "") & " " & Trim(RsTemp!Pincode & "")
                    If Trim(AddStr) <> "" Then
                        .Items.Add(AddStr)
                    End If
                    AddStr = Trim(RsTemp!Phone & "")
                    If Trim(AddStr) <> "" Then
                        .Items.Add(AddStr)
                    End If
                    AddStr = Trim(RsTemp!Cell & "")
                    If Trim(AddStr) <> "" Then
                        .Items.Add(AddStr)
                    End If
                    AddStr = Trim(RsTemp!Email & "")
                    If Trim(AddStr) <> "" Then
                        .Items.Add(AddStr)
                    End If

                    AddStr = Trim(RsTemp!TinNo & "")
                    If Trim(AddStr) <> "" Then
                        .Items.Add(AddStr)
                    End If
                    AddStr = Trim(RsTemp!PanNo & "")
                    If Trim(AddStr) <> "" Then
                        .Items.Add(AddStr)
                    End If
                    AddStr = Trim(RsTemp!GstNos & "")
                    If Trim(AddStr) <> "" Then
                        .Items.Add(AddStr)
                    End If
                    ' Val makes a null or non-numeric Cuscode 0, and the cuscode field takes the
                    ' same value from the textbox.
                    TxtCusCode.Text = Val(RsTemp!Cuscode & "")
                    cuscode = Val(TxtCusCode.Text)
                End With
            Else
                MsgBox("Invalid Customer") : Exit Sub
            End If
        Else
            MsgBox("Invalid Customer") : Exit Sub
        End If

        ' Row 0 of each grid is treated as the header, so Count > 1 means at least one data row
        ' exists in the sales, purchase or sales-return grid.
        If (MsfSA.Rows.Count > 1 Or MsfPU.Rows.Count > 1 Or MsfSR.Rows.Count > 1) Then
            Dim I As Integer
            I = 0
            With MsfPU
                ' Setting the combo to "PURCHASE" makes the transaction-type branch below pick the
                ' purchase account columns. The combo keeps this value after the click.
                CboTransactionType.Text = "PURCHASE"
                For I = 1 To .Rows.Count - 1
                    ' Only rows with a non-zero value in column 16 get codes. Other rows are left
                    ' unchanged.
                    If Val(.Item(I, 16) & "") <> 0 Then
                        Dim RsCategory As SqlDataReader
                        ' These values are cleared for each row so a failed lookup leaves 0 or ""
                        ' instead of the previous row's values.
                        SalesCode = 0
                        STaxCode = 0
                        StockTypeCode = 0
                        MetalCode = ""
                        Metal_code = 0
                        ' The stock type is found by the text in column 1. The subquery takes the
                        ' MetalCode of that stock type's metal, and no match leaves the reset
                        ' values.
                        RsCategory = SKDATA("select (select top 1 MetalCode from Metal where metal_code=D.Metal_code) Metal,* from stocktype D where stocktype='" & Replace(Trim(.Item(I, 1) & ""), "'", "''") & "'", MainCon)
                        If RsCategory.Read Then
                            MetalCode = UCase(Trim(RsCategory!Metal & ""))
                            Metal_code = Val(Trim(RsCategory!Metal_code & ""))
                            StockTypeCode = Val(Trim(RsCategory!StockTypeCode & ""))
                        End If
                        Dim SearchQry As String = ""
                        ' The metal letter selects a category code. An empty or unrecognised
                        ' letter falls back to GWOUT.
                        If UCase(Trim(MetalCode)) = "G" Then
                            SearchQry = "Select * from Category where Categorycode='GWOUT'"
                        ElseIf UCase(Trim(MetalCode)) = "S" Then
                            SearchQry = "Select * from Category where Categorycode='SWOUT'"
                        ElseIf UCase(Trim(MetalCode)) = "P" Then
                            SearchQry = "Select * from Category where Categorycode='PWOUT'"
                        ElseIf UCase(Trim(MetalCode)) = "D" Then
                            SearchQry = "Select * from Category where Categorycode='DWOUT'"
                        ElseIf UCase(Trim(MetalCode)) = "T" Then
                            SearchQry = "Select * from Category where Categorycode='TWOUT'"
                        Else
                            SearchQry = "Select * from Category where Categorycode='GWOUT'"
                        End If
                        RsCategory = SKDATA(SearchQry, MainCon)
                        If RsCategory.Read Then
                            ' The transaction type chooses which pair of account columns to read.
                            ' MELTING reads the purchase-return columns and EXCHANGE reads the
                            ' purchase columns. A null column leaves the code at 0, which the
                            ' checks below reject.
                            If Trim(CboTransactionType.Text) = "SALES" Then
                                If RsCategory!SalesCode IsNot DBNull.Value Then SalesCode = Val(RsCategory!SalesCode & "")
                                If RsCategory!SalTaxCode IsNot DBNull.Value Then STaxCode = Val(RsCategory!SalTaxCode & "")
                            ElseIf Trim(CboTransactionType.Text) = "PURCHASE" Then
                                If RsCategory!PurchaseCode IsNot DBNull.Value Then SalesCode = Val(RsCategory!PurchaseCode & "")
                                If RsCategory!PurTaxCode IsNot DBNull.Value Then STaxCode = Val(RsCategory!PurTaxCode & "")
                            ElseIf Trim(CboTransactionType.Text) = "SALES RETURN" Then
                                If RsCategory!SalReturnCode IsNot DBNull.Value Then SalesCode = Val(RsCategory!SalReturnCode & "")
                                If RsCategory!SalRetTaxCode IsNot DBNull.Value Then STaxCode = Val(RsCategory!SalRetTaxCode & "")
                            ElseIf Trim(CboTransactionType.Text) = "DEALER RETURN" Then
                                If RsCategory!PurReturnCode IsNot DBNull.Value Then SalesCode = Val(RsCategory!PurReturnCode & "")
                                If RsCategory!PurRetTaxCode IsNot DBNull.Value Then STaxCode = Val(RsCategory!PurRetTaxCode & "")
                            ElseIf Trim(CboTransactionType.Text) = "BRANCH ISSUE" Then
                                If RsCategory!OutWardCode IsNot DBNull.Value Then SalesCode = Val(RsCategory!OutWardCode & "")
                                If RsCategory!OutWardTaxCode IsNot DBNull.Value Then STaxCode = Val(RsCategory!OutWardTaxCode & "")
                            ElseIf Trim(CboTransactionType.Text) = "MELTING" Then
                                If RsCategory!PurReturnCode IsNot DBNull.Value Then SalesCode = Val(RsCategory!PurReturnCode & "")
                                If RsCategory!PurRetTaxCode IsNot DBNull.Value Then STaxCode = Val(RsCategory!PurRetTaxCode & "")
                            ElseIf Trim(CboTransactionType.Text) = "EXCHANGE" Then
                                If RsCategory!PurchaseCode IsNot DBNull.Value Then SalesCode = Val(RsCategory!PurchaseCode & "")
                                If RsCategory!PurTaxCode IsNot DBNull.Value Then STaxCode = Val(RsCategory!PurTaxCode & "")
                            Else
                                If RsCategory!SalesCode IsNot DBNull.Value Then SalesCode = Val(RsCategory!SalesCode & "")
                                If RsCategory!SalTaxCode IsNot DBNull.Value Then STaxCode = Val(RsCategory!SalTaxCode & "")
                            End If
                            CategoryCode = Trim(RsCategory!CategoryCode & "")
                        End If
                        ' A missing category or a zero account code stops the whole save on this
                        ' row. Rows already processed keep the values written to them.
                        If Trim(CategoryCode) = "" Then
                            MsgBox("Invalid Category") : Exit Sub
                        End If
                        If Val(SalesCode) = 0 Then
                            MsgBox("Invalid Sales Ac in Category") : Exit Sub
                        End If
                        If Val(STaxCode) = 0 Then
                            MsgBox("Invalid SalesTax Ac in Category") : Exit Sub
                        End If
                        ' Columns 18 to 23 receive, in order, the metal letter, category code, a
                        ' fixed 0, account code, tax account code and stock-type code.
                        .Item(I, 18) = MetalCode
                        .Item(I, 19) = CategoryCode
                        .Item(I, 20) = 0
                        .Item(I, 21) = SalesCode
                        .Item(I, 22) = STaxCode
                        .Item(I, 23) = StockTypeCode
                    End If
                Next
            End With
            ' save() runs only when at least one estimate total is non-zero. Val of a blank or
            ' non-numeric textbox gives 0, so all-blank totals are rejected.
            If Val(TxtEstSAmount.Text) <> 0 Or Val(TxtEstPAmount.Text) <> 0 Or Val(TxtEstSRAmount.Text) <> 0 Then
                save()
            Else
                MsgBox("Invalid Details")
                Exit Sub
            End If
        Else
            MsgBox("Invalid Details")
            Exit Sub
        End If
    End Sub
End Class
