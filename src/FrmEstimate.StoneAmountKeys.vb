' Turns the stone entry fields of the estimate form into a new row of the LstSt list when Enter is
' pressed in TxtStAmt. The handler copies product, piece, weight, rate and amount values from
' combo and text boxes into a fixed sequence of subitems, along with several columns of the
' current MsfSA grid row and some form-level codes. It queries the Product and Category tables
' through SKDATA on MainCon to fill the metal, category and tax columns. For purchases and
' exchanges it picks a fixed metal-specific category. Tax from TxtStTaxs is then subtracted from
' the amount for purchases and exchanges and added for other types, and the tax is kept in the
' shared STax field.
Imports System.Data.SqlClient
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only on Enter, and each press appends exactly one row. Blank fields still give a row,
    ''' with its numeric columns reading 0, 0.000 or 0.00, because Val of empty text is 0.
    ''' </summary>
    Private Sub TxtStAmt_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtStAmt.KeyDown

        If e.KeyCode = Keys.Enter Then
            With LstSt
                .Visible = True
                Dim DtTemp As SqlDataReader
                ' STax is reset so it never carries the previous row's tax; every tax branch below
                ' sets it again for this row.
                STax = 0
                ' The item text is a serial number one past the current row count, e.g. "3" when
                ' two rows already exist. Every later .Items(.Items.Count - 1) refers to this new
                ' last row.
                .Items.Add(.Items.Count + 1)
                ' Each SubItems.Add appends a subitem and returns it; the number passed is only
                ' its initial text and is overwritten at once. The subitem lands at an index one
                ' higher than that number because index 0 is the item's own text, so Add(0)
                ' creates SubItems(1) and Add(17) below creates SubItems(18).
                .Items(.Items.Count - 1).SubItems.Add(0).Text = UCase(Trim(MsfSA.Item(MsfSA.Row, 78) & ""))
                ' SubItems(2) gets "H" exactly when column 78 of the current MsfSA row is blank,
                ' and is empty otherwise.
                .Items(.Items.Count - 1).SubItems.Add(1).Text = IIf(UCase(Trim(MsfSA.Item(MsfSA.Row, 78) & "")) = "", "H", "")
                ' Slots 3 to 18 are created empty here so the indexed assignments below have
                ' targets; slot 11 is not filled later.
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
                ' Combo text carries its code after a backtick. For "RING`12", InStr gives 5, Mid
                ' starts at 6 and Val yields 12. With no backtick InStr is 0, Mid returns the
                ' whole text, and Val gives 0 unless the text starts with digits.
                .Items(.Items.Count - 1).SubItems(3).Text = Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))      'Item ProCode
                .Items(.Items.Count - 1).SubItems(4).Text = Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))      'Item SubProCode
                ' Pieces, weight, rate and amount pass through Val and Format, so non-numeric
                ' input becomes 0, 0.000 or 0.00.
                .Items(.Items.Count - 1).SubItems(5).Text = Format(Val(TxtStPcs.Text), "0")                  'Itempcs
                .Items(.Items.Count - 1).SubItems(6).Text = Format(Val(TxtStWt.Text), "0.000")                   'Itemweight
                .Items(.Items.Count - 1).SubItems(7).Text = Format(Val(TxtStRate.Text), "0.00")               ' Itemrate
                .Items(.Items.Count - 1).SubItems(8).Text = Format(Val(TxtStAmtWOTax.Text), "0.00")         ' Itemamount

                .Items(.Items.Count - 1).SubItems(9).Text = Trim(CboStProcode.Text)               ' nett category
                .Items(.Items.Count - 1).SubItems(10).Text = Trim(CboStSubcode.Text)             ' Item subcategory
                ' Only the first letter of CboPCW is kept; the same letter later decides how the
                ' weight columns are split.
                .Items(.Items.Count - 1).SubItems(12).Text = Mid(UCase(Trim(CboPCW.Text)), 1, 1)          ' Without make
                .Items(.Items.Count - 1).SubItems(13).Text = Val(MsfSA.Item(MsfSA.Row, 76) & "")          ' Next Item Code
                Dim Str As String = ""
                ' For purchases and exchanges the product is probed for metal G, then S, P, D and
                ' T. The first hit selects that metal's fixed category code with its Tax and PTax,
                ' while P.Metal still comes from the product. A product matching none of them
                ' falls back to its own category, as every other transaction type does.
                If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
                    ' Each probe only checks whether a row exists; none of its columns are read.
                    Str = "Select * from Product with (nolock) where METAL='G' and Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))
                    DtTemp = SKDATA(Str, MainCon)
                    If DtTemp.Read Then
                        Str = "Select (select top 1 Categorycode From Category with (nolock) where Categorycode='GWOUT') Category,(select top 1 Tax From Category with (nolock) where Categorycode='GWOUT') Tax1,(select top 1 PTax From Category with (nolock) where Categorycode='GWOUT') PTax,P.Metal from Product P where Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)) & " "
                    Else
                        Str = "Select * from Product with (nolock) where METAL='S' and Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))
                        DtTemp = SKDATA(Str, MainCon)
                        If DtTemp.Read Then
                            Str = "Select (select top 1 Categorycode From Category with (nolock) where Categorycode='SWOUT') Category,(select top 1 Tax From Category with (nolock) where Categorycode='SWOUT') Tax1,(select top 1 PTax From Category with (nolock) where Categorycode='SWOUT') PTax,P.Metal from Product P where Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)) & " "
                        Else
                            Str = "Select * from Product with (nolock) where METAL='P' and Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))
                            DtTemp = SKDATA(Str, MainCon)
                            If DtTemp.Read Then
                                Str = "Select (select top 1 Categorycode From Category with (nolock) where Categorycode='PWOUT') Category,(select top 1 Tax From Category with (nolock) where Categorycode='PWOUT') Tax1,(select top 1 PTax From Category with (nolock) where Categorycode='PWOUT') PTax,P.Metal from Product P where Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)) & " "
                            Else
                                Str = "Select * from Product with (nolock) where METAL='D' and Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))
                                DtTemp = SKDATA(Str, MainCon)
                                If DtTemp.Read Then
                                    Str = "Select (select top 1 Categorycode From Category with (nolock) where Categorycode='DWOUT') Category,(select top 1 Tax From Category with (nolock) where Categorycode='DWOUT') Tax1,(select top 1 PTax From Category with (nolock) where Categorycode='DWOUT') PTax,P.Metal from Product P where Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)) & " "
                                Else
                                    Str = "Select * from Product with (nolock) where METAL='T' and Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))
                                    DtTemp = SKDATA(Str, MainCon)
                                    If DtTemp.Read Then
                                        Str = "Select (select top 1 Categorycode From Category with (nolock) where Categorycode='TWOUT') Category, (select top 1 Tax From Category with (nolock) where Categorycode='TWOUT') Tax1,(select top 1 PTax From Category with (nolock) where Categorycode='TWOUT') PTax,P.Metal from Product P where Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)) & " "
                                    Else
                                        ' The fallback joins Product to its own Category row, so a
                                        ' product without a matching category yields no row.
                                        Str = "Select C.Tax Tax1,C.PTax,C.Category,P.Metal from Product P with (nolock) inner join Category C with (nolock) on C.CategoryCode=P.Category where Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)) & " "
                                    End If
                                End If
                            End If
                        End If
                    End If
                Else
                    ' Non-purchase types always use the product's own category; the * adds every
                    ' Product and Category column, including Metal and Category.
                    Str = "select C.Tax Tax1,C.PTax,* from Product P with (nolock) inner join Category C with (nolock) on C.CategoryCode=P.Category Where procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))
                End If
                ' The query chosen above is run here, and the Read below positions the reader that
                ' supplies the metal, category and tax columns.
                DtTemp = SKDATA(Str, MainCon)

                ' Column 14 holds the metal letter, and a null Metal becomes "T". When no row is
                ' found, the numeric code after the backtick in CboStSubcode is stored instead.
                If DtTemp.Read Then
                    If Not DtTemp.Item("Metal") Is DBNull.Value Then
                        .Items(.Items.Count - 1).SubItems(14).Text = UCase(Trim(DtTemp.Item("Metal")))           'METAL
                    Else
                        .Items(.Items.Count - 1).SubItems(14).Text = "T"
                    End If

                Else
                    .Items(.Items.Count - 1).SubItems(14).Text = Val(Mid(CboStSubcode.Text, InStr(Trim(CboStSubcode.Text), "`") + 1))      'PUR,WOUT
                End If
                ' The category is written only when a row was found and the column is not null;
                ' otherwise the column stays blank.
                If DtTemp.HasRows AndAlso Not DtTemp.Item("Category") Is DBNull.Value Then
                    .Items(.Items.Count - 1).SubItems(15).Text = DtTemp.Item("Category")     ' category
                End If

                ' A nonzero typed tax is stored to two places in column 17, and column 18 becomes
                ' the amount after tax. The tax is subtracted for purchases and exchanges and
                ' added otherwise: with amount 1000.00 and tax 30, a sale row shows 1030.00 and a
                ' purchase row 970.00. Column 16 takes the category's PTax or Tax1 value when one
                ' is present.
                If Not Val(TxtStTaxs.Text) = 0 Then
                    If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
                        If DtTemp.HasRows AndAlso Not DtTemp.Item("PTax") Is DBNull.Value Then
                            .Items(.Items.Count - 1).SubItems(16).Text = DtTemp.Item("PTax")
                        End If
                        STax = Format(Val(TxtStTaxs.Text), "0.00")
                        .Items(.Items.Count - 1).SubItems(17).Text = Format(Val(STax), "0.00")
                        .Items(.Items.Count - 1).SubItems(18).Text = Format(Val(.Items(.Items.Count - 1).SubItems(8).Text) - Val(.Items(.Items.Count - 1).SubItems(17).Text), "0.00")
                    Else
                        If DtTemp.HasRows AndAlso Not DtTemp.Item("Tax1") Is DBNull.Value Then
                            .Items(.Items.Count - 1).SubItems(16).Text = DtTemp.Item("Tax1")
                        End If
                        STax = Format(Val(TxtStTaxs.Text), "0.00")
                        .Items(.Items.Count - 1).SubItems(17).Text = Format(Val(STax), "0.00")
                        .Items(.Items.Count - 1).SubItems(18).Text = Format(Val(.Items(.Items.Count - 1).SubItems(8).Text) + Val(.Items(.Items.Count - 1).SubItems(17).Text), "0.00")
                    End If
                Else
                    ' With zero tax, column 16 is forced to 0 and column 18 equals the amount,
                    ' keeping the same layout as the taxed case.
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
                ' Three more subitems are appended here, taking indices 19 to 21, for gross, net
                ' and without-make weight. With letter C the gross weight is the weight times 0.2,
                ' so 5.000 gives 1.000 gross and 5.000 net. With G the whole weight goes to both
                ' gross and without-make. Any other letter keeps the raw Val in gross and zeros
                ' elsewhere, and a zero weight gives 0 in all three.
                If Not Val(TxtStWt.Text) = 0 Then           ' With Make
                    If UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "C" Then
                        .Items(.Items.Count - 1).SubItems.Add(18).Text = Format(Val(TxtStWt.Text) * 0.2, "0.000")      ' gross wt
                        .Items(.Items.Count - 1).SubItems.Add(19).Text = Format(Val(TxtStWt.Text), "0.000")   ' net wt
                        .Items(.Items.Count - 1).SubItems.Add(20).Text = 0  ' without make
                    ElseIf UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "G" Then
                        .Items(.Items.Count - 1).SubItems.Add(18).Text = Format(Val(TxtStWt.Text), "0.000")  ' gross wt
                        .Items(.Items.Count - 1).SubItems.Add(19).Text = 0                                      ' net wt
                        .Items(.Items.Count - 1).SubItems.Add(20).Text = Format(Val(TxtStWt.Text), "0.000") ' without make
                    Else
                        ' Unlike the C and G branches, gross weight is not formatted here, so 5.5
                        ' stays "5.5" rather than "5.500".
                        .Items(.Items.Count - 1).SubItems.Add(18).Text = Val(TxtStWt.Text)  ' gross wt
                        .Items(.Items.Count - 1).SubItems.Add(19).Text = 0                                      ' net wt
                        .Items(.Items.Count - 1).SubItems.Add(20).Text = 0  ' without make
                    End If
                Else
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = Val(TxtStWt.Text)  ' gross wt
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = 0     ' net wt
                    .Items(.Items.Count - 1).SubItems.Add(20).Text = 0  ' without make
                End If
                ' The remaining subitems are appended in order at indices 22 to 35, so any code
                ' reading this list by index depends on this exact order. SalesCode, STaxCode,
                ' CounterCode, Certificate and PC are taken from form state as it stands when
                ' Enter is pressed.
                .Items(.Items.Count - 1).SubItems.Add(21).Text = Trim(MsfSA.Item(MsfSA.Row, 55) & "") ' unicodeday
                .Items(.Items.Count - 1).SubItems.Add(22).Text = SalesCode  'sales code
                .Items(.Items.Count - 1).SubItems.Add(23).Text = STaxCode  'category code
                .Items(.Items.Count - 1).SubItems.Add(24).Text = CounterCode  'counter code
                ' Size from, size to and tag type use the same backtick parsing as the product
                ' codes.
                .Items(.Items.Count - 1).SubItems.Add(25).Text = Val(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))  'size from
                .Items(.Items.Count - 1).SubItems.Add(26).Text = Val(Mid(CboStSize.Text, InStr(Trim(CboStSize.Text), "`") + 1))  'size to
                .Items(.Items.Count - 1).SubItems.Add(27).Text = Val(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))  'tagtype
                ' Rows added here always have tag number 0 and an empty lot number.
                .Items(.Items.Count - 1).SubItems.Add(28).Text = 0  'tagno

                .Items(.Items.Count - 1).SubItems.Add(29).Text = Trim(MsfSA.Item(MsfSA.Row, 58) & "")  'lottype1
                .Items(.Items.Count - 1).SubItems.Add(30).Text = ""  'lotno
                ' Entry id and AckNo come from grid columns 72 and 73 through Val, so non-numeric
                ' text becomes 0.
                .Items(.Items.Count - 1).SubItems.Add(31).Text = Val(Trim(MsfSA.Item(MsfSA.Row, 72) & ""))  'entryid
                .Items(.Items.Count - 1).SubItems.Add(32).Text = Val(UCase(Trim(MsfSA.Item(MsfSA.Row, 73) & "")))  'AckNo
                .Items(.Items.Count - 1).SubItems.Add(33).Text = UCase(Trim(Certificate))  'Certifiacte
                .Items(.Items.Count - 1).SubItems.Add(34).Text = PC   'PC
            End With
            ' Focus returns to the stone product combo so the next stone can be entered straight
            ' away.
            CboStProcode.Focus()
        Else
            ' Every other key is marked handled and adds no row.
            e.Handled = True
        End If
    End Sub


End Class
