' On Enter in TxtStAmt, the handler appends one fully populated row to the LstSt list view and
' then recomputes the TxtWastage, TxtMc, TxtHallMark, TxtTcs, TxtTds and TxtTotal boxes. Codes are
' parsed from combo text after a backtick. The product row supplies category, metal and metal
' type, and the category row supplies two ledger codes chosen by transaction type. Every branch
' adds the same 62 subitems in a fixed order, so any code reading LstSt by column index depends on
' that order. Calc runs last, after every derived box is refreshed, and focus then moves to the
' party combo for the next entry.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the Enter key does anything; other keys pass through untouched, and each Enter appends
    ''' a new row with no check for a duplicate of an earlier one.
    ''' </summary>
    Private Sub TxtStAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStAmt.KeyDown
        Dim Str2, Str3, Str5 As String
        Dim metaltype As String
        Dim Purchase As String
        Dim rs As SqlDataReader
        Dim Lst As ListView
        Str3 = ""
        Purchase = ""
        Str2 = ""
        If e.KeyCode = Keys.Enter Then
            Lst = LstSt
            Lst.Visible = True
            ' The item's own text is a serial number taken from the current count, so the third
            ' row added to an empty list reads "3".
            Lst.Items.Add(Lst.Items.Count + 1)
            ' The number passed to Add only seeds the text, which is replaced at once, so the call
            ' order sets the column and Add(n) lands at SubItems(n+1). The code is read with Val
            ' from the text after the first backtick: "Ring`12" gives 12. With no backtick InStr
            ' returns 0, Mid starts at 1, and a text that does not begin with a digit gives 0.
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(0).Text = Val(Mid(Me.CboStProcode.Text, InStr(VB.Trim(Me.CboStProcode.Text), "`") + 1))
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(1).Text = Val(Mid(Me.CboStSubcode.Text, InStr(VB.Trim(Me.CboStSubcode.Text), "`") + 1))
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(2).Text = Format(Val(Me.TxtStPcs.Text), "0")
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(3).Text = Format(Val(Me.TxtStWt.Text), "0.000")
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(4).Text = 0
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(5).Text = Format(Val(Me.TxtStWt.Text), "0.000")
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(6).Text = Format(Val(Me.TxtStRate.Text), "0.00")
            ' The Add(7) column holds the amount net of tax, while the gross stays in Add(14): an
            ' amount of 1180 with tax 180 gives "1000.00".
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(7).Text = Format(Val(Me.TxtStAmt.Text) - Val(Me.TxtStTax.Text), "0.00")
            Str3 = ""
            Purchase = ""
            Str2 = ""
            Str5 = ""
            ' The product code is placed in the query as the number Val returns, so only a numeric
            ' value reaches the SQL. If no product row is found, the category, metal and metal
            ' type all stay empty.
            rs = conset.SKDATA("SELECT Category,metal,metaltype FROM .dbo.Product with (nolock) where Procode=" & Val(Mid(CboStProcode.Text, InStr(CboStProcode.Text, "`") + 1)), conset.MainCon)
            If rs.Read Then
                If Not rs.Item("Category") Is System.DBNull.Value Then
                    Str3 = rs.Item("Category")
                End If
                If Not rs.Item("metal") Is System.DBNull.Value Then
                    Str5 = rs.Item("metal")
                End If
                If Not rs.Item("metaltype") Is System.DBNull.Value Then
                    metaltype = rs.Item("metaltype")
                End If
            End If
            ' With a blank category the ledger lookup is skipped and both ledger codes stay empty.
            ' Single quotes are doubled so the category text fits inside the SQL literal.
            If Trim(Str3) <> "" Then
                rs = conset.SKDATA("SELECT PurchaseCode,PurTaxCode,PurReturnCode,PurRetTaxCode,SalReturnCode,SalRetTaxCode FROM .dbo.Category with (nolock) where Categorycode='" & Replace(Trim(Str3), "'", "''") & "'", conset.MainCon)
                If rs.Read Then
                    ' The transaction code is the trimmed text after the backtick in CboTrantype.
                    ' PU and any unmatched code read the purchase columns, PR reads the
                    ' purchase-return columns, and SA reads the sales-return columns.
                    If Trim(Mid(Me.CboTrantype.Text, InStr(Me.CboTrantype.Text, "`") + 1)) = "PU" Then
                        If Not rs.Item("PurchaseCode") Is System.DBNull.Value Then
                            Purchase = rs.Item("PurchaseCode")
                        End If
                        If Not rs.Item("PurTaxCode") Is System.DBNull.Value Then
                            Str2 = rs.Item("PurTaxCode")
                        End If
                    ElseIf Trim(Mid(Me.CboTrantype.Text, InStr(Me.CboTrantype.Text, "`") + 1)) = "PR" Then
                        If Not rs.Item("PurReturnCode") Is System.DBNull.Value Then
                            Purchase = rs.Item("PurReturnCode")
                        End If
                        If Not rs.Item("PurRetTaxCode") Is System.DBNull.Value Then
                            Str2 = rs.Item("PurRetTaxCode")
                        End If
                    ElseIf Trim(Mid(Me.CboTrantype.Text, InStr(Me.CboTrantype.Text, "`") + 1)) = "SA" Then
                        If Not rs.Item("SalReturnCode") Is System.DBNull.Value Then
                            ' Only the SA branch passes its codes through Val, so "0045" is stored
                            ' as "45" and a non-numeric code becomes "0"; the other branches keep
                            ' the text as read.
                            Purchase = Val(rs.Item("SalReturnCode") & "")
                        End If
                        If Not rs.Item("SalRetTaxCode") Is System.DBNull.Value Then
                            Str2 = Val(rs.Item("SalRetTaxCode") & "")
                        End If
                    Else
                        If Not rs.Item("PurchaseCode") Is System.DBNull.Value Then
                            Purchase = rs.Item("PurchaseCode")
                        End If
                        If Not rs.Item("PurTaxCode") Is System.DBNull.Value Then
                            Str2 = rs.Item("PurTaxCode")
                        End If
                    End If
                End If
            End If
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(8).Text = 0
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(9).Text = 0
            ' The category and both ledger codes are stored trimmed and upper-cased, and they are
            ' empty when a lookup found nothing.
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(10).Text = UCase(Trim(Str3))
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(11).Text = UCase(Trim(Purchase))
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(12).Text = UCase(Trim(Str2))
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(13).Text = Val(Me.TxtStTax.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(14).Text = Val(Me.TxtStAmt.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(15).Text = 0
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(16).Text = 0
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(17).Text = Format(Val(Me.TxtStWt.Text), "0.000")
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(18).Text = 0
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(19).Text = 0
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(20).Text = 0
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(21).Text = Trim(Mid(Me.CboTrantype.Text, InStr(Me.CboTrantype.Text, "`") + 1))
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(22).Text = 0
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(23).Text = 0
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(24).Text = 0
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(25).Text = 0
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(26).Text = 0
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(27).Text = 0
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(28).Text = 0
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(29).Text = 0
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(30).Text = 0
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(31).Text = 0
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(32).Text = 0
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(33).Text = 0
            ' A metal code of "D" in any case puts weight and amount in the second column of each
            ' pair (Add(35), Add(37)) and zeros the first. Any other code does the reverse. The
            ' same split applies later at Add(40)/(41), Add(44)–(49) and Add(53)/(54).
            If UCase(Trim(Str5)) = "D" Then
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(34).Text = 0
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(35).Text = Val(Me.TxtStWt.Text)
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(36).Text = 0
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(37).Text = Val(Me.TxtStAmt.Text)
            Else
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(34).Text = Val(Me.TxtStWt.Text)
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(35).Text = 0
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(36).Text = Val(Me.TxtStAmt.Text)
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(37).Text = 0
            End If
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(38).Text = Val(Me.TxtStTaxPer.Text)
            ' Column Add(39) holds the metal code as fetched, untrimmed, or "T" when it is blank.
            If Trim(Str5) = "" Then
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(39).Text = "T"
            Else
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(39).Text = Str5
            End If
            If UCase(Trim(Str5)) = "D" Then
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(40).Text = 0
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(41).Text = Val(Me.TxtStTax.Text)
            Else
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(40).Text = Val(Me.TxtStTax.Text)
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(41).Text = 0
            End If
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(42).Text = Trim(Mid(Me.CboTrantype.Text, InStr(Me.CboTrantype.Text, "`") + 1))
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(43).Text = "R"
            ' For metal "D" the weight breakdown goes in Add(44)–(46), led by the first letter of
            ' CboPCW. "C" stores weight/5 and weight: 2.5 gives "0.500" and "2.500". "G" stores
            ' the weight in Add(44) and Add(46). Any other letter, or a zero weight, stores the
            ' raw Val weight in Add(44) without formatting.
            If UCase(Trim(Str5)) = "D" Then
                If Val(Me.TxtStWt.Text) <> 0 Then
                    If UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "C" Then
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(44).Text = Format(Val(Me.TxtStWt.Text) / 5, "0.000")
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(45).Text = Format(Val(Me.TxtStWt.Text), "0.000")
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(46).Text = 0
                    ElseIf UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "G" Then
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(44).Text = Format(Val(Me.TxtStWt.Text), "0.000")
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(45).Text = 0
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(46).Text = Format(Val(Me.TxtStWt.Text), "0.000")
                    Else
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(44).Text = Val(Me.TxtStWt.Text)
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(45).Text = 0
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(46).Text = 0
                    End If
                Else
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(44).Text = Val(Me.TxtStWt.Text)
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(45).Text = 0
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(46).Text = 0
                End If
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(47).Text = 0
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(48).Text = 0
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(49).Text = 0
            Else
                ' For other metals Add(44)–(46) are zero, and the same letter rules fill
                ' Add(47)–(49).
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(44).Text = 0
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(45).Text = 0
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(46).Text = 0
                If Val(Me.TxtStWt.Text) <> 0 Then
                    If UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "C" Then
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(47).Text = Format(Val(Me.TxtStWt.Text) / 5, "0.000")
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(48).Text = Format(Val(Me.TxtStWt.Text), "0.000")
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(49).Text = 0
                    ElseIf UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1))) = "G" Then
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(47).Text = Format(Val(Me.TxtStWt.Text), "0.000")
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(48).Text = 0
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(49).Text = Format(Val(Me.TxtStWt.Text), "0.000")
                    Else
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(47).Text = Val(Me.TxtStWt.Text)
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(48).Text = 0
                        Lst.Items(Lst.Items.Count - 1).SubItems.Add(49).Text = 0
                    End If
                Else
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(47).Text = Val(Me.TxtStWt.Text)
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(48).Text = 0
                    Lst.Items(Lst.Items.Count - 1).SubItems.Add(49).Text = 0
                End If
            End If
            ' Three columns are added empty so that the later columns keep their positions.
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(50).Text = ""
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(51).Text = ""
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(52).Text = ""
            If UCase(Trim(Str5)) = "D" Then
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(53).Text = 0
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(54).Text = Val(Me.TxtStPcs.Text)
            Else
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(53).Text = Val(Me.TxtStPcs.Text)
                Lst.Items(Lst.Items.Count - 1).SubItems.Add(54).Text = 0
            End If
            ' Add(55) keeps the upper-cased first letter of CboPCW that chose the weight split
            ' above.
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(55).Text = UCase(Trim(Mid(Trim(CboPCW.Text), 1, 1)))
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(56).Text = Val(Mid(Me.CboStSize.Text, InStr(Trim(Me.CboStSize.Text), "`") + 1))
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(57).Text = 0
            ' When no product row or a null metal type leaves metaltype unset, Trim returns an
            ' empty string.
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(58).Text = Trim(metaltype)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(59).Text = Val(Mid(Me.CmbStParty.Text, InStr(Trim(Me.CmbStParty.Text), "`") + 1))
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(60).Text = Format(Val(Me.TxtAlloy.Text), "0.000")
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(61).Text = Trim(Me.TxtTagNo.Text)
            Lst = Nothing
            ' The first non-zero basis wins, checked in order: percent of TxtNetWt, a fixed value,
            ' per gram of net weight, and otherwise pieces times the per-piece rate. A net weight
            ' of 10 at 2 percent gives "0.200". The inner Format and Val round to three places
            ' before the final formatting.
            If Val(TxtWasPer.Text) <> 0 Then
                TxtWastage.Text = Format(Val(Format(Val(Val(Val(TxtNetWt.Text) * Val(TxtWasPer.Text)) / 100), "0.000")), "0.000")
            ElseIf Val(TxtWasFix.Text) <> 0 Then
                TxtWastage.Text = Format(Val(Format(Val(TxtWasFix.Text), "0.000")), "0.000")
            ElseIf Val(Me.TxtWasgm.Text) <> 0 Then
                TxtWastage.Text = Format(Val(Format(Val(Val(TxtNetWt.Text) * Val(TxtWasgm.Text)), "0.000")), "0.000")
            Else
                TxtWastage.Text = Format(Val(Format(Val(Val(Me.TxtPieces.Text) * Val(TxtWasPcs.Text)), "0.000")), "0.000")
            End If
            ' TxtMc follows the same order of bases with two decimals. A net weight of 10 with
            ' TxtMCgm 50 gives "500.00". When all four rate boxes are zero, the result is "0.00".
            If Val(Me.TxtMCper.Text) <> 0 Then
                TxtMc.Text = Format(Val(Val(Val(Me.TxtNetWt.Text) * Val(Me.TxtMCper.Text)) / 100), "0.00")
            ElseIf Val(Me.TxtMCfix.Text) <> 0 Then
                TxtMc.Text = Format(Val(Me.TxtMCfix.Text), "0.00")
            ElseIf Val(Me.TxtMCgm.Text) <> 0 Then
                TxtMc.Text = Format(Val(Val(Me.TxtNetWt.Text) * Val(Me.TxtMCgm.Text)), "0.00")
            Else
                TxtMc.Text = Format(Val(Val(Me.TxtPieces.Text) * Val(Me.TxtMCpcs.Text)), "0.00")
            End If
            ' TxtHallMark uses the same four-way order as TxtMc, using the HM rate boxes.
            If Val(Me.TxtHMper.Text) <> 0 Then
                TxtHallMark.Text = Format(Val(Val(Val(Me.TxtNetWt.Text) * Val(Me.TxtHMper.Text)) / 100), "0.00")
            ElseIf Val(Me.TxtHMfix.Text) <> 0 Then
                TxtHallMark.Text = Format(Val(Me.TxtHMfix.Text), "0.00")
            ElseIf Val(Me.TxtHMgm.Text) <> 0 Then
                TxtHallMark.Text = Format(Val(Val(Me.TxtNetWt.Text) * Val(Me.TxtHMgm.Text)), "0.00")
            Else
                TxtHallMark.Text = Format(Val(Val(Me.TxtPieces.Text) * Val(Me.TxtHMpcs.Text)), "0.00")
            End If
            ' TCS is taken on amount plus tax, and TDS on amount alone. An amount of 1000 with tax
            ' 30 at 1 percent gives "10.30".
            TxtTcs.Text = Format(Val(Val(TxtAmount.Text) + Val(TxtTax.Text)) * Val(TxtTcsPer.Text) / 100, "0.00")
            TxtTds.Text = Format(Val(Val(TxtAmount.Text)) * Val(TxtTdsPer.Text) / 100, "0.00")
            ' The total reads TxtTcs and TxtTds back after they are rounded to two places, and it
            ' adds both to amount plus tax.
            TxtTotal.Text = Format(Val(Val(TxtAmount.Text) + Val(TxtTax.Text) + Val(TxtTcs.Text) + Val(TxtTds.Text)), "0.00")
            ' Calc runs only after the row is added and every derived box above is refreshed.
            ' Focus then moves to CmbStParty.
            Calc()
            Me.CmbStParty.Focus()
        End If
    End Sub
End Class
