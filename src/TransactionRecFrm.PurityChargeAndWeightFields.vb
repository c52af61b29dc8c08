' Handles keyboard navigation, highlighting and validation for the purity, unit-choice, pieces and
' weight fields of the transaction form. Enter handlers highlight a control through BackColorSk
' and Leave handlers restore it to white. Enter-key handlers check or format a value through
' SkCheck, which reports the result in the shared SkChk flag, and then move focus on. The CboWas,
' CboMC and CboHm combo boxes each reveal only the input box that matches the chosen unit. Pure
' weight is net weight plus wastage plus alloy, scaled by purity, and the entered weight can be
' held to the TxtOPWt total minus the weights already listed in LstAdd.
Imports System.Data.OleDb
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    Private Sub CmbSubProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbSubProduct.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtPurity_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPurity.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtPurity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPurity.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val returns 0 for blank or non-numeric text, so an empty purity also raises the
            ' prompt. No is the default button, and answering No leaves focus here without
            ' computing.
            If Val(TxtPurity.Text) <= 0 Then
                If MsgBox("Invalid Purity Are You Allow", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "M.Raman") = MsgBoxResult.No Then Exit Sub
            End If
            ' Example: net 10, wastage 0.5, alloy 0 and purity 91.6 give 10.5 × 0.916 = 9.618.
            TxtPureWeight.Text = Format(Val((Val(TxtNetWt.Text) + Val(TxtWastage.Text) + Val(TxtAlloy.Text))) * (Val(TxtPurity.Text) / 100), "0.000")
            CboWas.Focus()
            ' For compcode SRR10 with MetalType "M", this focus call replaces the CboWas focus set
            ' just above.
            If UCase(Trim(compcode)) = "SRR10" Then
                If MetalType = "M" Then TxtAlloy.Focus()
            End If
        End If
    End Sub
    Private Sub CboWas_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWas.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboWas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboWas.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' All four boxes are hidden first so that only the chosen one ends up visible. The
            ' match ignores case and surrounding spaces, so " gm" selects GM.
            TxtWasFix.Visible = False
            TxtWasgm.Visible = False
            TxtWasPcs.Visible = False
            TxtWasPer.Visible = False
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
                ' With "NO" no wastage box is shown. With unrecognised text all four stay hidden
                ' and focus stays on the combo.
                TxtAlloy.Focus()
            Else
                MsgBox("Invalid Selecion")
            End If
        Else
        End If
    End Sub
    Private Sub CboHm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHm.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboHm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboHm.KeyDown
        If e.KeyCode = Keys.Enter Then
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
                ' Clears all four values so that no amount from an earlier unit choice survives.
                ' It then calls the TxtHMpcs key handler with E1 to continue from there.
                TxtHMfix.Text = ""
                TxtHMpcs.Text = ""
                TxtHMper.Text = ""
                TxtHMgm.Text = ""

                TxtHMpcs_KeyDown(TxtHMpcs, E1)
            Else
                MsgBox("Invalid Selecion")
            End If
        Else
        End If
    End Sub
    Private Sub CboMC_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMC.Enter
        BackColorSk(sender, 1)
        ' Recomputes pure weight on arrival, so any wastage or alloy changed after purity was
        ' confirmed is included.
        TxtPureWeight.Text = Format(Val((Val(TxtNetWt.Text) + Val(TxtWastage.Text) + Val(TxtAlloy.Text))) * (Val(TxtPurity.Text) / 100), "0.000")
    End Sub
    Private Sub CboMC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMC.KeyDown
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
                ' "NO" skips the making-charge boxes and goes straight to CboHm.
                CboHm.Focus()
            Else
                MsgBox("Invalid Selecion")
            End If
        Else
        End If
    End Sub
    Private Sub TxtPurity_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPurity.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtPieces_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPieces.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtPieces_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPieces.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' When both DefaultWt and pieces are nonzero, weight becomes pieces × DefaultWt, for
            ' example 4 × 2.5 = 10.000. The weight key handling then runs at once with these key
            ' args. Pattern 5 always sets SkChk, so it is cleared here before TxtWeight_KeyDown
            ' runs its own check.
            If (Val(DefaultWt) <> 0) And (Val(TxtPieces.Text) <> 0) Then
                SkCheck(sender, 5)
                SkChk = False
                TxtWeight.Text = Format(Val(TxtPieces.Text) * Val(DefaultWt), "0.000")
                TxtWeight_KeyDown(TxtWeight, e)
            Else
                SkCheck(sender, 5)
                If SkChk = True Then
                    ' Without a default weight or a piece count, Tab moves to the next control in
                    ' tab order.
                    SendKeys.Send("{Tab}")
                    SkChk = False
                End If
            End If
        End If
    End Sub
    Private Sub TxtPieces_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPieces.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtWeight_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWeight.Enter
        Dim Sno As Integer = 0
        Dim TotWt As Double
        BackColorSk(sender, 1)
        ' The weight is prefilled with what remains: TxtOPWt minus the sum of column 4 in LstAdd.
        ' For example, a total of 25 with rows of 10 and 8 gives 7.000.
        If (Val(TxtOPWt.Text) > 0) Or (ChkAdjustWt.Checked = True) Then
            TotWt = 0
            With LstAdd
                For Sno = 0 To .Items.Count - 1
                    TotWt = TotWt + Val(.Items(Sno).SubItems(4).Text)
                Next
                TxtWeight.Text = Format(Val(TxtOPWt.Text) - Val(TotWt), "0.000")
            End With
        End If
    End Sub
    Private Sub TxtWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWeight.KeyDown
        Dim Sno As Integer = 0
        Dim TotWt As Double
        If e.KeyCode = Keys.Enter Then
            If (Val(TxtOPWt.Text) > 0) Or (ChkAdjustWt.Checked = True) Then
                TotWt = 0
                With LstAdd
                    For Sno = 0 To .Items.Count - 1
                        TotWt = TotWt + Val(.Items(Sno).SubItems(4).Text)
                    Next
                    ' If the weight exceeds what remains, Yes clamps it to the remainder and No
                    ' keeps the typed value. When it fits and ChkAdjustWt is checked, it is still
                    ' replaced by the remainder.
                    If Val(TotWt) + Val(TxtWeight.Text) > Val(TxtOPWt.Text) Then
                        If MsgBox("Weight Excess Total Weight Adjust Weight", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            TxtWeight.Text = Format(Val(TxtOPWt.Text) - Val(TotWt), "0.000")
                        End If
                    Else
                        If ChkAdjustWt.Checked = True Then
                            TxtWeight.Text = Format(Val(TxtOPWt.Text) - Val(TotWt), "0.000")
                        End If
                    End If
                End With
            End If
            ' Focus stays on the weight until pattern 2 accepts it. A zero weight needs a
            ' confirmation unless the exemption in SkCheck applies.
            TxtWeight.Focus()
            SkCheck(sender, 2)
            If SkChk = False Then Exit Sub
            TxtLessWt.Focus()
            If UCase(Trim(compcode)) = "SRR10" Then
                If MetalType = "M" Then TxtLessWt_KeyDown(TxtLessWt, e)
            ElseIf UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Or UCase(Trim(compcode)) = "SRR85" Then
                If Val(TxtWeight.Text) = 0 And Val(TxtPieces.Text) = 0 Then
                    CboMC.Text = "FIX"
                    CboMC_KeyDown(CboMC, E1)
                End If
            End If
        End If
    End Sub
    Private Sub TxtWeight_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWeight.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Str is late-bound, so any control with a backcolor property works. Pattern 1 gives aqua, 2
    ''' gives transparent and any other value gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' SkChk is reset first, so callers must read it right after the call. Pattern 0 requires
    ''' non-blank text and upper-cases it. Patterns 1 and 2 format to two and three decimals and ask
    ''' before accepting zero. Patterns 3, 5 and 6 format to zero, one and two decimals, and pattern
    ''' 4 upper-cases the text. Any other pattern leaves SkChk False.
    ''' </summary>
    Sub SkCheck(ByVal Str As Object, ByVal Pattern As Integer)
        SkChk = False
        If Pattern = 0 Then
            If Trim(Str.Text) = "" Then
                MsgBox("Don't Allow Empty")
            Else
                Str.text = UCase(Trim(Str.text))
                SkChk = True
            End If
        ElseIf Pattern = 1 Then
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.00")
                ' Because of DefaultButton2, pressing Enter at the prompt answers No and rejects
                ' the zero.
                If MsgBox("Allow Zero", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "M.Raman") = MsgBoxResult.Yes Then
                    SkChk = True
                End If
            Else
                Str.text = Format(Val(Str.text), "0.00")
                SkChk = True
            End If
        ElseIf Pattern = 2 Then
            If Val(Str.Text) = 0 Then
                Str.text = Format(Val(Str.text), "0.000")
                If UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRRAL" Or UCase(Trim(compcode)) = "SRRAM" Or UCase(Trim(compcode)) = "SRR85" Then
                    ' For these codes, a zero weight with a nonzero fixed making charge returns
                    ' without any prompt and with SkChk still False.
                    If Val(TxtMCfix.Text) <> 0 Then
                        Exit Sub
                    End If
                End If

                If MsgBox("Allow Zero", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "M.Raman") = MsgBoxResult.Yes Then
                    SkChk = True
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
            Str.text = Format(Val(Str.text), "0.0")
            SkChk = True
        ElseIf Pattern = 6 Then
            Str.text = Format(Val(Str.text), "0.00")
            SkChk = True
        End If
    End Sub
    ''' <summary>
    ''' Only highlights the amount box. Its other handling is done outside this file.
    ''' </summary>
    Private Sub TxtAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
