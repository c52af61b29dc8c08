' Recomputes the form's sales, stone and purchase summary boxes from four list views, then shows
' the estimate total as the sales total minus the purchase total. Each text box works as a running
' accumulator: it is cleared, then read with Val and rewritten once per row. Sales rows and sales
' stones are summed first, then purchase rows and purchase stones. Formatting runs last because it
' rewrites the raw sums, and the estimate is read from the formatted boxes.
Imports System.Data.SqlClient

Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and rebuilds every total from scratch, so calling it again after any list
    ''' change gives the same result. Each row must have enough subitems, up to index 50 for
    ''' purchase rows and 23 for purchase stones, or indexing throws.
    ''' </summary>
    Private Sub calcS()
        Dim i As Integer
        ' Clearing is required because every loop adds to the box's current text; Val of an empty
        ' box is 0, so the first addition starts from zero.
        TxtGrsWt.Text = "" : TxtNetWt.Text = "" : TxtPcs.Text = ""
        TxtSalAmt.Text = "" : TxtTax.Text = "" : TxtTotal.Text = "" : TxtTotStAmt.Text = "" : TxtTotDiaAmt.Text = "" : TxtTotDiaWt.Text = "" : TxtTotStWt.Text = ""
        TxtSalAmtWODiaSt.Text = "" : TxtPurGrsWt.Text = "" : TxtPurNetWt.Text = "" : TxtPurPcs.Text = "" : TxtPurAmt.Text = "" : TxtPurTax.Text = "" : TxtPurTotal.Text = "" : TxtPurStAmt.Text = "" : TxtPurDiaAmt.Text = "" : TxtPurDiaWt.Text = "" : TxtPurStWt.Text = "" : TxtPurAmtWODiaSt.Text = ""

        With LstSales
            For i = 0 To .Items.Count - 1
                ' Val reads only the leading numeric part of a cell, so text such as "1,250"
                ' counts as 1 and a non-numeric cell counts as 0.
                TxtGrsWt.Text = Val(TxtGrsWt.Text) + Val(.Items(i).SubItems(3).Text)
                TxtNetWt.Text = Val(TxtNetWt.Text) + Val(.Items(i).SubItems(5).Text)
                TxtPcs.Text = Val(TxtPcs.Text) + Val(.Items(i).SubItems(6).Text)
                ' Line amount is column 36 minus columns 32 and 33; for example 1000 - (100 + 50)
                ' adds 850. The same figure goes into TxtTotal below, and tax joins the total only
                ' after the stone loop.
                TxtSalAmt.Text = Val(TxtSalAmt.Text) + (Val(.Items(i).SubItems(36).Text) - (Val(.Items(i).SubItems(32).Text) + Val(.Items(i).SubItems(33).Text)))

                ' Row tax is column 38 minus columns 47 and 48.
                TxtTax.Text = Val(TxtTax.Text) + (Val(.Items(i).SubItems(38).Text) - (Val(.Items(i).SubItems(47).Text) + Val(.Items(i).SubItems(48).Text)))

                TxtTotal.Text = Val(TxtTotal.Text) + (Val(.Items(i).SubItems(36).Text) - (Val(.Items(i).SubItems(32).Text) + Val(.Items(i).SubItems(33).Text)))
            Next
        End With
        With LstStone
            For i = 0 To .Items.Count - 1
                ' Only a trimmed "D" in column 14 counts as diamond, and the match is
                ' case-sensitive; any other value, including blank, goes to the stone totals.
                If Trim(.Items(i).SubItems(14).Text) = "D" Then
                    TxtTotDiaWt.Text = Val(TxtTotDiaWt.Text) + Val(.Items(i).SubItems(6).Text)
                    TxtTotDiaAmt.Text = Val(TxtTotDiaAmt.Text) + Val(.Items(i).SubItems(8).Text)
                    ' Stone tax from column 17 goes into the same TxtTax as the sales-row tax, in
                    ' both branches.
                    TxtTax.Text = Val(TxtTax.Text) + Val(.Items(i).SubItems(17).Text)
                Else
                    TxtTotStWt.Text = Val(TxtTotStWt.Text) + Val(.Items(i).SubItems(6).Text)
                    TxtTotStAmt.Text = Val(TxtTotStAmt.Text) + Val(.Items(i).SubItems(8).Text)
                    TxtTax.Text = Val(TxtTax.Text) + Val(.Items(i).SubItems(17).Text)
                End If
            Next
            ' Diamond and stone amounts are added once, after the loop, so they are not counted
            ' once per row.
            TxtSalAmt.Text = Val(TxtSalAmt.Text) + (Val(TxtTotDiaAmt.Text) + Val(TxtTotStAmt.Text))
            TxtTotal.Text = Val(TxtTotal.Text) + (Val(TxtTotDiaAmt.Text) + Val(TxtTotStAmt.Text)) + Val(TxtTax.Text)
        End With
        TxtSalAmtWODiaSt.Text = Val(TxtSalAmt.Text) - (Val(TxtTotDiaAmt.Text) + Val(TxtTotStAmt.Text))
        With LstPurchase
            For i = 0 To .Items.Count - 1
                TxtPurGrsWt.Text = Val(TxtPurGrsWt.Text) + Val(.Items(i).SubItems(3).Text)
                TxtPurNetWt.Text = Val(TxtPurNetWt.Text) + Val(.Items(i).SubItems(5).Text)
                TxtPurPcs.Text = Val(TxtPurPcs.Text) + Val(.Items(i).SubItems(6).Text)
                TxtPurAmt.Text = Val(TxtPurAmt.Text) + (Val(.Items(i).SubItems(36).Text) - (Val(.Items(i).SubItems(32).Text) + Val(.Items(i).SubItems(33).Text)))

                ' Purchase rows marked "SR" in column 50 (trimmed, any case) subtract their tax,
                ' while their amount and total still add.
                If UCase(Trim(.Items(i).SubItems(50).Text)) = "SR" Then
                    TxtPurTax.Text = Val(TxtPurTax.Text) + (Val(.Items(i).SubItems(38).Text) - (Val(.Items(i).SubItems(47).Text) + Val(.Items(i).SubItems(48).Text))) * -1
                Else
                    TxtPurTax.Text = Val(TxtPurTax.Text) + (Val(.Items(i).SubItems(38).Text) - (Val(.Items(i).SubItems(47).Text) + Val(.Items(i).SubItems(48).Text)))
                End If

                TxtPurTotal.Text = Val(TxtPurTotal.Text) + (Val(.Items(i).SubItems(36).Text) - (Val(.Items(i).SubItems(32).Text) + Val(.Items(i).SubItems(33).Text)))
            Next
        End With
        With LstPurStone
            For i = 0 To .Items.Count - 1
                If Trim(.Items(i).SubItems(14).Text) = "D" Then
                    TxtPurDiaWt.Text = Val(TxtPurDiaWt.Text) + Val(.Items(i).SubItems(6).Text)
                    TxtPurDiaAmt.Text = Val(TxtPurDiaAmt.Text) + Val(.Items(i).SubItems(8).Text)
                    ' Purchase stones use column 23 for the same "SR" sign flip on tax.
                    If UCase(Trim(.Items(i).SubItems(23).Text)) = "SR" Then
                        TxtPurTax.Text = Val(TxtPurTax.Text) + (Val(.Items(i).SubItems(17).Text) * -1)
                    Else
                        TxtPurTax.Text = Val(TxtPurTax.Text) + Val(.Items(i).SubItems(17).Text)
                    End If
                Else
                    TxtPurStWt.Text = Val(TxtPurStWt.Text) + Val(.Items(i).SubItems(6).Text)
                    TxtPurStAmt.Text = Val(TxtPurStAmt.Text) + Val(.Items(i).SubItems(8).Text)
                    If UCase(Trim(.Items(i).SubItems(23).Text)) = "SR" Then
                        TxtPurTax.Text = Val(TxtPurTax.Text) + (Val(.Items(i).SubItems(17).Text) * -1)
                    Else
                        TxtPurTax.Text = Val(TxtPurTax.Text) + Val(.Items(i).SubItems(17).Text)
                    End If
                End If
            Next
            TxtPurAmt.Text = Val(TxtPurAmt.Text) + (Val(TxtPurDiaAmt.Text) + Val(TxtPurStAmt.Text))
            ' The purchase total subtracts tax; for example amounts 500, stones 100 and tax 30
            ' give 570, and a net negative tax from SR rows raises the total.
            TxtPurTotal.Text = Val(TxtPurTotal.Text) + (Val(TxtPurDiaAmt.Text) + Val(TxtPurStAmt.Text)) - Val(TxtPurTax.Text)
        End With
        TxtPurAmtWODiaSt.Text = Val(TxtPurAmt.Text) - (Val(TxtPurDiaAmt.Text) + Val(TxtPurStAmt.Text))

        ' A zero sum is shown as blank. Weights use three decimals, pieces use whole numbers, and
        ' amounts use two decimals.
        If Val(TxtGrsWt.Text) <> 0 Then TxtGrsWt.Text = Format(Val(TxtGrsWt.Text), "0.000") Else TxtGrsWt.Text = ""
        If Val(TxtNetWt.Text) <> 0 Then TxtNetWt.Text = Format(Val(TxtNetWt.Text), "0.000") Else TxtNetWt.Text = ""
        If Val(TxtPcs.Text) <> 0 Then TxtPcs.Text = Format(Val(TxtPcs.Text), "0") Else TxtPcs.Text = ""

        If Val(TxtTotStWt.Text) <> 0 Then TxtTotStWt.Text = Format(Val(TxtTotStWt.Text), "0.000") Else TxtTotStWt.Text = ""
        If Val(TxtTotDiaWt.Text) <> 0 Then TxtTotDiaWt.Text = Format(Val(TxtTotDiaWt.Text), "0.000") Else TxtTotDiaWt.Text = ""
        If Val(TxtTotStAmt.Text) <> 0 Then TxtTotStAmt.Text = Format(Val(TxtTotStAmt.Text), "0.00") Else TxtTotStAmt.Text = ""
        If Val(TxtTotDiaAmt.Text) <> 0 Then TxtTotDiaAmt.Text = Format(Val(TxtTotDiaAmt.Text), "0.00") Else TxtTotDiaAmt.Text = ""

        If Val(TxtSalAmt.Text) <> 0 Then TxtSalAmt.Text = Format(Val(TxtSalAmt.Text), "0.00") Else TxtSalAmt.Text = ""
        If Val(TxtTax.Text) <> 0 Then TxtTax.Text = Format(Val(TxtTax.Text), "0.00") Else TxtTax.Text = ""
        If Val(TxtTotal.Text) <> 0 Then TxtTotal.Text = Format(Val(TxtTotal.Text), "0.00") Else TxtTotal.Text = ""
        If Val(TxtPurGrsWt.Text) <> 0 Then TxtPurGrsWt.Text = Format(Val(TxtPurGrsWt.Text), "0.000") Else TxtPurGrsWt.Text = ""
        If Val(TxtPurNetWt.Text) <> 0 Then TxtPurNetWt.Text = Format(Val(TxtPurNetWt.Text), "0.000") Else TxtPurNetWt.Text = ""

        If Val(TxtPurPcs.Text) <> 0 Then TxtPurPcs.Text = Format(Val(TxtPurPcs.Text), "0") Else TxtPurPcs.Text = ""

        If Val(TxtPurStWt.Text) <> 0 Then TxtPurStWt.Text = Format(Val(TxtPurStWt.Text), "0.000") Else TxtPurStWt.Text = ""
        If Val(TxtPurDiaWt.Text) <> 0 Then TxtPurDiaWt.Text = Format(Val(TxtPurDiaWt.Text), "0.000") Else TxtPurDiaWt.Text = ""
        If Val(TxtPurStAmt.Text) <> 0 Then TxtPurStAmt.Text = Format(Val(TxtPurStAmt.Text), "0.00") Else TxtPurStAmt.Text = ""
        If Val(TxtPurDiaAmt.Text) <> 0 Then TxtPurDiaAmt.Text = Format(Val(TxtPurDiaAmt.Text), "0.00") Else TxtPurDiaAmt.Text = ""

        If Val(TxtPurAmt.Text) <> 0 Then TxtPurAmt.Text = Format(Val(TxtPurAmt.Text), "0.00") Else TxtPurAmt.Text = ""
        If Val(TxtPurTax.Text) <> 0 Then TxtPurTax.Text = Format(Val(TxtPurTax.Text), "0.00") Else TxtPurTax.Text = ""
        If Val(TxtPurTotal.Text) <> 0 Then TxtPurTotal.Text = Format(Val(TxtPurTotal.Text), "0.00") Else TxtPurTotal.Text = ""


        If Val(TxtSalAmtWODiaSt.Text) <> 0 Then TxtSalAmtWODiaSt.Text = Format(Val(TxtSalAmtWODiaSt.Text), "0.00") Else TxtSalAmtWODiaSt.Text = ""
        If Val(TxtPurAmtWODiaSt.Text) <> 0 Then TxtPurAmtWODiaSt.Text = Format(Val(TxtPurAmtWODiaSt.Text), "0.00") Else TxtPurAmtWODiaSt.Text = ""

        TxtEstTotal.Text = ""
        ' Reads the already formatted totals, and blank boxes count as 0; for example 1095.00 -
        ' 570.00 gives 525.00, and the result is negative when purchases exceed sales.
        TxtEstTotal.Text = Val(TxtTotal.Text) - Val(TxtPurTotal.Text)
        If Val(TxtEstTotal.Text) <> 0 Then TxtEstTotal.Text = Format(Val(TxtEstTotal.Text), "0.00") Else TxtEstTotal.Text = ""
    End Sub
End Class
