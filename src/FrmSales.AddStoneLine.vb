' Adds one stone line to the LstSt list view when Enter is pressed in TxtStAmt, building it from
' the current MsfSA grid row, the stone entry boxes and combos, and form-level codes. Numeric ids
' are taken from the part of each combo text that follows a backtick. A product lookup, chosen by
' CboTransactionType, supplies the metal, category and tax rate. The tax typed in TxtStTaxs is
' subtracted from the pre-tax amount for PURCHASE or EXCHANGE and added otherwise. The weight is
' then split into extra columns by the first letter of CboPCW, and focus goes back to CboStProcode
' for the next stone.
Imports System.Data.SqlClient
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    Private Sub TxtStAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStAmt.KeyDown
        ' Only Enter commits a line; the filled-in stone boxes are read as they stand, so every
        ' row is built from whatever the boxes hold at that moment.
        If e.KeyCode = Keys.Enter Then
            With LstSt
                .Visible = True
                Dim SB As SqlDataReader, Str As String
                ' STax is form-level state; it is cleared here and then holds this line's tax
                ' amount once the handler ends.
                STax = 0
                ' The item text is a 1-based serial number, for example 3 when two lines already
                ' exist, and it occupies SubItems(0).
                .Items.Add(.Items.Count + 1)
                ' SubItems.Add returns the new subitem, and its argument is only placeholder text,
                ' so Add(0) creates index 1, Add(1) creates index 2, and so on up to Add(17),
                ' which creates index 18; later writes such as SubItems(3) or SubItems(18) use
                ' these real indexes.
                .Items(.Items.Count - 1).SubItems.Add(0).Text = UCase(Trim(MsfSA.Item(MsfSA.Row, 78) & ""))
                ' Index 2 is set to "H" only when grid column 78 is blank, so it always stays the
                ' opposite of index 1 being filled.
                .Items(.Items.Count - 1).SubItems.Add(1).Text = IIf(UCase(Trim(MsfSA.Item(MsfSA.Row, 78) & "")) = "", "H", "")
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
                ' The id is taken after the backtick: for "RING`12", InStr gives 5 and Mid from 6
                ' yields "12", so Val gives 12. With no backtick, InStr gives 0, Mid starts at 1
                ' and Val parses the whole text, which is 0 when it starts with a letter.
                .Items(.Items.Count - 1).SubItems(3).Text = Val(Mid(Trim(CboProName.Text), InStr(Trim(CboProName.Text), "`") + 1))
                .Items(.Items.Count - 1).SubItems(4).Text = Val(Mid(Trim(CboSubProName.Text), InStr(Trim(CboSubProName.Text), "`") + 1))
                .Items(.Items.Count - 1).SubItems(5).Text = Format(Val(TxtStPcs.Text), "0")
                .Items(.Items.Count - 1).SubItems(6).Text = Format(Val(TxtStWt.Text), "0.000")
                .Items(.Items.Count - 1).SubItems(7).Text = Format(Val(TxtStRate.Text), "0.00")
                .Items(.Items.Count - 1).SubItems(8).Text = Format(Val(TxtStAmtWOTax.Text), "0.00")
                .Items(.Items.Count - 1).SubItems(9).Text = Trim(CboStProcode.Text)
                .Items(.Items.Count - 1).SubItems(10).Text = Trim(CboStSubCode.Text)
                ' Only the first letter of CboPCW is kept; the same letter later decides how the
                ' weight is split.
                .Items(.Items.Count - 1).SubItems(12).Text = Mid(UCase(Trim(CboPCW.Text)), 1, 1)
                .Items(.Items.Count - 1).SubItems(13).Text = Val(MsfSA.Item(MsfSA.Row, 76) & "")
                Str = ""
                ' For PURCHASE or EXCHANGE the product's metal is probed in the order G, S, P, D,
                ' T. The first match switches the tax lookup to the fixed category GWOUT, SWOUT,
                ' PWOUT, DWOUT or TWOUT, and that query still returns the product's own Metal.
                If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
                    Str = "Select * from Product with (nolock) where METAL='G' and Procode=" & Val(Mid(Trim(CboStProcode.Text), InStr(Trim(CboStProcode.Text), "`") + 1))
                    SB = SKDATA(Str, MainCon)
                    If SB.Read Then
                        Str = "Select (select top 1 Categorycode From Category with (nolock) where Categorycode='GWOUT') Category,(select top 1 Tax From Category with (nolock) where Categorycode='GWOUT') Tax1,(select top 1 PTax From Category with (nolock) where Categorycode='GWOUT') PTax,P.Metal from Product P where Procode=" & Val(Mid(Trim(CboStProcode.Text), InStr(Trim(CboStProcode.Text), "`") + 1)) & " "
                    Else
                        Str = "Select * from Product with (nolock) where METAL='S' and Procode=" & Val(Mid(Trim(CboStProcode.Text), InStr(Trim(CboStProcode.Text), "`") + 1))
                        SB = SKDATA(Str, MainCon)
                        If SB.Read Then
                            Str = "Select (select top 1 Categorycode From Category with (nolock) where Categorycode='SWOUT') Category,(select top 1 Tax From Category with (nolock) where Categorycode='SWOUT') Tax1,(select top 1 PTax From Category with (nolock) where Categorycode='SWOUT') PTax,P.Metal from Product P where Procode=" & Val(Mid(Trim(CboStProcode.Text), InStr(Trim(CboStProcode.Text), "`") + 1)) & " "
                        Else
                            Str = "Select * from Product with (nolock) where METAL='P' and Procode=" & Val(Mid(Trim(CboStProcode.Text), InStr(Trim(CboStProcode.Text), "`") + 1))
                            SB = SKDATA(Str, MainCon)
                            If SB.Read Then
                                Str = "Select (select top 1 Categorycode From Category with (nolock) where Categorycode='PWOUT') Category,(select top 1 Tax From Category with (nolock) where Categorycode='PWOUT') Tax1,(select top 1 PTax From Category with (nolock) where Categorycode='PWOUT') PTax,P.Metal from Product P where Procode=" & Val(Mid(Trim(CboStProcode.Text), InStr(Trim(CboStProcode.Text), "`") + 1)) & " "
                            Else
                                Str = "Select * from Product with (nolock) where METAL='D' and Procode=" & Val(Mid(Trim(CboStProcode.Text), InStr(Trim(CboStProcode.Text), "`") + 1))
                                SB = SKDATA(Str, MainCon)
                                If SB.Read Then
                                    Str = "Select (select top 1 Categorycode From Category with (nolock) where Categorycode='DWOUT') Category,(select top 1 Tax From Category with (nolock) where Categorycode='DWOUT') Tax1,(select top 1 PTax From Category with (nolock) where Categorycode='DWOUT') PTax,P.Metal from Product P where Procode=" & Val(Mid(Trim(CboStProcode.Text), InStr(Trim(CboStProcode.Text), "`") + 1)) & " "
                                Else
                                    Str = "Select * from Product with (nolock) where METAL='T' and Procode=" & Val(Mid(Trim(CboStProcode.Text), InStr(Trim(CboStProcode.Text), "`") + 1))
                                    SB = SKDATA(Str, MainCon)
                                    If SB.Read Then
                                        Str = "Select (select top 1 Categorycode From Category with (nolock) where Categorycode='TWOUT') Category, (select top 1 Tax From Category with (nolock) where Categorycode='TWOUT') Tax1,(select top 1 PTax From Category with (nolock) where Categorycode='TWOUT') PTax,P.Metal from Product P where Procode=" & Val(Mid(Trim(CboStProcode.Text), InStr(Trim(CboStProcode.Text), "`") + 1)) & " "
                                    Else
                                        ' No metal probe matched, so the tax columns come from the
                                        ' product's own Category row, as for sales.
                                        Str = "Select C.Tax Tax1,C.PTax,C.Category,P.Metal from Product P with (nolock) inner join Category C with (nolock) on C.CategoryCode=P.Category where Procode=" & Val(Mid(Trim(CboStProcode.Text), InStr(Trim(CboStProcode.Text), "`") + 1)) & " "
                                    End If
                                End If
                            End If
                        End If
                    End If
                Else
                    ' Every other transaction type takes Tax1, PTax and Category from the
                    ' product's own category through the join.
                    Str = "select C.Tax Tax1,C.PTax,* from Product P with (nolock) inner join Category C with (nolock) on C.CategoryCode=P.Category Where procode=" & Val(Mid(Trim(CboStProcode.Text), InStr(Trim(CboStProcode.Text), "`") + 1))
                End If
                ' Whatever query was chosen runs once here, and its first row feeds the metal,
                ' category and tax columns below.
                SB = SKDATA(Str, MainCon)
                ' A product row puts its Metal into index 14, with "T" when it is null. With no
                ' row, index 14 instead gets the numeric id after the backtick in CboStSubCode.
                If SB.Read Then
                    If SB.Item("Metal") IsNot DBNull.Value Then
                        .Items(.Items.Count - 1).SubItems(14).Text = UCase(Trim(SB.Item("Metal")))
                    Else
                        .Items(.Items.Count - 1).SubItems(14).Text = "T"
                    End If
                Else
                    .Items(.Items.Count - 1).SubItems(14).Text = Val(Mid(Trim(CboStSubCode.Text), InStr(Trim(CboStSubCode.Text), "`") + 1))
                End If
                ' HasRows guards the Category read, because a reader with no row cannot be
                ' indexed; when it is false, index 15 keeps its empty text.
                If SB.HasRows AndAlso SB.Item("Category") IsNot DBNull.Value Then
                    .Items(.Items.Count - 1).SubItems(15).Text = (SB.Item("Category"))
                End If
                ' Val of the tax box is used as a condition, so any non-zero tax takes the taxed
                ' branch and zero or non-numeric text takes the untaxed one.
                If Val(TxtStTaxs.Text) Then
                    If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
                        ' A purchase records the category's PTax rate in index 16. The typed tax,
                        ' rounded to two decimals, goes to index 17 and is taken off the pre-tax
                        ' amount: 1000 with tax 30 gives 970.00 in index 18.
                        If SB.HasRows AndAlso SB.Item("PTax") IsNot DBNull.Value Then
                            .Items(.Items.Count - 1).SubItems(16).Text = (SB.Item("PTax"))
                        End If
                        STax = CDbl(Format(Val(TxtStTaxs.Text), "0.00"))
                        .Items(.Items.Count - 1).SubItems(17).Text = Format(Val(STax), "0.00")
                        .Items(.Items.Count - 1).SubItems(18).Text = Format(Val(.Items(.Items.Count - 1).SubItems(8).Text) - Val(.Items(.Items.Count - 1).SubItems(17).Text), "0.00")
                    Else
                        ' A sale records Tax1 as the rate, and the tax is added instead: 1000 with
                        ' tax 30 gives 1030.00 in index 18.
                        If SB.HasRows AndAlso SB.Item("Tax1") IsNot DBNull.Value Then
                            .Items(.Items.Count - 1).SubItems(16).Text = (SB.Item("Tax1"))
                        End If
                        STax = CDbl(Format(Val(TxtStTaxs.Text), "0.00"))
                        .Items(.Items.Count - 1).SubItems(17).Text = Format(Val(STax), "0.00")
                        .Items(.Items.Count - 1).SubItems(18).Text = Format(Val(.Items(.Items.Count - 1).SubItems(8).Text) + Val(.Items(.Items.Count - 1).SubItems(17).Text), "0.00")
                    End If
                Else
                    ' Without tax, the rate and the tax are 0, so index 18 equals the pre-tax
                    ' amount in both branches, formatted to two decimals.
                    If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
                        .Items(.Items.Count - 1).SubItems(16).Text = 0
                        STax = 0
                        .Items(.Items.Count - 1).SubItems(17).Text = Format(Val(STax), "0.00")
                        .Items(.Items.Count - 1).SubItems(18).Text = Format(Val(.Items(.Items.Count - 1).SubItems(8).Text) - Val(.Items(.Items.Count - 1).SubItems(17).Text), "0.00")
                    Else
                        .Items(.Items.Count - 1).SubItems(16).Text = 0
                        STax = 0
                        .Items(.Items.Count - 1).SubItems(17).Text = Format(Val(STax), "0.00")
                        .Items(.Items.Count - 1).SubItems(18).Text = Format(Val(.Items(.Items.Count - 1).SubItems(8).Text) + Val(.Items(.Items.Count - 1).SubItems(17).Text), "0.00")
                    End If
                End If
                ' From here Add(18) creates index 19, Add(19) index 20 and Add(20) index 21, and
                ' these three hold the split of the stone weight.
                If Not Val(TxtStWt.Text) = 0 Then
                    ' For a "C" unit the first column is the weight times 0.2, so 5 gives 1.000,
                    ' and the raw weight goes to the second column.
                    If UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "C" Then
                        .Items(.Items.Count - 1).SubItems.Add(18).Text = Format(Val(TxtStWt.Text) * 0.2, "0.000")
                        .Items(.Items.Count - 1).SubItems.Add(19).Text = Format(Val(TxtStWt.Text), "0.000")
                        .Items(.Items.Count - 1).SubItems.Add(20).Text = 0
                    ElseIf UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "G" Then
                        .Items(.Items.Count - 1).SubItems.Add(18).Text = Format(Val(TxtStWt.Text), "0.000")
                        .Items(.Items.Count - 1).SubItems.Add(19).Text = 0
                        .Items(.Items.Count - 1).SubItems.Add(20).Text = Format(Val(TxtStWt.Text), "0.000")
                    Else
                        ' Any other unit, or a zero weight, stores the unformatted weight in the
                        ' first column and 0 in the other two.
                        .Items(.Items.Count - 1).SubItems.Add(18).Text = Val(TxtStWt.Text)
                        .Items(.Items.Count - 1).SubItems.Add(19).Text = 0
                        .Items(.Items.Count - 1).SubItems.Add(20).Text = 0
                    End If
                Else
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = Val(TxtStWt.Text)
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(20).Text = 0
                End If
                ' The remaining columns, indexes 22 to 35, copy the grid row, the form-level codes
                ' and the size and tag-type ids parsed after the backtick; Add(28) and Add(30)
                ' only reserve slots, set to 0 and "".
                .Items(.Items.Count - 1).SubItems.Add(21).Text = Trim(MsfSA.Item(MsfSA.Row, 55) & "")
                .Items(.Items.Count - 1).SubItems.Add(22).Text = SalesCode
                .Items(.Items.Count - 1).SubItems.Add(23).Text = STaxCode
                .Items(.Items.Count - 1).SubItems.Add(24).Text = CounterCode
                .Items(.Items.Count - 1).SubItems.Add(25).Text = Val(Mid(Trim(CboSize.Text), InStr(Trim(CboSize.Text), "`") + 1))
                .Items(.Items.Count - 1).SubItems.Add(26).Text = Val(Mid(Trim(CboStSize.Text), InStr(Trim(CboStSize.Text), "`") + 1))
                .Items(.Items.Count - 1).SubItems.Add(27).Text = Val(Mid(Trim(CboTagType.Text), InStr(Trim(CboTagType.Text), "`") + 1))
                .Items(.Items.Count - 1).SubItems.Add(28).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(29).Text = Trim(MsfSA.Item(MsfSA.Row, 58) & "")
                .Items(.Items.Count - 1).SubItems.Add(30).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(31).Text = Val(Trim(MsfSA.Item(MsfSA.Row, 72) & ""))
                .Items(.Items.Count - 1).SubItems.Add(32).Text = Val(UCase(Trim(MsfSA.Item(MsfSA.Row, 73) & "")))
                .Items(.Items.Count - 1).SubItems.Add(33).Text = UCase(Trim(Certificate))
                .Items(.Items.Count - 1).SubItems.Add(34).Text = PC
            End With
            ' Focus returns to the stone product combo so the next stone can be entered.
            CboStProcode.Focus()
        Else
            ' Keys other than Enter are only flagged as handled; no line is added for them.
            e.Handled = True
        End If
    End Sub
End Class
