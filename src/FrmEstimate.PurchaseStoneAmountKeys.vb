' Handles the Enter key in the purchase-stone amount box of the estimate form by turning the stone
' entry fields into one new row of the LstPurStone list. The handler checks the product's stock
' type, then finds the purchase and purchase-tax account codes through a chain of metal lookups.
' It keeps the row only when both codes come out non-zero. It writes to the form-level SalesCode,
' STaxCode and STax fields, which it resets first, and it reads the MsfPU grid's current row to
' decide whether the stone links to a purchase line. Once the row is complete it calls calcS,
' clears the entry boxes and returns focus to the product combo.
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    Private Sub TxtStAmtP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStAmtP.KeyDown
        Dim LI As ListView
        Dim aQry As String, RsTemp As SqlClient.SqlDataReader

        If e.KeyCode = Keys.Enter Then
            LI = LstPurStone

            LI.Visible = True
            ' The three form-level values are zeroed so a failed lookup below cannot reuse codes
            ' from the previous row. SalesCode and STaxCode staying at 0 is what triggers the
            ' removal checks further down.
            SalesCode = 0
            STaxCode = 0
            STax = 0

            Dim StProc As Integer : StProc = 0
            ' The product code is the number after the first backtick in the combo text. For
            ' example, "Ruby`12" gives InStr 5, Mid from 6 gives "12", and Val gives 12; with no
            ' backtick, Val reads the whole text. The nested selects walk from Product to
            ' ProductGroup to StockGroup to reach the stock type.
            RsCategory = conset.SKDATA("select top 1 StockTypeCode from StockGroup with (nolock) where stockgroupcode=(select top 1 stockgroupcode from ProductGroup with (nolock) where productgroupcode=(select top 1 productgroupcode from Product with (nolock) where Procode=" & Val(Mid(CboStProcodeP.Text, InStr(Trim(CboStProcodeP.Text), "`") + 1)) & "))", conset.MainCon)
            If RsCategory.Read Then
                StProc = Val(RsCategory("StockTypeCode") & "")
            End If
            ' This exits before any row is added, so a missing or non-positive stock type leaves
            ' the list unchanged.
            If Val(StProc) <= 0 Then MsgBox("Invaid StockType") : Exit Sub

            With LI
                ' The item text is the 1-based row number. The 18 Adds below create subitems 1 to
                ' 18, since subitem 0 is the item text. Each is blanked so the later lines can
                ' assign by index.
                .Items.Add(.Items.Count + 1)
                .Items(.Items.Count - 1).SubItems.Add(0).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(1).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(2).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(3).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(4).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(5).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(6).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(7).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(8).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(9).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(10).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(11).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(12).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(13).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(14).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(15).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(16).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(17).Text = ""
                ' Columns 3 to 12 copy the entry fields: the stock type, pieces as a whole number,
                ' weight to three decimals, rate and untaxed amount to two, the product and
                ' subcode texts, and the first letter of the unit combo in column 12.
                .Items(.Items.Count - 1).SubItems(3).Text = StProc
                .Items(.Items.Count - 1).SubItems(4).Text = 0
                .Items(.Items.Count - 1).SubItems(5).Text = Format(Val(TxtStPcsP.Text), "0")
                .Items(.Items.Count - 1).SubItems(6).Text = Format(Val(TxtStWtP.Text), "0.000")
                .Items(.Items.Count - 1).SubItems(7).Text = Format(Val(TxtStRateP.Text), "0.00")
                .Items(.Items.Count - 1).SubItems(8).Text = Format(Val(TxtStAmtWOTaxP.Text), "0.00")
                .Items(.Items.Count - 1).SubItems(9).Text = (Trim(CboStProcodeP.Text))
                .Items(.Items.Count - 1).SubItems(10).Text = Trim(CboStSubcodeP.Text)
                .Items(.Items.Count - 1).SubItems(12).Text = Mid(UCase(Trim(CboPCWP.Text)), 1, 1)

                Dim flinkstock As Boolean : flinkstock = False

                ' Linking is offered only when a grid row is selected (Row above 0). Yes stores
                ' the grid row in column 13 and grid column 27 in column 11. No, or no selection,
                ' stores Items.Count * 1000 in column 13, for example 3000 for the third row.
                ' Column 11 gets the user code only on No and stays blank when no row is selected.
                If MsfPU.Row > 0 Then
                    If MsgBox("Purchase Link Stone", vbQuestion + vbYesNo, "R.Anand") = vbYes Then
                        flinkstock = True
                        .Items(.Items.Count - 1).SubItems(13).Text = MsfPU.Row
                        .Items(.Items.Count - 1).SubItems(11).Text = Trim(MsfPU.Item(MsfPU.Row, 27) & "")
                    Else
                        .Items(.Items.Count - 1).SubItems(13).Text = .Items.Count * 1000
                        .Items(.Items.Count - 1).SubItems(11).Text = Val(lblUserCode.Text)
                    End If

                Else
                    .Items(.Items.Count - 1).SubItems(13).Text = .Items.Count * 1000
                End If

                ' Metals are tried in the order G, S, P, D, T. The first one the product matches
                ' picks the fixed category GWOUT, SWOUT, PWOUT, DWOUT or TWOUT for the account and
                ' tax columns. A product matching none falls back to its own Category through the
                ' join. Every branch returns the same column names, so the reads below work for
                ' all of them.
                aQry = ""
                aQry = "Select * from Product with (nolock) where METAL='G' and Procode=" & Val(Mid(CboStProcodeP.Text, InStr(Trim(CboStProcodeP.Text), "`") + 1)) & ""
                RsTemp = conset.SKDATA(aQry, conset.MainCon)
                If RsTemp.Read Then
                    aQry = "Select (select top 1 PurchaseCode From Category with (nolock) where Categorycode='GWOUT') PurchaseCode,(select top 1 PurTaxCode From Category with (nolock) where Categorycode='GWOUT') PurTaxCode,(select top 1 Categorycode From Category with (nolock) where Categorycode='GWOUT') Category,(select top 1 Tax From Category with (nolock) where Categorycode='GWOUT') Tax1,(select top 1 PTax From Category with (nolock) where Categorycode='GWOUT') PTax,P.Metal from Product P where Procode=" & Val(Mid(CboStProcodeP.Text, InStr(Trim(CboStProcodeP.Text), "`") + 1)) & " "
                Else
                    aQry = "Select * from Product with (nolock) where METAL='S' and Procode=" & Val(Mid(CboStProcodeP.Text, InStr(Trim(CboStProcodeP.Text), "`") + 1)) & ""
                    RsTemp = conset.SKDATA(aQry, conset.MainCon)
                    If RsTemp.Read Then
                        aQry = "Select (select top 1 PurchaseCode From Category with (nolock) where Categorycode='SWOUT') PurchaseCode,(select top 1 PurTaxCode From Category with (nolock) where Categorycode='SWOUT') PurTaxCode,(select top 1 Categorycode From Category with (nolock) where Categorycode='SWOUT') Category,(select top 1 Tax From Category with (nolock) where Categorycode='SWOUT') Tax1,(select top 1 PTax From Category with (nolock) where Categorycode='SWOUT') PTax,P.Metal from Product P where Procode=" & Val(Mid(CboStProcodeP.Text, InStr(Trim(CboStProcodeP.Text), "`") + 1)) & " "
                    Else
                        aQry = "Select * from Product with (nolock) where METAL='P' and Procode=" & Val(Mid(CboStProcodeP.Text, InStr(Trim(CboStProcodeP.Text), "`") + 1)) & ""
                        RsTemp = conset.SKDATA(aQry, conset.MainCon)
                        If RsTemp.Read Then
                            aQry = "Select (select top 1 PurchaseCode From Category with (nolock) where Categorycode='PWOUT') PurchaseCode,(select top 1 PurTaxCode From Category with (nolock) where Categorycode='PWOUT') PurTaxCode,(select top 1 Categorycode From Category with (nolock) where Categorycode='PWOUT') Category,(select top 1 Tax From Category with (nolock) where Categorycode='PWOUT') Tax1,(select top 1 PTax From Category with (nolock) where Categorycode='PWOUT') PTax,P.Metal from Product P where Procode=" & Val(Mid(CboStProcodeP.Text, InStr(Trim(CboStProcodeP.Text), "`") + 1)) & " "
                        Else
                            aQry = "Select * from Product with (nolock) where METAL='D' and Procode=" & Val(Mid(CboStProcodeP.Text, InStr(Trim(CboStProcodeP.Text), "`") + 1)) & ""
                            RsTemp = conset.SKDATA(aQry, conset.MainCon)
                            If RsTemp.Read Then
                                aQry = "Select (select top 1 PurchaseCode From Category with (nolock) where Categorycode='DWOUT') PurchaseCode,(select top 1 PurTaxCode From Category with (nolock) where Categorycode='DWOUT') PurTaxCode,(select top 1 Categorycode From Category with (nolock) where Categorycode='DWOUT') Category,(select top 1 Tax From Category with (nolock) where Categorycode='DWOUT') Tax1,(select top 1 PTax From Category with (nolock) where Categorycode='DWOUT') PTax,P.Metal from Product P where Procode=" & Val(Mid(CboStProcodeP.Text, InStr(Trim(CboStProcodeP.Text), "`") + 1)) & " "
                            Else
                                aQry = "Select * from Product with (nolock) where METAL='T' and Procode=" & Val(Mid(CboStProcodeP.Text, InStr(Trim(CboStProcodeP.Text), "`") + 1)) & ""
                                RsTemp = conset.SKDATA(aQry, conset.MainCon)
                                If RsTemp.Read Then
                                    aQry = "Select (select top 1 PurchaseCode From Category with (nolock) where Categorycode='TWOUT') PurchaseCode,(select top 1 PurTaxCode From Category with (nolock) where Categorycode='TWOUT') PurTaxCode,(select top 1 Categorycode From Category with (nolock) where Categorycode='TWOUT') Category, (select top 1 Tax From Category with (nolock) where Categorycode='TWOUT') Tax1,(select top 1 PTax From Category with (nolock) where Categorycode='TWOUT') PTax,P.Metal from Product P where Procode=" & Val(Mid(CboStProcodeP.Text, InStr(Trim(CboStProcodeP.Text), "`") + 1)) & " "
                                Else
                                    aQry = "Select C.Tax Tax1,C.PTax,C.Category,P.Metal,C.PurchaseCode,C.PurTaxCode from Product P with (nolock) inner join Category C with (nolock) on C.CategoryCode=P.Category where Procode=" & Val(Mid(CboStProcodeP.Text, InStr(Trim(CboStProcodeP.Text), "`") + 1)) & " "
                                End If
                            End If
                        End If

                    End If
                End If

                ' Runs whichever query the cascade left in aQry. Metal goes to column 14 in upper
                ' case, or "T" when it is null.
                RsTemp = conset.SKDATA(aQry, conset.MainCon)
                If RsTemp.Read Then
                    If RsTemp.Item("Metal") IsNot DBNull.Value Then
                        .Items(.Items.Count - 1).SubItems(14).Text = UCase(Trim(RsTemp.Item("Metal")))
                    Else
                        .Items(.Items.Count - 1).SubItems(14).Text = "T"
                    End If
                    ' A null account column leaves its code at the 0 set at the start, which the
                    ' checks below treat as invalid.
                    If RsTemp.Item("PurchaseCode") IsNot DBNull.Value Then SalesCode = Val(RsTemp.Item("PurchaseCode") & "")
                    If RsTemp.Item("PurTaxCode") IsNot DBNull.Value Then STaxCode = Val(RsTemp.Item("PurTaxCode") & "")
                Else
                    ' This branch leaves SalesCode at 0, so the next check always removes the row.
                    .Items(.Items.Count - 1).SubItems(14).Text = Val(Mid(CboStSubcodeP.Text, InStr(Trim(CboStSubcodeP.Text), "`") + 1))
                End If


                ' Removing the last item undoes the row added above. Because a missing result row
                ' always lands here, RsTemp.Item below is read only after a successful Read.
                If Val(SalesCode) = 0 Then MsgBox("Invalid Sales Ac in Category") : .Items.RemoveAt(.Items.Count - 1) : Exit Sub
                If Val(STaxCode) = 0 Then MsgBox("Invalid SalesTax Ac in Category") : .Items.RemoveAt(.Items.Count - 1) : Exit Sub


                If RsTemp.Item("Category") IsNot DBNull.Value Then
                    .Items(.Items.Count - 1).SubItems(15).Text = RsTemp.Item("Category")
                End If

                ' With tax entered, column 17 holds the tax and column 18 the untaxed amount less
                ' that tax. For example, amount 1000 with tax 30 gives "30.00" and "970.00". With
                ' no tax, column 16 is 0 and column 18 equals column 8.
                If Val(TxtStTaxsP.Text) <> 0 Then
                    If RsTemp.Item("PTax") IsNot DBNull.Value Then
                        .Items(.Items.Count - 1).SubItems(16).Text = RsTemp.Item("PTax")
                    End If

                    ' STax keeps the rounded tax for the rest of the form, while column 17 shows
                    ' the same value.
                    STax = Format(Val(TxtStTaxsP.Text), "0.00")
                    .Items(.Items.Count - 1).SubItems(17).Text = Format(Val(STax), "0.00")
                    .Items(.Items.Count - 1).SubItems(18).Text = Format(Val(.Items(.Items.Count - 1).SubItems(8).Text) - Val(.Items(.Items.Count - 1).SubItems(17).Text), "0.00")

                Else
                    .Items(.Items.Count - 1).SubItems(16).Text = 0
                    STax = 0
                    .Items(.Items.Count - 1).SubItems(17).Text = Format(Val(STax), "0.00")
                    .Items(.Items.Count - 1).SubItems(18).Text = Format(Val(.Items(.Items.Count - 1).SubItems(8).Text) - Val(.Items(.Items.Count - 1).SubItems(17).Text), "0.00")
                End If
                ' From here SubItems.Add appends new columns. The number passed is only the
                ' initial text and is overwritten at once, so Add(18) lands at index 19 and each
                ' later Add sits one above its argument. For example, Add(24), which holds
                ' SalesCode, is index 25.
                .Items(.Items.Count - 1).SubItems.Add(18).Text = "EX"
                .Items(.Items.Count - 1).SubItems.Add(19).Text = "R"
                ' The weight is split by the unit letter. C puts weight / 5 at index 21 and the
                ' weight at 22, so 2.5 gives 0.500 and 2.500. G puts the weight at 21 and 23. Any
                ' other letter, or a zero weight, puts the raw Val at 21 and zeros at 22 and 23.
                If Val(TxtStWtP.Text) <> 0 Then
                    If UCase(Trim(Mid(Trim(CboPCWP.Text), 1, 1))) = "C" Then
                        .Items(.Items.Count - 1).SubItems.Add(20).Text = Format(Val(TxtStWtP.Text) / 5, "0.000")
                        .Items(.Items.Count - 1).SubItems.Add(21).Text = Format(Val(TxtStWtP.Text), "0.000")
                        .Items(.Items.Count - 1).SubItems.Add(22).Text = 0
                    ElseIf UCase(Trim(Mid(Trim(CboPCWP.Text), 1, 1))) = "G" Then
                        .Items(.Items.Count - 1).SubItems.Add(20).Text = Format(Val(TxtStWtP.Text), "0.000")
                        .Items(.Items.Count - 1).SubItems.Add(21).Text = 0
                        .Items(.Items.Count - 1).SubItems.Add(22).Text = Format(Val(TxtStWtP.Text), "0.000")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(20).Text = Val(TxtStWtP.Text)
                        .Items(.Items.Count - 1).SubItems.Add(21).Text = 0
                        .Items(.Items.Count - 1).SubItems.Add(22).Text = 0
                    End If
                Else
                    .Items(.Items.Count - 1).SubItems.Add(20).Text = Val(TxtStWtP.Text)
                    .Items(.Items.Count - 1).SubItems.Add(21).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(22).Text = 0
                End If
                .Items(.Items.Count - 1).SubItems.Add(23).Text = ""
                ' The account codes found above are stored at indices 25 and 26, next to the
                ' counter code at 27.
                .Items(.Items.Count - 1).SubItems.Add(24).Text = SalesCode
                .Items(.Items.Count - 1).SubItems.Add(25).Text = STaxCode
                .Items(.Items.Count - 1).SubItems.Add(26).Text = CounterCode
                .Items(.Items.Count - 1).SubItems.Add(27).Text = 0
                ' Size and tag type are parsed from after the backtick in the same way as the
                ' product code, landing at indices 29 and 30.
                .Items(.Items.Count - 1).SubItems.Add(28).Text = Val(Mid(CboStSizeP.Text, InStr(Trim(CboStSizeP.Text), "`") + 1))
                .Items(.Items.Count - 1).SubItems.Add(29).Text = Val(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))
                .Items(.Items.Count - 1).SubItems.Add(30).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(31).Text = ""
                ' Without a backtick in the subcode text, InStr gives 0 and the length is held at
                ' 0, so this column is left blank.
                .Items(.Items.Count - 1).SubItems.Add(32).Text = Trim(Mid(CboStSubcodeP.Text, 1, Math.Max(0, InStr(Trim(CboStSubcodeP.Text), "`") - 1)))
                ' The maker box is stored as a number at index 34, so non-numeric text becomes 0.
                .Items(.Items.Count - 1).SubItems.Add(33).Text = Val(TxtMakerP.Text)
                .Items(.Items.Count - 1).SubItems.Add(34).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(35).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(36).Text = 0
                ' Index 38 repeats the link key from column 13, so the two always match: the grid
                ' row when linked, otherwise Items.Count * 1000.
                If flinkstock = True Then
                    .Items(.Items.Count - 1).SubItems.Add(37).Text = MsfPU.Row
                Else
                    .Items(.Items.Count - 1).SubItems.Add(37).Text = (.Items.Count * 1000)
                End If
                Dim sTag As String
                sTag = ""

                ' sTag is empty at each use, so index 39 is blank and index 40 holds "0.00" from
                ' Val of an empty string.
                .Items(.Items.Count - 1).SubItems.Add(38).Text = Trim(sTag)

                sTag = ""

                .Items(.Items.Count - 1).SubItems.Add(39).Text = Format(Val(sTag), "0.00")
                .Items(.Items.Count - 1).SubItems.Add(40).Text = ""

                sTag = ""
                ' Indices 42 to 44 copy the untaxed amount, the tax and the net amount from
                ' columns 8, 17 and 18, which are final by this point.
                .Items(.Items.Count - 1).SubItems.Add(41).Text = .Items(.Items.Count - 1).SubItems(8).Text

                .Items(.Items.Count - 1).SubItems.Add(42).Text = .Items(.Items.Count - 1).SubItems(17).Text

                .Items(.Items.Count - 1).SubItems.Add(43).Text = .Items(.Items.Count - 1).SubItems(18).Text
                sTag = ""


            End With
            LI = Nothing

            ' calcS runs only after the row is fully built. The entry boxes are then cleared and
            ' focus returns to the product combo for the next stone.
            calcS()
            TxtStAmtP.Text = ""
            TxtStTaxsP.Text = ""

            TxtStAmtWOTaxP.Text = ""
            TxtStRateP.Text = ""
            TxtStWtP.Text = ""
            TxtStPcsP.Text = ""
            TxtMakerP.Text = ""
            CboStProcodeP.Focus()
        Else
            ' Every key other than Enter is marked handled, and no row is built.
            e.Handled = True
        End If


    End Sub

End Class
