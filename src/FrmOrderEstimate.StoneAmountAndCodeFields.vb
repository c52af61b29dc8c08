' Turns the stone details typed on the estimate form into a new row of the LstSt list view when
' Enter is pressed in the stone amount box. The handler gathers the product, sub-product, stone,
' size and tag combos, the piece, weight, rate, amount and tax boxes, several columns of the
' current MsfSA row, and form-level values such as SalesCode, STaxCode, CounterCode, Certificate
' and PC. It queries the database through SKDATA on MainCon for the stone product's metal,
' category and tax rate, then derives the taxed amount and the weight columns. STax is form-level
' state left holding this row's tax, and focus returns to CboStProcode for the next stone.
Imports System.Data.SqlClient
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

#Region "DECLARATION & SQLGRID"
#End Region

#Region "Stones Leave Event"
    ''' <summary>
    ''' Only Enter does anything here, and each press appends exactly one row without touching
    ''' earlier ones, so pressing Enter twice adds the same stone twice. The row's own text is its
    ''' 1-based serial taken before the add, so the fourth row reads 4.
    ''' </summary>
    Private Sub TxtStAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            With LstSt
                .Visible = True
                STax = 0
                .Items.Add((.Items.Count + 1))
                ' The number passed to SubItems.Add is only initial text that .Text replaces at
                ' once; each Add appends at the next index, and index 0 is the item's own text, so
                ' Add(0) lands at index 1. This column holds the uppercased value of column 78 of
                ' the current MsfSA row.
                .Items(.Items.Count - 1).SubItems.Add(0).Text = UCase(Trim(MsfSA(MsfSA.Row, 78) & ""))
                ' Gets "H" only when that MsfSA column 78 value is blank, otherwise stays empty.
                .Items(.Items.Count - 1).SubItems.Add(1).Text = IIf(UCase(Trim(MsfSA(MsfSA.Row, 78) & "")) = "", "H", "")
                ' These empty placeholders, up to Add(17) at index 18, must exist before the code
                ' below writes SubItems(3) through SubItems(18) by index; writing a missing index
                ' would throw.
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

                ' Combo entries carry a numeric code after a backtick: "RING`12" gives InStr 5,
                ' Mid from 6, Val 12. With no backtick InStr is 0, so Val reads the whole text and
                ' yields 0 unless it starts with a number.
                .Items(.Items.Count - 1).SubItems(3).Text = Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))
                .Items(.Items.Count - 1).SubItems(4).Text = Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))
                ' Pieces are shown with no decimals, weight with three, rate and pre-tax amount
                ' with two; SubItems(8) is the base for the taxed amount below.
                .Items(.Items.Count - 1).SubItems(5).Text = Format(Val(TxtStPcs.Text), "0")
                .Items(.Items.Count - 1).SubItems(6).Text = Format(Val(TxtStWt.Text), "0.000")
                .Items(.Items.Count - 1).SubItems(7).Text = Format(Val(TxtStRate.Text), "0.00")
                .Items(.Items.Count - 1).SubItems(8).Text = Format(Val(TxtStAmtWOTax.Text), "0.00")
                .Items(.Items.Count - 1).SubItems(9).Text = Trim(CboStProcode.Text)
                .Items(.Items.Count - 1).SubItems(10).Text = Trim(CboStSubcode.Text)
                ' Only the first letter of CboPCW is kept, uppercased; the same letter later
                ' chooses how the weight columns are filled.
                .Items(.Items.Count - 1).SubItems(12).Text = Mid(UCase(Trim(CboPCW.Text)), 1, 1)
                .Items(.Items.Count - 1).SubItems(13).Text = Val(MsfSA(MsfSA.Row, 76) & "")
                Dim strsql As String
                Dim rass As SqlDataReader
                strsql = ""
                ' For PURCHASE and EXCHANGE the product's metal is probed in the fixed order G, S,
                ' P, D, T with one query each, and the first match selects a fixed category row
                ' instead of the product's own.
                If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
                    strsql = "Select * from Product where METAL='G' and Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)) & ""
                    rass = SKDATA(strsql, MainCon)
                    If rass.Read Then
                        ' For a product whose Metal is 'G', the final query takes Category, Tax
                        ' and PTax from the Category row coded GWOUT and still returns the
                        ' product's Metal; the S, P, D and T branches below do the same with their
                        ' own codes.
                        strsql = "Select (select top 1 Categorycode From Category where Categorycode='GWOUT') Category," & _
                                 "(select top 1 Tax From Category where Categorycode='GWOUT') Tax1," & _
                                 "(select top 1 PTax From Category where Categorycode='GWOUT') PTax," & _
                                 "P.Metal from Product P " & _
                                 "where Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)) & " "
                    Else
                        strsql = "Select * from Product where METAL='S' and Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)) & ""
                        rass = SKDATA(strsql, MainCon)
                        If rass.Read Then
                            strsql = "Select (select top 1 Categorycode From Category where Categorycode='SWOUT') Category," & _
                                     "(select top 1 Tax From Category where Categorycode='SWOUT') Tax1," & _
                                     "(select top 1 PTax From Category where Categorycode='SWOUT') PTax," & _
                                     "P.Metal from Product P " & _
                                     "where Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)) & " "
                        Else
                            strsql = "Select * from Product where METAL='P' and Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)) & ""
                            rass = SKDATA(strsql, MainCon)
                            If rass.Read Then
                                strsql = "Select (select top 1 Categorycode From Category where Categorycode='PWOUT') Category," & _
                                      "(select top 1 Tax From Category where Categorycode='PWOUT') Tax1," & _
                                      "(select top 1 PTax From Category where Categorycode='PWOUT') PTax," & _
                                      "P.Metal from Product P " & _
                                      "where Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)) & " "
                            Else
                                strsql = "Select * from Product where METAL='D' and Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)) & ""
                                rass = SKDATA(strsql, MainCon)
                                If rass.Read Then
                                    strsql = "Select (select top 1 Categorycode From Category where Categorycode='DWOUT') Category," & _
                                             "(select top 1 Tax From Category where Categorycode='DWOUT') Tax1," & _
                                             "(select top 1 PTax From Category where Categorycode='DWOUT') PTax," & _
                                             "P.Metal from Product P " & _
                                             "where Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)) & " "
                                Else
                                    strsql = "Select * from Product where METAL='T' and Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)) & ""
                                    rass = SKDATA(strsql, MainCon)
                                    If rass.Read Then
                                        strsql = "Select (select top 1 Categorycode From Category where Categorycode='TWOUT') Category," & _
                                              " (select top 1 Tax From Category where Categorycode='TWOUT') Tax1," & _
                                              "(select top 1 PTax From Category where Categorycode='TWOUT') PTax," & _
                                              "P.Metal from Product P " & _
                                              "where Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)) & " "
                                    Else
                                        ' Reached when the code matches none of the five metals;
                                        ' tax and category then come from the product's own
                                        ' category through the join.
                                        strsql = "Select C.Tax Tax1,C.PTax,C.Category,P.Metal from Product P " & _
                                                 "inner join Category C on C.CategoryCode=P.Category " & _
                                                 "where Procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)) & " "
                                    End If
                                End If
                            End If
                        End If
                    End If
                Else
                    ' Any other transaction type skips the metal probing and always uses the
                    ' product's own category, returning Tax as Tax1 and its PTax.
                    strsql = "select C.Tax Tax1,C.PTax,* from Product P " & _
                             "inner join Category C on C.CategoryCode=P.Category " & _
                             "Where procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)) & ""
                End If
                ' The last query built above drives every lookup below. HasRow is False when no
                ' product has this code or, on the join queries, when its category has no Category
                ' record.
                rass = SKDATA(strsql, MainCon)
                Dim HasRow As Boolean = rass.Read
                If HasRow Then
                    ' A found product with no Metal value is recorded as "T".
                    If Not rass("Metal") Is DBNull.Value Then
                        .Items(.Items.Count - 1).SubItems(14).Text = UCase(Trim(rass("Metal")))
                    Else
                        .Items(.Items.Count - 1).SubItems(14).Text = "T"
                    End If
                Else
                    ' With no row at all, the metal column falls back to the numeric code parsed
                    ' from CboStSubcode.
                    .Items(.Items.Count - 1).SubItems(14).Text = Val(Mid(CboStSubcode.Text, InStr(Trim(CboStSubcode.Text), "`") + 1))
                End If
                ' Without a row or a category value, the category column keeps the empty
                ' placeholder.
                If HasRow AndAlso Not rass("Category") Is DBNull.Value Then
                    .Items(.Items.Count - 1).SubItems(15).Text = rass("Category")
                End If
                ' A nonzero tax box sets the tax rate column, the tax amount and the final amount.
                ' Purchase and exchange use PTax and subtract the tax: amount 1000 with tax 30
                ' gives 970.00; other types use Tax1 and add it, giving 1030.00.
                If Not Val(TxtStTaxs.Text) = 0 Then
                    If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
                        If HasRow AndAlso Not rass("PTax") Is DBNull.Value Then
                            .Items(.Items.Count - 1).SubItems(16).Text = rass("PTax")
                        End If
                        STax = Format(Val(TxtStTaxs.Text), "0.00")
                        .Items(.Items.Count - 1).SubItems(17).Text = Format(Val(STax), "0.00")
                        .Items(.Items.Count - 1).SubItems(18).Text = Format(Val(.Items(.Items.Count - 1).SubItems(8).Text) - Val(.Items(.Items.Count - 1).SubItems(17).Text), "0.00")
                    Else
                        If HasRow AndAlso Not rass("Tax1") Is DBNull.Value Then
                            .Items(.Items.Count - 1).SubItems(16).Text = rass("Tax1")
                        End If
                        STax = Format(Val(TxtStTaxs.Text), "0.00")
                        .Items(.Items.Count - 1).SubItems(17).Text = Format(Val(STax), "0.00")
                        .Items(.Items.Count - 1).SubItems(18).Text = Format(Val(.Items(.Items.Count - 1).SubItems(8).Text) + Val(.Items(.Items.Count - 1).SubItems(17).Text), "0.00")
                    End If


                Else
                    ' With zero tax the rate column is 0, the tax is "0.00" and the final amount
                    ' equals the pre-tax amount in both branches.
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
                ' The next three appended columns split the weight by the PCW letter. For weight
                ' 2.5, "C" gives 0.500, 2.500, 0; "G" gives 2.500, 0, 2.500; any other letter
                ' gives 2.5, 0, 0.
                If Not Val(TxtStWt.Text) = 0 Then
                    If UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "C" Then
                        ' Add appends after index 18, so Add(18) lands at index 19, not 18, and
                        ' the argument is again only overwritten initial text.
                        .Items(.Items.Count - 1).SubItems.Add(18).Text = Format((Val(TxtStWt.Text) * 0.2), "0.000")
                        .Items(.Items.Count - 1).SubItems.Add(19).Text = Format(Val(TxtStWt.Text), "0.000")
                        .Items(.Items.Count - 1).SubItems.Add(20).Text = 0
                    ElseIf UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "G" Then
                        .Items(.Items.Count - 1).SubItems.Add(18).Text = Format(Val(TxtStWt.Text), "0.000")
                        .Items(.Items.Count - 1).SubItems.Add(19).Text = 0
                        .Items(.Items.Count - 1).SubItems.Add(20).Text = Format(Val(TxtStWt.Text), "0.000")
                    Else
                        .Items(.Items.Count - 1).SubItems.Add(18).Text = Val(TxtStWt.Text)
                        .Items(.Items.Count - 1).SubItems.Add(19).Text = 0
                        .Items(.Items.Count - 1).SubItems.Add(20).Text = 0
                    End If
                Else
                    ' A zero or non-numeric weight fills the three columns with 0 whatever the PCW
                    ' letter.
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = Val(TxtStWt.Text)
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = 0
                    .Items(.Items.Count - 1).SubItems.Add(20).Text = 0
                End If
                ' The remaining columns are appended in a fixed order: MsfSA columns 55, 58, 72
                ' and 73, the form's sales, tax and counter codes, parsed size and tag codes, the
                ' certificate text and PC. Code that reads them by index relies on this order.
                .Items(.Items.Count - 1).SubItems.Add(21).Text = Trim(MsfSA(MsfSA.Row, 55) & "")
                .Items(.Items.Count - 1).SubItems.Add(22).Text = SalesCode
                .Items(.Items.Count - 1).SubItems.Add(23).Text = STaxCode
                .Items(.Items.Count - 1).SubItems.Add(24).Text = CounterCode
                ' Size, stone size and tag type use the same backtick parsing as above, giving 0
                ' when no number follows.
                .Items(.Items.Count - 1).SubItems.Add(25).Text = Val(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))
                .Items(.Items.Count - 1).SubItems.Add(26).Text = Val(Mid(CboStSize.Text, InStr(Trim(CboStSize.Text), "`") + 1))
                .Items(.Items.Count - 1).SubItems.Add(27).Text = Val(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))
                .Items(.Items.Count - 1).SubItems.Add(28).Text = 0
                .Items(.Items.Count - 1).SubItems.Add(29).Text = Trim(MsfSA(MsfSA.Row, 58) & "")
                .Items(.Items.Count - 1).SubItems.Add(30).Text = ""
                .Items(.Items.Count - 1).SubItems.Add(31).Text = Val(Trim(MsfSA(MsfSA.Row, 72) & ""))
                .Items(.Items.Count - 1).SubItems.Add(32).Text = Val(UCase(Trim(MsfSA(MsfSA.Row, 73) & "")))
                .Items(.Items.Count - 1).SubItems.Add(33).Text = UCase(Trim(Certificate))
                .Items(.Items.Count - 1).SubItems.Add(34).Text = PC
            End With
            ' Moving focus back to the stone product combo starts the entry of the next stone.
            CboStProcode.Focus()
        Else
            ' Every other key is marked handled and adds no row.
            e.Handled = True
        End If
    End Sub

#End Region

#Region "Stones  Leave"
    ''' <summary>
    ''' Both leave handlers pass the control that lost focus to BackColorSk with 0.
    ''' </summary>
    Private Sub CboStSubcode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStSubcode.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboPCW_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCW.Leave
        BackColorSk(sender, 0)
    End Sub
#End Region

End Class
