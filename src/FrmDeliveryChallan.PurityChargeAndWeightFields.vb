' Data-entry handlers for the item-line fields of the delivery challan form: each field is tinted
' on Enter and reset on Leave, and pressing Enter validates the value and moves focus to the next
' field in a fixed order. Pieces can fill weight from DefaultWt, and weight is checked against the
' opening weight less the rows already in LstAdd. Purity turns the weights into a pure weight, and
' the wastage, making-charge and hallmark combos each show exactly one of four entry boxes. Amount
' looks up the product's category to fill the tax rate and tax. SkCheck reports through the shared
' SkChk flag, which callers must read right after calling it.
Imports System.Data.SqlClient

Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

    Private Sub CmbSubProduct_Leave(sender As Object, e As System.EventArgs) Handles CmbSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPurity_Enter(sender As Object, e As System.EventArgs) Handles TxtPurity.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPurity_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtPurity.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Zero, negative or non-numeric purity asks for confirmation with No as the default
            ' button; answering No leaves focus here and skips the calculation.
            If Val(TxtPurity.Text) <= 0 Then
                If MsgBox("Invalid Purity Are You Allow", vbYesNo + vbDefaultButton2, "J.Doe") = vbNo Then
                    Exit Sub
                End If
            End If


            ' Pure weight is (net + wastage + alloy) times purity percent; for example net 10,
            ' wastage 0.5, alloy 0 at purity 91.6 gives 10.5 × 0.916 = "9.618".
            TxtPureWeight.Text = Format(Val(Val(TxtNetWt.Text) + Val(TxtWastage.Text) + Val(TxtAlloy.Text)) * (Val(TxtPurity.Text) / 100), "0.000")
            CboWas.Focus()

            ' For company code SRR10 with MetalType "M", focus is sent on to TxtAlloy instead of
            ' staying on CboWas.
            If UCase(Trim(compcode)) = "SRR10" Then
                If MetalType = "M" Then
                    TxtAlloy.Focus()

                End If
            End If

        End If
    End Sub


    Private Sub CboWas_Enter(sender As Object, e As System.EventArgs) Handles CboWas.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboWas_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboWas.KeyDown
        If e.KeyCode = Keys.Enter Then

            ' All four wastage boxes are hidden first so that only the box for the current choice
            ' stays visible.
            TxtWasFix.Visible = False
            TxtWasgm.Visible = False
            TxtWasPcs.Visible = False
            TxtWasPer.Visible = False

            ' The choice is trimmed and upper-cased, so "gm" and " Gm " both match "GM"; "NO"
            ' skips straight to alloy, and any other text leaves focus on the combo.
            If UCase(Trim(CboWas.Text)) = "%" Then
                TxtWasPer.Visible = True
                TxtWasPer.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "GM" Then
                TxtWasgm.Visible = True
                TxtWasgm.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "FIX" Then
                TxtWasFix.Visible = True
                TxtWasFix.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "PCS" Then
                TxtWasPcs.Visible = True
                TxtWasPcs.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "NO" Then
                TxtAlloy.Focus()
            Else
                MsgBox("Invalid Selecion", vbOKOnly)
            End If

        End If
    End Sub

    Private Sub CboHm_Enter(sender As Object, e As System.EventArgs) Handles CboHm.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboHm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboHm.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Same pattern as the wastage combo; "NO" empties all four hallmark boxes so no
            ' earlier charge remains, then hands control to the pieces box's Enter handler.
            TxtHMfix.Visible = False
            TxtHMgm.Visible = False
            TxtHMpcs.Visible = False
            TxtHMper.Visible = False

            If UCase(Trim(CboHm.Text)) = "%" Then
                TxtHMper.Visible = True
                TxtHMper.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "GM" Then
                TxtHMgm.Visible = True
                TxtHMgm.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "FIX" Then
                TxtHMfix.Visible = True
                TxtHMfix.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "PCS" Then
                TxtHMpcs.Visible = True
                TxtHMpcs.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "NO" Then
                TxtHMfix.Text = ""
                TxtHMpcs.Text = ""
                TxtHMper.Text = ""
                TxtHMgm.Text = ""
                TxtHMpcs_KeyDown(TxtHMpcs, E1)

            Else
                MsgBox("Invalid Selecion", vbOKOnly)
            End If
        End If
    End Sub

    Private Sub CboMC_Enter(sender As Object, e As System.EventArgs) Handles CboMC.Enter
        BackColorSk(sender, 1)
        ' The pure weight is recomputed here so that wastage or alloy edited after purity was
        ' entered are reflected before the making charge is chosen.
        TxtPureWeight.Text = Format(Val(Val(TxtNetWt.Text) + Val(TxtWastage.Text) + Val(TxtAlloy.Text)) * (Val(TxtPurity.Text) / 100), "0.000")
    End Sub

    Private Sub CboMC_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboMC.KeyDown
        If e.KeyCode = Keys.Enter Then

            TxtMCfix.Visible = False
            TxtMCgm.Visible = False
            TxtMCpcs.Visible = False
            TxtMCper.Visible = False

            If UCase(Trim(CboMC.Text)) = "%" Then
                TxtMCper.Visible = True
                TxtMCper.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "GM" Then
                TxtMCgm.Visible = True
                TxtMCgm.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "FIX" Then
                TxtMCfix.Visible = True
                TxtMCfix.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "PCS" Then
                TxtMCpcs.Visible = True
                TxtMCpcs.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "NO" Then
                CboHm.Focus()
            Else
                MsgBox("Invalid Selecion", vbOKOnly)
            End If
        End If
    End Sub

    Private Sub TxtPurity_Leave(sender As Object, e As System.EventArgs) Handles TxtPurity.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPieces_Enter(sender As Object, e As System.EventArgs) Handles TxtPieces.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPieces_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtPieces.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' When both a default per-piece weight and a piece count exist, weight is filled in as
            ' pieces × DefaultWt (4 × 2.5 gives "10.000"), and the weight handler runs with the
            ' same Enter key so it checks the value at once.
            If Val(DefaultWt) <> 0 And Val(TxtPieces.Text) <> 0 Then
                ' Pattern 5 formats the count to one decimal and always sets SkChk, which is
                ' cleared here because the Tab below is not needed on this path.
                SkCheck(sender, 5)
                SkChk = False
                TxtWeight.Text = Format(Val(TxtPieces.Text) * Val(DefaultWt), "0.000")
                TxtWeight_KeyDown(TxtWeight, e)
            Else
                ' Without a default weight the count is only formatted, and Tab moves on to the
                ' next control.
                SkCheck(sender, 5)
                If SkChk = True Then
                    SendKeys.Send("{Tab}")
                    SkChk = False
                End If
            End If
        End If
    End Sub

    Private Sub TxtPieces_Leave(sender As Object, e As System.EventArgs) Handles TxtPieces.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWeight_Enter(sender As Object, e As System.EventArgs) Handles TxtWeight.Enter
        BackColorSk(sender, 1)
        Dim K As Integer = 0
        ' With an opening weight or adjust-weight ticked, the box is prefilled with what remains:
        ' opening weight minus the fifth column of every LstAdd row, e.g. 50 − (12.5 + 20) =
        ' "17.500".
        If Val(TxtOPWt.Text) > 0 Or ChkAdjustWt.Checked = True Then
            Dim TotAdjWt As Double = 0
            With LstAdd

                For K = 0 To .Items.Count - 1

                    TotAdjWt = TotAdjWt + Val(.Items(K).SubItems(4).Text)
                Next
                TxtWeight.Text = Format(Val(TxtOPWt.Text) - Val(TotAdjWt), "0.000")
            End With
        End If
    End Sub

    Private Sub TxtWeight_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtWeight.KeyDown
        Dim K As Integer = 0
        If e.KeyCode = Keys.Enter Then
            If Val(TxtOPWt.Text) > 0 Or ChkAdjustWt.Checked = True Then
                Dim TotAdjWt As Double = 0
                With LstAdd

                    For K = 0 To .Items.Count - 1

                        TotAdjWt = TotAdjWt + Val(.Items(K).SubItems(4).Text)
                    Next
                    ' If earlier rows plus this weight go over the opening weight, the user may
                    ' cap it at the remainder; answering No keeps the typed value.
                    If Val(TotAdjWt) + Val(TxtWeight.Text) > Val(TxtOPWt.Text) Then
                        If MsgBox("Weight Excess Total Weight Adjust Weight", vbYesNo) = vbYes Then
                            TxtWeight.Text = Format(Val(TxtOPWt.Text) - Val(TotAdjWt), "0.000")
                        End If
                    Else
                        ' With adjust-weight ticked and no excess, the weight is always forced to
                        ' the exact remainder.
                        If ChkAdjustWt.Checked = True Then

                            TxtWeight.Text = Format(Val(TxtOPWt.Text) - Val(TotAdjWt), "0.000")
                        End If

                    End If
                End With
            End If


            ' Focus is placed on weight before validating, so that when the value is rejected
            ' (SkChk False) the caret stays here even if the call came from the pieces box.
            TxtWeight.Focus()
            SkCheck(sender, 2)
            If SkChk = False Then Exit Sub
            TxtLessWt.Focus()

            If UCase(Trim(compcode)) = "SRR10" Then
                If MetalType = "M" Then
                    TxtLessWt_KeyDown(TxtLessWt, e)

                End If
            ElseIf UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Or UCase(Trim(compcode)) = "SRR85" Then

                ' For these company codes, a line with no weight and no pieces is taken to carry a
                ' fixed making charge, so MC is set to FIX and its box is opened.
                If Val(TxtWeight.Text) = 0 And Val(TxtPieces.Text) = 0 Then
                    CboMC.Text = "FIX"
                    CboMC_KeyDown(CboMC, E1)
                End If
            End If



        End If
    End Sub

    Private Sub TxtWeight_Leave(sender As Object, e As System.EventArgs) Handles TxtWeight.Leave
        BackColorSk(sender, 0)
    End Sub
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        ' Pattern 1 marks the focused field; 2 makes it transparent; 0 and any other value restore
        ' white. The property is set late-bound on whatever control is passed.
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Sub SkCheck(ByVal Str As Object, ByVal Pattern As Integer)
        ' SkChk is cleared first, so every call reports only its own outcome, and a pattern
        ' outside 0–6 leaves it False.
        SkChk = False
        If Pattern = 0 Then
            If Trim(Str.Text) = "" Then
                MsgBox("Don't Allow Empty")
            Else
                Str.text = UCase(Trim(Str.text))
                SkChk = True
            End If

        ElseIf Pattern = 1 Then
            ' Zero is formatted to "0.00" and accepted only if the user answers Yes; No is the
            ' default button.
            If Val(Str.Text) = 0 Then

                Str.text = Format(Val(Str.text), "0.00")
                If MsgBox("Allow Zero", vbYesNo + vbDefaultButton2, "J.Doe") = vbYes Then
                    SkChk = True
                End If
            Else
                Str.text = Format(Val(Str.text), "0.00")
                SkChk = True
            End If

        ElseIf Pattern = 2 Then
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.000")

                ' With And binding tighter than Or, codes SRR84, SRRAL and SRRAM always skip the
                ' prompt, and SRR85 skips it only when TxtMCfix is nonzero; a skipped prompt
                ' leaves SkChk False, so the caller rejects a zero weight.
                If UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Or UCase(Trim(compcode)) = "SRR85" And Val(TxtMCfix.Text) <> 0 Then
                Else
                    If MsgBox("Allow Zero", vbYesNo + vbDefaultButton2, "J.Doe") = vbYes Then
                        SkChk = True
                    End If
                End If
            Else
                Str.text = Format(Val(Str.text), "0.000")

                SkChk = True
            End If
        ElseIf Pattern = 3 Then
            Str.text = Format(Val(Str.text), "0")
            SkChk = True
        ElseIf Pattern = 4 Then
            Str.text = UCase(Trim(Str.text))
            SkChk = True
        ElseIf Pattern = 5 Then
            ' Pattern 5 rounds to one decimal, so "4" becomes "4.0" and "2.46" becomes "2.5".
            Str.text = Format(Val(Str.text), "0.0")
            SkChk = True
        ElseIf Pattern = 6 Then
            Str.text = Format(Val(Str.text), "0.00")
            SkChk = True
        End If
    End Sub

    Private Sub TxtAmount_Enter(sender As Object, e As System.EventArgs) Handles TxtAmount.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtAmount_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        Dim Cat As String = ""
        Dim Tax As Double
        Dim PurCode As String = ""
        Dim TaxCode As String = ""
        If e.KeyCode = Keys.Enter Then
            Cat = ""
            PurCode = ""
            TaxCode = ""
            Tax = 0
            Dim RdoT As SqlDataReader
            ' The product code is the number after the backtick in the combo text, e.g. "Ring`25"
            ' gives 25; without a backtick InStr returns 0, so Val reads the whole text.
            RdoT = SKDATA("SELECT * FROM Product WHERE Procode=" & Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1)), MainCon)
            If RdoT.Read Then
                If RdoT("Category") IsNot DBNull.Value Then Cat = RdoT("Category")
            End If
            If Trim(Cat) <> "" Then
                ' Single quotes in the category code are doubled so that the value stays inside
                ' the SQL string literal.
                RdoT = SKDATA("SELECT * FROM Category WHERE Categorycode='" & Replace(Trim(Cat), "'", "''") & "'", MainCon)
                If RdoT.Read Then
                    If RdoT("PurchaseCode") IsNot DBNull.Value Then PurCode = RdoT("PurchaseCode")
                    If RdoT("PurTaxCode") IsNot DBNull.Value Then TaxCode = RdoT("PurTaxCode")
                    If RdoT("PTax") IsNot DBNull.Value Then Tax = RdoT("PTax")

                End If
            End If
            TxtTax.Text = ""
            ' An exempted tax type forces the rate to zero, so the tax box stays empty even when
            ' the category has a purchase tax.
            If UCase(Trim(CboTaxType.Text)) = "EXEMPTED" Then
                Tax = 0

            End If
            TxtTaxPer.Text = Tax
            If Val(Tax) <> 0 And Val(TxtAmount.Text) <> 0 Then
                ' Tax is amount × rate / 100 to two decimals, e.g. 2000 at 3 gives "60.00".
                TxtTax.Text = Format(Val(TxtAmount.Text) * Tax / 100, "0.00")
            End If
            ' A category without a purchase code stops entry here, with focus left on the amount,
            ' until the code is set up.
            If Val(PurCode) = 0 Then
                MsgBox("Please Purchase Code Create and Fix This Category " & RdoT("categoryname"))
                Exit Sub
            End If
            TxtTaxPer.Focus()


        End If
    End Sub

End Class
