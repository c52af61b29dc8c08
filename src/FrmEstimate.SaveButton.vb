' Checks and prepares an estimate before handing it to save(). The button handler first checks
' that the sales-return rows agree on one customer and match the form's customer. It may stamp the
' salesman code into every grid for certain company codes, and it reloads the customer's details
' from the typed ID. It then fills in the category and account codes for each purchase row, copies
' salesman codes onto stone lines, and rebuilds the collection list with any chit discount entry.
' Any failed check exits before save() runs, but grid cells already written stay changed.
Imports System.Data.SqlClient
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' All four salesman fields are zeroed first, so the company-code branch below writes 0
        ' into every row it touches.
        SalManCod = 0
        SalManCusCod = 0
        CRSalManCod = 0
        CRSalManCusCod = 0
        Dim Tcusb As Double = 0
        Dim mcnt As Integer
        ' Grid rows start at 1 because row 0 is the header. Only rows with a nonzero column 94 are
        ' checked, and column 100 holds each return row's customer code. For example, with the
        ' form's customer at 12 and return rows for 12, 12 and 15, the first row sets Tcusb to 12
        ' and passes. The third row then fails the second test because 12 differs from 15, and the
        ' save stops.
        For mcnt = 1 To MsfSR.Rows.Count - 1
            If Val(MsfSR(mcnt, 94) & "") <> 0 Then
                ' Tcusb takes the first nonzero customer code found and is not replaced
                ' afterwards, so every later row is compared against that first return customer.
                If Val(Tcusb) = 0 Then Tcusb = Val(MsfSR(mcnt, 100) & "")

                ' This is the case where the return customer differs from the form's customer. The
                ' user may switch the form to the return customer; otherwise the save is
                ' abandoned.
                If Val(Tcusb) <> Val(TxtCusCode.Text) And Val(Tcusb) <> 0 And Val(MsfSR(mcnt, 100) & "") <> 0 Then
                    If MsgBox("Sales Return Customer Mismatch. Are You Update Sales Return Customer Address", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "J.Doe") = vbYes Then
                        TxtCusCode.Text = Val(MsfSR(mcnt, 100) & "")
                        ' This calls the code box's KeyDown handler directly, so whatever a key
                        ' press there would do now runs for the new code before the loop goes on.
                        TxtCusCode_KeyDown(TxtCusCode, E1)
                    Else
                        MsgBox("Not Save. Please Kindly Address Change and ReTry")
                        Exit Sub
                    End If
                ElseIf Val(Tcusb) <> 0 And Val(Tcusb) <> Val(MsfSR(mcnt, 100) & "") And Val(MsfSR(mcnt, 100) & "") <> 0 Then
                    MsgBox("Sales Return Customer Mismatch.", MsgBoxStyle.Critical, "J.Doe")
                    Exit Sub
                End If
            End If
        Next mcnt
        ' Company codes are trimmed and upper-cased before comparing, so case or padding
        ' differences still match one of the four listed codes.
        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then

            Dim scnt As Integer

            For scnt = 1 To MsfSA.Rows.Count - 1
                MsfSA(scnt, 95) = SalManCod
            Next scnt

            For scnt = 1 To MsfSR.Rows.Count - 1
                MsfSR(scnt, 95) = SalManCod
            Next scnt

            For scnt = 1 To MsfPU.Rows.Count - 1
                MsfPU(scnt, 17) = SalManCod
            Next scnt

            ' ListView items start at index 0, unlike the grid rows. Subitem 11 carries the
            ' salesman code on both stone lists.
            For scnt = 0 To LstStone.Items.Count - 1
                LstStone.Items(scnt).SubItems(11).Text = SalManCod
            Next scnt

            For scnt = 0 To LstPurStone.Items.Count - 1
                LstPurStone.Items(scnt).SubItems(11).Text = SalManCod
            Next scnt
        End If
        If Trim(TxtCusID.Text) <> "" Then
            Dim RSTcus As SqlDataReader
            ' Single quotes in the ID are doubled to build the literal. Customers with a blank
            ' name, a blank short name or de set to Y are excluded, and only the first matching
            ' row is read.
            RSTcus = SKDATA("Select * from customer with (nolock) where Oper_ShName='" & Replace(Trim(TxtCusID.Text), "'", "''") & "' and isnull(CusName,'')<>'' and isnull(Oper_ShName,'')<>'' and isnull(de,'')<>'Y'", MainCon)
            If RSTcus.Read Then
                TxtCell.Text = Trim(RSTcus!Cell & "")
                TxtNames.Text = Trim(RSTcus!Cusname & "")
                With LstAddress
                    .Items.Clear()
                    ' Each address part is added as its own list line only when it is not blank
                    ' after trimming, so empty fields leave no gaps.
                    Dim PrnStr As String = ""
                    PrnStr = Trim(RSTcus.Item("Sof") & "")
                    If Trim(PrnStr) <> "" Then .Items.Add(PrnStr)
                    PrnStr = Trim(RSTcus("DoorNo") & "")
                    ' The door number is joined to Add1 with ", " only when a door number exists.
                    If Trim(PrnStr) <> "" Then PrnStr = PrnStr & ", "
                    PrnStr = PrnStr & Trim(RSTcus("Add1") & "")
                    If Trim(PrnStr) <> "" Then .Items.Add(PrnStr)
                    PrnStr = Trim(RSTcus("Add2") & "")
                    If Trim(PrnStr) <> "" Then .Items.Add(PrnStr)
                    PrnStr = Trim(RSTcus("Add3") & "")
                    If Trim(PrnStr) <> "" Then .Items.Add(PrnStr)
                    PrnStr = Trim(RSTcus("Area") & "")
                    If Trim(PrnStr) <> "" Then .Items.Add(PrnStr)
                    ' City and pincode share one line. If both are blank, the single space trims
                    ' to empty and the line is skipped; a city with no pincode is added with a
                    ' trailing space.
                    PrnStr = Trim(RSTcus("City") & "") & " " & Trim(RSTcus("Pincode") & "")
                    If Trim(PrnStr) <> "" Then .Items.Add(PrnStr)
                    PrnStr = Trim(RSTcus("Phone") & "")
                    If Trim(PrnStr) <> "" Then .Items.Add(PrnStr)
                    PrnStr = Trim(RSTcus("Cell") & "")
                    If Trim(PrnStr) <> "" Then .Items.Add(PrnStr)
                    PrnStr = Trim(RSTcus("Email") & "")
                    If Trim(PrnStr) <> "" Then .Items.Add(PrnStr)
                    PrnStr = Trim(RSTcus("TinNo") & "")
                    If Trim(PrnStr) <> "" Then .Items.Add(PrnStr)
                    PrnStr = Trim(RSTcus("PanNo") & "")
                    If Trim(PrnStr) <> "" Then .Items.Add(PrnStr)
                    PrnStr = Trim(RSTcus("GstNos") & "")
                    If Trim(PrnStr) <> "" Then .Items.Add(PrnStr)
                End With
                ' This replaces the customer code that the return check above compared against, so
                ' the returns are checked again against the new code.
                TxtCusCode.Text = Val(RSTcus!Cuscode & "")
                If Val(Tcusb) <> 0 And Val(Tcusb) <> Val(TxtCusCode.Text) Then MsgBox("Sales Return Customer Mismatch.", MsgBoxStyle.Critical, "J.Doe") : Exit Sub
            Else
                ' An unknown customer ID only shows a message and does not exit, so the save goes
                ' on with the existing customer fields.
                MsgBox("Invalid Customer")
            End If

        End If

        ' At least one grid must hold a data row beyond its header row.
        If MsfSA.Rows.Count > 1 Or MsfPU.Rows.Count > 1 Or MsfSR.Rows.Count > 1 Then
            Dim mcnt1 As Integer = 0
            With MsfPU
                ' The combo text is set to PURCHASE so the category lookup below takes the
                ' purchase account columns for these rows.
                CboTransactionType.Text = "PURCHASE"
                For mcnt1 = 1 To .Rows.Count - 1
                    ' Only purchase rows with a nonzero column 16 get codes resolved.
                    If Val(MsfPU(mcnt1, 16) & "") <> 0 Then
                        ' These values are reset for each row so a failed lookup cannot carry over
                        ' the previous row's codes.
                        SalesCode = 0 : STaxCode = 0 : StockTypeCode = 0 : MetalCode = "" : Metal_code = 0
                        Dim RSTST As SqlDataReader

                        ' The stock type name comes from column 1, and the subquery fetches the
                        ' metal letter for that stock type's metal code.
                        RSTST = SKDATA("select (select top 1 MetalCode from Metal with (nolock) where metal_code=D.Metal_code) Metal,* from stocktype D where stocktype='" & Replace(Trim(MsfPU(mcnt1, 1) & ""), "'", "''") & "'", MainCon)
                        If RSTST.Read Then
                            MetalCode = UCase(Trim(RSTST!Metal & ""))
                            Metal_code = Val(Trim(RSTST!Metal_Code & ""))
                            StockTypeCode = Val(Trim(RSTST!StockTypeCode & ""))
                        End If
                        Dim CECkQry As String = ""
                        ' The metal letter picks the category code to look up. Any other or empty
                        ' letter falls back to GWOUT.
                        If UCase(Trim(MetalCode)) = "G" Then CECkQry = "Select * from Category with (nolock) where Categorycode='GWOUT'" Else If UCase(Trim(MetalCode)) = "S" Then CECkQry = "Select * from Category with (nolock) where Categorycode='SWOUT'" Else If UCase(Trim(MetalCode)) = "P" Then CECkQry = "Select * from Category with (nolock) where Categorycode='PWOUT'" Else If UCase(Trim(MetalCode)) = "D" Then CECkQry = "Select * from Category with (nolock) where Categorycode='DWOUT'" Else If UCase(Trim(MetalCode)) = "T" Then CECkQry = "Select * from Category with (nolock) where Categorycode='TWOUT'" Else CECkQry = "Select * from Category with (nolock) where Categorycode='GWOUT'"
                        Dim RSTCAT As SqlDataReader

                        RSTCAT = SKDATA(CECkQry, MainCon)
                        If RSTCAT.Read Then
                            If Trim(CboTransactionType.Text) = "SALES" Then
                                If Not RSTCAT!SalesCode Is DBNull.Value Then SalesCode = Val(RSTCAT!SalesCode & "")
                                If Not RSTCAT!SalTaxCode Is DBNull.Value Then STaxCode = Val(RSTCAT!SalTaxCode & "")

                            ElseIf Trim(CboTransactionType.Text) = "PURCHASE" Then
                                If Not RSTCAT!PurchaseCode Is DBNull.Value Then SalesCode = Val(RSTCAT!PurchaseCode & "")
                                If Not RSTCAT!PurTaxCode Is DBNull.Value Then STaxCode = Val(RSTCAT!PurTaxCode & "")
                            ElseIf Trim(CboTransactionType.Text) = "SALES RETURN" Then
                                If Not RSTCAT!SalReturnCode Is DBNull.Value Then SalesCode = Val(RSTCAT!SalReturnCode & "")
                                If Not RSTCAT!SalRetTaxCode Is DBNull.Value Then STaxCode = Val(RSTCAT!SalRetTaxCode & "")
                            ElseIf Trim(CboTransactionType.Text) = "DEALER RETURN" Then
                                If Not RSTCAT!PurReturnCode Is DBNull.Value Then SalesCode = Val(RSTCAT!PurReturnCode & "")
                                If Not RSTCAT!PurRetTaxCode Is DBNull.Value Then STaxCode = Val(RSTCAT!PurRetTaxCode & "")
                            ElseIf Trim(CboTransactionType.Text) = "BRANCH ISSUE" Then
                                If Not RSTCAT!OutWardCode Is DBNull.Value Then SalesCode = Val(RSTCAT!OutWardCode & "")
                                If Not RSTCAT!OutWardTaxCode Is DBNull.Value Then STaxCode = Val(RSTCAT!OutWardTaxCode & "")
                            ElseIf Trim(CboTransactionType.Text) = "MELTING" Then
                                If Not RSTCAT!PurReturnCode Is DBNull.Value Then SalesCode = Val(RSTCAT!PurReturnCode & "")
                                If Not RSTCAT!PurRetTaxCode Is DBNull.Value Then STaxCode = Val(RSTCAT!PurRetTaxCode & "")
                            ElseIf Trim(CboTransactionType.Text) = "EXCHANGE" Then
                                If Not RSTCAT!PurchaseCode Is DBNull.Value Then SalesCode = Val(RSTCAT!PurchaseCode & "")
                                If Not RSTCAT!PurTaxCode Is DBNull.Value Then STaxCode = Val(RSTCAT!PurTaxCode & "")
                            Else
                                If Not RSTCAT!SalesCode Is DBNull.Value Then SalesCode = Val(RSTCAT!SalesCode & "")
                                If Not RSTCAT!SalTaxCode Is DBNull.Value Then STaxCode = Val(RSTCAT!SalTaxCode & "")
                            End If
                            CategoryCode = Trim(RSTCAT!categoryCode & "")
                        End If
                        ' Each of these three checks stops the whole save at the first purchase
                        ' row whose category or accounts cannot be resolved.
                        If Trim(CategoryCode) = "" Then MsgBox("Invalid Category") : Exit Sub
                        If Val(SalesCode) = 0 Then MsgBox("Invalid Sales Ac in Category") : Exit Sub
                        If Val(STaxCode) = 0 Then MsgBox("Invalid SalesTax Ac in Category") : Exit Sub

                        MsfPU(mcnt1, 18) = MetalCode
                        ' Columns 18 to 23 receive the metal, category, account, tax and
                        ' stock-type codes, and column 20 is set to 0.
                        MsfPU(mcnt1, 19) = CategoryCode : MsfPU(mcnt1, 20) = 0
                        MsfPU(mcnt1, 21) = SalesCode : MsfPU(mcnt1, 22) = STaxCode
                        MsfPU(mcnt1, 23) = StockTypeCode
                    End If
                Next
            End With
            Dim mtcnt As Integer
            With MsfSA
                ' A stone line is linked to a sales row when its subitem 13 equals the row's
                ' column 76, and it then takes that row's salesman code from column 95.
                For mcnt1 = 1 To .Rows.Count - 1

                    For mtcnt = 0 To LstStone.Items.Count - 1
                        If Val(LstStone.Items(mtcnt).SubItems(13).Text) = Val(.Item(mcnt1, 76) & "") Then
                            LstStone.Items(mtcnt).SubItems(11).Text = Val(.Item(mcnt1, 95) & "")
                        End If
                    Next mtcnt

                Next mcnt1
            End With

            ''Chit Discount Account Add With Collection 
            Dim StrColl As String = ""
            With LstCollection
                ' Clear removes both the items and the columns, so the columns are re-added and
                ' the list is rebuilt from scratch on every save.
                .Clear()
                .Columns.Add("Nos", 35, HorizontalAlignment.Right)
                .Columns.Add("AccountCode", 35, HorizontalAlignment.Right)
                .Columns.Add("Amount", 45, HorizontalAlignment.Right)
                .Columns.Add("Flag", 45, HorizontalAlignment.Right)
                .Columns.Add("RecIss", 75, HorizontalAlignment.Right)
                StrColl = ""
                Dim ChitDiscCode As Double = 0
                If Val(TxtChitDiscount.Text) <> 0 Then
                    StrColl = "select * from paramcontrol where paramcode='CHITDISCOUNTCODE'"
                    Dim RSTChit As SqlDataReader
                    RSTChit = SKDATA(StrColl, MainCon)
                    If RSTChit.Read Then
                        If Not RSTChit!Paramlong Is DBNull.Value Then ChitDiscCode = RSTChit("ParamLong")
                    End If
                    ' A chit discount needs its account code in ParamLong of CHITDISCOUNTCODE;
                    ' without it the save stops.
                    If Val(ChitDiscCode) = 0 Then MsgBox("Please Fill ParamControl Set CHIT DISCOUNT Account Code") : Exit Sub
                    .Items.Add(.Items.Count + 1)
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Val(ChitDiscCode)
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Val(TxtChitDiscount.Text)
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = "CHD"
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = "I"
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = ""

                End If

            End With


            ' save() runs directly when any of the three estimate totals is nonzero. Otherwise the
            ' user must confirm, and No is the default button.
            If Val(TxtEstSAmount.Text) <> 0 Or Val(TxtEstPAmount.Text) <> 0 Or Val(TxtEstSRAmount.Text) <> 0 Then
                save()
            ElseIf MsgBox("Invalid Details. Are you Allow?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Doe") = vbNo Then
                Exit Sub
            Else
                save()
            End If
        Else
            ' This is reached only when the sales, purchase and sales-return grids all hold no
            ' rows beyond their headers.
            MsgBox("Invalid Details")
        End If
    End Sub
End Class
