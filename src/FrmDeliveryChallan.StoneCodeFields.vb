' Handles the keys and focus events for the stone-entry controls on the delivery challan form.
' Pressing Enter moves the user along a chain of lookups: the product combo loads its category tax
' and fills the sub-product combo, and the sub-product combo fills the size combo. Each step
' focuses the next combo and sends F4 to drop its list open. F1 reloads a combo's choices. Escape
' on the product combo hides the stone list, recomputes the line's charges, amount, tax and total,
' and then calls Calc.
Imports System.Data.SqlClient
Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

    Private Sub CboPCW_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCW.KeyDown

        ' Enter moves on only once a unit is chosen; F1 rebuilds the three unit choices from
        ' scratch.
        If e.KeyCode = Keys.Enter Then
            If Trim(CboPCW.Text) = "" Then Exit Sub
            TxtStPcs.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With CboPCW
                .Items.Clear()
                .Items.Add("PIECES")
                .Items.Add("GRAM")
                .Items.Add("CARAT")
            End With
        End If
    End Sub

    Private Sub CboStSubcode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStSubcode.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboStSubcode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStSubcode.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' The product code is the number after the backtick in the product combo text, so
            ' "RUBY`12" queries procode=12. Without a backtick, InStr gives 0 and the whole text
            ' goes to Val.
            CboStSubcode = FillComboBox1(CboStSubcode, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and isnull(metal,'') in ('D','T') and procode=" & Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))) & " order by SubProName", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            If Trim(CboStSubcode.Text) = "" Then
                MsgBox("Fill Ston Sub ProName")
            Else
                ' Sizes are filtered by the product code, not the chosen sub-product.
                CboStSize = FillComboBox1(CboStSize, "select SizeName Name,sizeCode Code from SizeMaster where isnull(active,'')<>'N'  and procode=" & Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))) & " order by SizeName", MainCon, "NONE", 1)
                CboStSize.Focus()
                ' F4 drops the newly focused combo open, so the user can pick a size straight
                ' away.
                SendKeys.Send("{F4}")
            End If
        End If

    End Sub

    Private Sub CboStProcode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStProcode.KeyDown
        Dim mrs As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            ' The tax lookup runs before the blank-text check, so an empty combo queries
            ' procode=0.
            mrs = SKDATA("select C.Tax Tax1,* from Product P inner join Category C on C.CategoryCode=P.Category " _
                    & "Where procode=" & Val(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1)),
                    MainCon)
            If mrs.Read Then
                ' If there is no row or a null tax, TxtStTaxPer keeps its previous value.
                If Not IsDBNull(mrs!Tax1) Then
                    TxtStTaxPer.Text = mrs!Tax1
                End If
            End If
            ' The reader is closed before FillComboBox1 reuses MainCon, because an open reader
            ' keeps that connection busy.
            mrs.Close()
            If Trim(CboStProcode.Text) = "" Then
                MsgBox("Invalid Stone Name")
                Exit Sub
            End If

            CboStSubcode = FillComboBox1(CboStSubcode, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and isnull(metal,'') in ('D','T') and procode=" & Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))) & " order by SubProName", MainCon, "", 1)
            CboStSubcode.Focus()
            SendKeys.Send("{F4}")

        ElseIf e.KeyCode = Keys.F1 Then
            CboStProcode = FillComboBox1(CboStProcode, "select ProName Name,ProCode Code from Product where isnull(active,'')<>'N' and isnull(metal,'') in('T','D') order by ProName", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Escape Then
            LstSt.Visible = False

            ' The first nonzero basis wins: percent of net weight, then fixed, then per gram, then
            ' per piece. For example, net 10 at 2% gives 0.200.
            If Val(TxtWasPer.Text) <> 0 Then

                TxtWastage.Text = Format(Val(Format(Val(Val(Val(TxtNetWt.Text) * Val(TxtWasPer.Text)) / 100), "0.000")), "0.000")
            ElseIf Val(TxtWasFix.Text) <> 0 Then
                TxtWastage.Text = Format(Val(Format(Val(TxtWasFix.Text), "0.000")), "0.000")
            ElseIf Val(TxtWasgm.Text) <> 0 Then
                TxtWastage.Text = Format(Val(Format(Val(TxtNetWt.Text) * Val(TxtWasgm.Text), "0.000")), "0.000")
            Else
                TxtWastage.Text = Format(Val(Format(Val(TxtPieces.Text) * Val(TxtWasPcs.Text), "0.000")), "0.000")
            End If



            ' The making charge uses the same priority order as wastage, rounded to two decimals.
            If Val(TxtMCper.Text) <> 0 Then
                TxtMc.Text = Format(Val(Val(TxtNetWt.Text) * Val(TxtMCper.Text)) / 100, "0.00")
            ElseIf Val(TxtMCfix.Text) <> 0 Then
                TxtMc.Text = Format(Val(TxtMCfix.Text), "0.00")
            ElseIf Val(TxtMCgm.Text) <> 0 Then
                TxtMc.Text = Format(Val(TxtNetWt.Text) * Val(TxtMCgm.Text), "0.00")
            Else
                TxtMc.Text = Format(Val(TxtPieces.Text) * Val(TxtMCpcs.Text), "0.00")
            End If


            If Val(TxtHMper.Text) <> 0 Then
                TxtHallMark.Text = Format(Val(Val(TxtNetWt.Text) * Val(TxtHMper.Text)) / 100, "0.00")
            ElseIf Val(TxtHMfix.Text) <> 0 Then
                TxtHallMark.Text = Format(Val(TxtHMfix.Text), "0.00")
            ElseIf Val(TxtHMgm.Text) <> 0 Then
                TxtHallMark.Text = Format(Val(TxtNetWt.Text) * Val(TxtHMgm.Text), "0.00")
            Else
                TxtHallMark.Text = Format(Val(TxtPieces.Text) * Val(TxtHMpcs.Text), "0.00")
            End If
            ' When weight is zero but there are pieces, the rate is charged per piece; otherwise
            ' it is charged on pure weight.
            If Val(TxtWeight.Text) = 0 And Val(TxtPieces.Text) <> 0 Then
                TxtAmount.Text = Format(Val(Val(Val(TxtPieces.Text)) * Val(TxtRate.Text)) + Val(TxtHallMark.Text) + Val(TxtMc.Text) + Val(TxtOthers.Text), "0.00")
            Else
                TxtAmount.Text = Format(Val(Val(Val(TxtPureWeight.Text)) * Val(TxtRate.Text)) + Val(TxtHallMark.Text) + Val(TxtMc.Text) + Val(TxtOthers.Text), "0.00")
            End If

            ' Tax is taken on the metal-only amount above, then diamond and stone tax are added
            ' on.
            TxtTax.Text = Format(Val(Val(Val(TxtAmount.Text) * Val(TxtTaxPer.Text)) / 100) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.00")
            ' The amount is rebuilt to include diamond and stone totals minus their tax, because
            ' that tax already sits in TxtTax. For example, a diamond total of 1100 with 100 tax
            ' adds 1000 here and 100 in tax, so Total carries the 1100 once.
            If Val(TxtWeight.Text) = 0 And Val(TxtPieces.Text) <> 0 Then
                TxtAmount.Text = Format(Val(Val(Val(Val(TxtPieces.Text)) * Val(TxtRate.Text)) + Val(TxtHallMark.Text) + Val(TxtMc.Text) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOthers.Text), "0.00")
            Else
                TxtAmount.Text = Format(Val(Val(Val(Val(TxtPureWeight.Text)) * Val(TxtRate.Text)) + Val(TxtHallMark.Text) + Val(TxtMc.Text) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOthers.Text), "0.00")
            End If
            ' TCS is charged on amount plus tax, TDS on the amount alone, and both are added into
            ' the total.
            TxtTcs.Text = Format((Val(TxtAmount.Text) + Val(TxtTax.Text)) * Val(TxtTcsPer.Text) / 100, "0.00")
            TxtTds.Text = Format(Val(Val(TxtAmount.Text)) * Val(TxtTdsPer.Text) / 100, "0.00")

            TxtTotal.Text = Format(Val(Val(TxtAmount.Text) + Val(TxtTax.Text) + Val(TxtTcs.Text) + Val(TxtTds.Text)), "0.00")
            ' Calc runs after Total is set, and focus then passes to round-off.
            Call Calc()
            TxtRndOff.Focus()
        End If
    End Sub

    Private Sub TxtStAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStAmt.Enter
        BackColorSk(sender, 1)
    End Sub


End Class
