' Adds one transaction line to LstAdd when Enter is pressed in TxtRemarks, and copies the pending
' stone rows in LstSt into LstStone under the same line number. Before adding anything, it reads
' the product's category, metal and metal type from Product. It then takes the posting and tax
' codes from Category, according to the transaction type in CboTrantype. The form fields StoneLine
' and IntLineSet choose the line number that the row and its stones share, and both are settled
' before cls and Calc run.
Imports System.Data.SqlClient

Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the Enter key does anything; every other key passes through with no effect.
    ''' </summary>
    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        Dim Category As String = ""
        Dim PurchKey As String = ""
        Dim TaxKey As String = ""
        Dim metal As String
        Dim itemtypecode As String = ""
        Dim SRC As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            Dim StoneLineR As Integer = StoneLine
            Dim mylist As ListView
            mylist = LstAdd
            Category = ""
            PurchKey = ""
            TaxKey = ""
            metal = ""
            ' The product code is the number after the backtick in the combo text, so "Ring`12"
            ' gives 12. With no backtick, InStr returns 0, Mid starts at 1, and Val parses the
            ' leading digits of the whole text. Because Val always yields a number, only a number
            ' reaches this query.
            SRC = conset.SKDATA("SELECT Category,metal,metaltype FROM .dbo.Product with (nolock) where Procode=" & Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1)) & "", MainCon)
            If SRC.Read Then
                If Not SRC("Category") Is DBNull.Value Then Category = SRC("Category")
                If Not SRC("metal") Is DBNull.Value Then metal = SRC("metal")
                If Not SRC("metaltype") Is DBNull.Value Then itemtypecode = SRC("metaltype")
            End If
            If Not Trim(Category) = "" Then
                ' Single quotes are doubled so that a category code containing an apostrophe still
                ' forms a valid SQL string literal.
                SRC = conset.SKDATA("SELECT PurchaseCode,PurTaxCode,PurReturnCode,PurRetTaxCode,SalReturnCode,SalRetTaxCode FROM .dbo.Category with (nolock) where Categorycode='" & Replace(Trim(Category), "'", "''") & "'", MainCon)
                If SRC.Read Then
                    ' The transaction type is the trimmed text after the backtick, for example
                    ' "Purchase`PU" gives "PU". PU and any unlisted type use the purchase codes,
                    ' PR uses the purchase-return codes, and SA uses the sales-return codes.
                    If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PU" Then
                        If Not SRC("PurchaseCode") Is DBNull.Value Then PurchKey = SRC("PurchaseCode")
                        If Not SRC("PurTaxCode") Is DBNull.Value Then TaxKey = SRC("PurTaxCode")
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PR" Then
                        If Not SRC("PurReturnCode") Is DBNull.Value Then PurchKey = SRC("PurReturnCode")
                        If Not SRC("PurRetTaxCode") Is DBNull.Value Then TaxKey = SRC("PurRetTaxCode")
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "SA" Then
                        If Not SRC("SalReturnCode") Is DBNull.Value Then PurchKey = Val(SRC("SalReturnCode") & "")
                        If Not SRC("SalRetTaxCode") Is DBNull.Value Then TaxKey = Val(SRC("SalRetTaxCode") & "")
                    Else
                        If Not SRC("PurchaseCode") Is DBNull.Value Then PurchKey = SRC("PurchaseCode")
                        If Not SRC("PurTaxCode") Is DBNull.Value Then TaxKey = SRC("PurTaxCode")
                    End If
                End If
            End If
            ' The line is accepted only when the posting code parses to a non-zero number. A
            ' blank, missing or non-numeric code such as "ABC" gives 0, so the handler leaves
            ' before either list is touched and nothing is half-added.
            If Val(PurchKey) = 0 Then MsgBox("Please Purchase Code Create and Fix This Category " & Trim(Category)) : Exit Sub
            ' The item text is a running serial, so with 3 rows already in the list the new row
            ' shows 4.
            mylist.Items.Add((mylist.Items.Count + 1))
            If IntLineSet > 0 Then StoneLine = IntLineSet Else StoneLine = StoneLine + 1 : StoneLineR = StoneLine
            ' The number passed to SubItems.Add is only the starting text, and the assignment
            ' replaces it at once. Index 0 is the item text, so each new sub-item lands at the
            ' argument plus one. Column positions are fixed only by the order of these Add calls,
            ' so inserting or removing one shifts every later column.
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(0).Text = Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1))
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(1).Text = Val(Mid(CmbSubProduct.Text, InStr(CmbSubProduct.Text, "`") + 1))
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(2).Text = Val(TxtPieces.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(3).Text = Val(TxtWeight.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(4).Text = Val(TxtPurity.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(5).Text = Val(TxtPureWeight.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(6).Text = Val(TxtRate.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(7).Text = Val(TxtAmount.Text)
            ' The making-charge field is kept twice: as trimmed raw text here and as its Val
            ' number at sub-item 18.
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(8).Text = Trim(TxtMc.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(9).Text = Trim(TxtOthers.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(10).Text = UCase(Trim(Category))
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(11).Text = UCase(Trim(PurchKey))
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(12).Text = UCase(Trim(TaxKey))
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(13).Text = Val(TxtTax.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(14).Text = Val(TxtTotal.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(15).Text = Val(TxtWastage.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(16).Text = Val(TxtLessWt.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(17).Text = Val(TxtNetWt.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(18).Text = Val(TxtMc.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(19).Text = Val(TxtHallMark.Text)
            ' This column carries the line number that links the row to the stone rows copied
            ' below.
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(20).Text = StoneLine
            ' The transaction type code is stored in two columns, here and at 42.
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(21).Text = Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1))
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(22).Text = Val(TxtMCfix.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(23).Text = Val(TxtMCgm.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(24).Text = Val(TxtMCpcs.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(25).Text = Val(TxtMCper.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(26).Text = Val(TxtHMfix.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(27).Text = Val(TxtHMgm.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(28).Text = Val(TxtHMpcs.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(29).Text = Val(TxtHMper.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(30).Text = Val(TxtWasFix.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(31).Text = Val(TxtWasgm.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(32).Text = Val(TxtWasPcs.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(33).Text = Val(TxtWasPer.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(34).Text = Val(TxtTotStWt.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(35).Text = Val(TxtTotDiaWt.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(36).Text = Val(TxtTotStAmt.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(37).Text = Val(TxtTotDiaAmt.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(38).Text = Val(TxtTaxPer.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(39).Text = metal
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(40).Text = Val(TxtStnTax.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(41).Text = Val(TxtDiaTax.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(42).Text = Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1))
            ' A constant marker that this row was entered through this handler.
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(43).Text = "R"
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(44).Text = Val(TxtTotDiaWtTot.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(45).Text = Val(TxtTotDiaWtCt.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(46).Text = Val(TxtTotDiaWtGm.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(47).Text = Val(TxtTotStWtTot.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(48).Text = Val(TxtTotStWtCt.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(49).Text = Val(TxtTotStWtGm.Text)

            mylist.Items(mylist.Items.Count - 1).SubItems.Add(50).Text = Trim(TxtOthRemarks.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(51).Text = Trim(TxtRemarks.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(52).Text = Val(TxtThreadWt.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(53).Text = Val(TxtTotStnPcs.Text) 'STONES
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(54).Text = Val(TxtTotDiaPcs.Text) 'DIAMOND
            ' Purity, discount percent and the amount at 59 are written as placeholders so that
            ' the later columns keep their positions.
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(55).Text = "" 'PURITY
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(56).Text = "" 'DISCPER
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(57).Text = Val(TxtPurit.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(58).Text = Trim(itemtypecode)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(59).Text = 0 'PETAMT
            ' Formatting after Val fixes the text precision: an alloy entry of "1.5" is stored as
            ' "1.500", TCS and TDS percents use three decimals and their amounts use two.
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(60).Text = Format(Val(TxtAlloy.Text), "0.000") 'alloy
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(61).Text = Trim(TxtTagNo.Text)
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(62).Text = Format(Val(TxtTcsPer.Text), "0.000")
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(63).Text = Format(Val(TxtTcs.Text), "0.00")
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(64).Text = Format(Val(TxtTdsPer.Text), "0.000")
            mylist.Items(mylist.Items.Count - 1).SubItems.Add(65).Text = Format(Val(TxtTds.Text), "0.00")
            ' This clears only the local reference; LstAdd and the new row are unaffected.
            mylist = Nothing
            Dim i As Integer = 0
            Dim myStones As ListView = LstStone
            ' Every row in LstSt is copied, so an empty LstSt adds no stones. Each source row must
            ' hold at least 63 sub-items (indices 0 to 62), or the indexing below throws.
            For i = 0 To LstSt.Items.Count - 1
                ' The copied row gets its own serial in LstStone; the source item text is not
                ' carried over.
                myStones.Items.Add((myStones.Items.Count + 1))
                ' Because of the index shift, source sub-item j lands at index j in the copy, so
                ' the columns line up one to one.
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(0).Text = Trim(LstSt.Items(i).SubItems(1).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(1).Text = Trim(LstSt.Items(i).SubItems(2).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(2).Text = Trim(LstSt.Items(i).SubItems(3).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(3).Text = Trim(LstSt.Items(i).SubItems(4).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(4).Text = Trim(LstSt.Items(i).SubItems(5).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(5).Text = Trim(LstSt.Items(i).SubItems(6).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(6).Text = Trim(LstSt.Items(i).SubItems(7).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(7).Text = Trim(LstSt.Items(i).SubItems(8).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(8).Text = Trim(LstSt.Items(i).SubItems(9).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(9).Text = Trim(LstSt.Items(i).SubItems(10).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(10).Text = Trim(LstSt.Items(i).SubItems(11).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(11).Text = Trim(LstSt.Items(i).SubItems(12).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(12).Text = Trim(LstSt.Items(i).SubItems(13).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(13).Text = Trim(LstSt.Items(i).SubItems(14).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(14).Text = Trim(LstSt.Items(i).SubItems(15).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(15).Text = Trim(LstSt.Items(i).SubItems(16).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(16).Text = Trim(LstSt.Items(i).SubItems(17).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(17).Text = Trim(LstSt.Items(i).SubItems(18).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(18).Text = Trim(LstSt.Items(i).SubItems(19).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(19).Text = Trim(LstSt.Items(i).SubItems(20).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(20).Text = StoneLine
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(21).Text = Trim(LstSt.Items(i).SubItems(22).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(22).Text = Trim(LstSt.Items(i).SubItems(23).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(23).Text = Trim(LstSt.Items(i).SubItems(24).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(24).Text = Trim(LstSt.Items(i).SubItems(25).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(25).Text = Trim(LstSt.Items(i).SubItems(26).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(26).Text = Trim(LstSt.Items(i).SubItems(27).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(27).Text = Trim(LstSt.Items(i).SubItems(28).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(28).Text = Trim(LstSt.Items(i).SubItems(29).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(29).Text = Trim(LstSt.Items(i).SubItems(30).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(30).Text = Trim(LstSt.Items(i).SubItems(31).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(31).Text = Trim(LstSt.Items(i).SubItems(32).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(32).Text = Trim(LstSt.Items(i).SubItems(33).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(33).Text = Trim(LstSt.Items(i).SubItems(34).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(34).Text = Trim(LstSt.Items(i).SubItems(35).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(35).Text = Trim(LstSt.Items(i).SubItems(36).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(36).Text = Trim(LstSt.Items(i).SubItems(37).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(37).Text = Trim(LstSt.Items(i).SubItems(38).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(38).Text = Trim(LstSt.Items(i).SubItems(39).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(39).Text = Trim(LstSt.Items(i).SubItems(40).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(40).Text = Trim(LstSt.Items(i).SubItems(41).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(41).Text = Trim(LstSt.Items(i).SubItems(42).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(42).Text = Trim(LstSt.Items(i).SubItems(43).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(43).Text = Trim(LstSt.Items(i).SubItems(44).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(44).Text = Trim(LstSt.Items(i).SubItems(45).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(45).Text = Trim(LstSt.Items(i).SubItems(46).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(46).Text = Trim(LstSt.Items(i).SubItems(47).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(47).Text = Trim(LstSt.Items(i).SubItems(48).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(48).Text = Trim(LstSt.Items(i).SubItems(49).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(49).Text = Trim(LstSt.Items(i).SubItems(50).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(50).Text = Trim(LstSt.Items(i).SubItems(51).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(51).Text = Trim(LstSt.Items(i).SubItems(52).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(52).Text = Trim(LstSt.Items(i).SubItems(53).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(53).Text = Trim(LstSt.Items(i).SubItems(54).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(54).Text = Trim(LstSt.Items(i).SubItems(55).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(55).Text = Trim(LstSt.Items(i).SubItems(56).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(56).Text = Trim(LstSt.Items(i).SubItems(57).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(57).Text = Trim(LstSt.Items(i).SubItems(58).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(58).Text = Trim(LstSt.Items(i).SubItems(59).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(59).Text = Trim(LstSt.Items(i).SubItems(60).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(60).Text = Trim(LstSt.Items(i).SubItems(61).Text)
                myStones.Items(myStones.Items.Count - 1).SubItems.Add(61).Text = Trim(LstSt.Items(i).SubItems(62).Text)
            Next
            ' Resetting the override makes the next Enter append with a fresh number unless
            ' IntLineSet is set again.
            IntLineSet = 0
            StoneLine = StoneLineR
            cls()
            Calc()
            ' Moves the cursor back to the tag number field, ready for the next line.
            TxtTagNo.Focus()
            myStones = Nothing
        End If
    End Sub

End Class
