' Fills the order-delivery form's wastage, MC and HM boxes from a weight-slab table kept under the
' customer head FIXWASTAGE. FillWastate first resolves that head's code, may stop early for
' certain company codes when a tag number is entered, then reads the HmMcWastage row whose weight
' range holds the net weight. That row is matched by subproduct or by product code, depending on
' SubProductWiseWastage. It leaves its results on the form in StrRateMode, PlusRate, TxtRateId,
' the twelve value boxes and the three mode combos.
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    Private Sub FillWastate()
        Dim RS_JewelMas As SqlClient.SqlDataReader
        Dim cuscode As Double
        ' These two flags are reset before any lookup. If the FIXWASTAGE customer is missing, the
        ' method ends with StrRateMode False and PlusRate 0 and leaves every box untouched.
        StrRateMode = False
        cuscode = 0
        PlusRate = 0
        RS_JewelMas = SKDATA("select * from customer with (nolock) where cusname='FIXWASTAGE'", MainCon)
        If RS_JewelMas.Read = True Then
            If Not RS_JewelMas("CusCode") Is DBNull.Value Then cuscode = Val(RS_JewelMas("cuscode"))
            ' A row that exists but has a null or zero CusCode is treated as missing. The user is
            ' told to create the head and nothing else runs.
            If Val(cuscode) = 0 Then MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ") : Exit Sub
            ' The sub code is the number after the first backtick in the combo text. For example,
            ' "Ring`12" gives 12. With no backtick, InStr returns 0, Mid starts at 1, and Val
            ' reads any leading digits of the whole text.
            RS_JewelMas = SKDATA("Select * from SubProduct with (nolock) where SubCode=" & Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)) & " and isnull(Taged,'')<>'N'", MainCon)
            If RS_JewelMas.Read = True Then
                ' For this fixed list of company codes, a subproduct that is not marked 'N' and
                ' has a tag number keeps the form's current values. The method exits before any
                ' box is cleared.
                If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Then
                    If Trim(TxtTagNo.Text) <> "" Then Exit Sub
                End If
            End If
            If SubProductWiseWastage = True Then
                ' The net weight is rounded to three decimals and tested inclusively against the
                ' slab. For example, "12.3456" becomes 12.346. Rows flagged de='Y' are skipped,
                ' and only the first matching row is read.
                RS_JewelMas = SKDATA("select * from HmMcWastage where isnull(de,'')<>'Y' and cuscode=" & Val(cuscode) & " and " & Format(Val(TxtNetWt.Text), "0.000") & " between fromweight and ToWeight and subcode=" & Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)) & " ", MainCon)
            Else
                RS_JewelMas = SKDATA("select * from HmMcWastage where isnull(de,'')<>'Y' and cuscode=" & Val(cuscode) & " and " & Format(Val(TxtNetWt.Text), "0.000") & " between fromweight and ToWeight and Procode=" & Val(ProCode) & " ", MainCon)
            End If
            ' All twelve boxes are blanked and hidden before the row is applied. A failed lookup
            ' therefore leaves no values from an earlier call. TxtRateId is not cleared here, so a
            ' null Rate keeps its earlier text.
            TxtWasFix.Text = "" : TxtWasPcs.Text = "" : TxtWasPer.Text = "" : TxtWasgm.Text = ""
            TxtMCfix.Text = "" : TxtMCpcs.Text = "" : TxtMCper.Text = "" : TxtMCgm.Text = ""
            TxtHMfix.Text = "" : TxtHMpcs.Text = "" : TxtHMper.Text = "" : TxtHMgm.Text = ""
            TxtMCfix.Visible = False : TxtMCgm.Visible = False : TxtMCpcs.Visible = False : TxtMCper.Visible = False
            TxtHMfix.Visible = False : TxtHMgm.Visible = False : TxtHMpcs.Visible = False : TxtHMper.Visible = False
            TxtWasFix.Visible = False : TxtWasgm.Visible = False : TxtWasPcs.Visible = False : TxtWasPer.Visible = False

            If RS_JewelMas.Read = True Then
                If Not RS_JewelMas("Rate") Is DBNull.Value Then TxtRateId.Text = Format(Val(RS_JewelMas("Rate")), "0.00")
                ' A null Rate concatenated with "" gives "", which Val reads as 0, so StrRateMode
                ' stays False.
                If Val(RS_JewelMas("Rate") & "") > 0 Then StrRateMode = True
                ' The value is rounded to two decimals and then shown with three. For example,
                ' 1.2345 becomes "1.23" and then "1.230".
                If Not RS_JewelMas("WasGm") Is DBNull.Value Then TxtWasgm.Text = Format(Val(Format(Val(RS_JewelMas("wasgm")), "0.00")), "0.000")
                If Not RS_JewelMas("Waspcs") Is DBNull.Value Then TxtWasPcs.Text = Format(Val(Format(Val(RS_JewelMas("waspcs")), "0.00")), "0.000")
                If Not RS_JewelMas("Wasper") Is DBNull.Value Then TxtWasPer.Text = Format(Val((RS_JewelMas("wasper"))), "0.00")
                If Not RS_JewelMas("Wasfix") Is DBNull.Value Then TxtWasFix.Text = Format(Val(Format(Val(RS_JewelMas("wasfix")), "0.00")), "0.000")
                If Not RS_JewelMas("MCGm") Is DBNull.Value Then TxtMCgm.Text = Format(Val(RS_JewelMas("MCgm")), "0.00")
                If Not RS_JewelMas("MCpcs") Is DBNull.Value Then TxtMCpcs.Text = Format(Val(RS_JewelMas("MCpcs")), "0.00")
                If Not RS_JewelMas("MCper") Is DBNull.Value Then TxtMCper.Text = Format(Val(RS_JewelMas("MCper")), "0.00")
                If Not RS_JewelMas("MCfix") Is DBNull.Value Then TxtMCfix.Text = Format(Val(RS_JewelMas("MCfix")), "0.00")
                If Not RS_JewelMas("HMGm") Is DBNull.Value Then TxtHMgm.Text = Format(Val(RS_JewelMas("HMgm")), "0.00")
                If Not RS_JewelMas("HMpcs") Is DBNull.Value Then TxtHMpcs.Text = Format(Val(RS_JewelMas("HMpcs")), "0.00")
                If Not RS_JewelMas("HMper") Is DBNull.Value Then TxtHMper.Text = Format(Val(RS_JewelMas("HMper")), "0.00")
                If Not RS_JewelMas("HMfix") Is DBNull.Value Then TxtHMfix.Text = Format(Val(RS_JewelMas("HMfix")), "0.00")
                If Not RS_JewelMas("RatePlus") Is DBNull.Value Then PlusRate = CDbl(Format(Val(RS_JewelMas("RatePlus")), "0.00"))


                ' Zeros become empty text, so each group below sees an empty box as 0 and moves on
                ' to the next mode.
                TxtWasgm.Text = IIf(Val(TxtWasgm.Text) = 0, "", Format(Val(TxtWasgm.Text), "0.000"))
                TxtWasPcs.Text = IIf(Val(TxtWasPcs.Text) = 0, "", Format(Val(TxtWasPcs.Text), "0.000"))
                TxtWasPer.Text = IIf(Val(TxtWasPer.Text) = 0, "", Format(Val(TxtWasPer.Text), "0.00"))
                TxtWasFix.Text = IIf(Val(TxtWasFix.Text) = 0, "", Format(Val(TxtWasFix.Text), "0.000"))
                TxtMCgm.Text = IIf(Val(TxtMCgm.Text) = 0, "", Format(Val(TxtMCgm.Text), "0.00"))
                TxtMCpcs.Text = IIf(Val(TxtMCpcs.Text) = 0, "", Format(Val(TxtMCpcs.Text), "0.00"))
                TxtMCper.Text = IIf(Val(TxtMCper.Text) = 0, "", Format(Val(TxtMCper.Text), "0.00"))
                TxtMCfix.Text = IIf(Val(TxtMCfix.Text) = 0, "", Format(Val(TxtMCfix.Text), "0.00"))
                TxtHMgm.Text = IIf(Val(TxtHMgm.Text) = 0, "", Format(Val(TxtHMgm.Text), "0.00"))
                TxtHMpcs.Text = IIf(Val(TxtHMpcs.Text) = 0, "", Format(Val(TxtHMpcs.Text), "0.00"))
                TxtHMper.Text = IIf(Val(TxtHMper.Text) = 0, "", Format(Val(TxtHMper.Text), "0.00"))
                TxtHMfix.Text = IIf(Val(TxtHMfix.Text) = 0, "", Format(Val(TxtHMfix.Text), "0.00"))

                ' Each group uses one mode, checked in the order FIX, PCS, %, GM. For example,
                ' HMfix 0, HMpcs 5 and HMper 2 give "PCS", and only TxtHMpcs is shown. The % value
                ' stays in the hidden box's text. When every value is 0, the mode is "NO" and the
                ' fix box is shown.
                If Val(TxtHMfix.Text) > 0 Then
                    CboHm.Text = "FIX" : TxtHMfix.Visible = True
                ElseIf Val(TxtHMpcs.Text) > 0 Then
                    CboHm.Text = "PCS" : TxtHMpcs.Visible = True
                ElseIf Val(TxtHMper.Text) > 0 Then
                    CboHm.Text = "%" : TxtHMper.Visible = True
                ElseIf Val(TxtHMgm.Text) > 0 Then
                    CboHm.Text = "GM" : TxtHMgm.Visible = True
                Else
                    CboHm.Text = "NO" : TxtHMfix.Visible = True
                End If

                ' The MC group uses the same FIX, PCS, %, GM order and the same "NO" fallback as
                ' the HM group above.
                If Val(TxtMCfix.Text) > 0 Then
                    CboMC.Text = "FIX" : TxtMCfix.Visible = True
                ElseIf Val(TxtMCpcs.Text) > 0 Then
                    CboMC.Text = "PCS" : TxtMCpcs.Visible = True
                ElseIf Val(TxtMCper.Text) > 0 Then
                    CboMC.Text = "%" : TxtMCper.Visible = True
                ElseIf Val(TxtMCgm.Text) > 0 Then
                    CboMC.Text = "GM" : TxtMCgm.Visible = True
                Else
                    CboMC.Text = "NO" : TxtMCfix.Visible = True
                End If

                ' The wastage group uses the same order as well, so its mode does not depend on
                ' the HM or MC results.
                If Val(TxtWasFix.Text) > 0 Then
                    CboWas.Text = "FIX" : TxtWasFix.Visible = True
                ElseIf Val(TxtWasPcs.Text) > 0 Then
                    CboWas.Text = "PCS" : TxtWasPcs.Visible = True
                ElseIf Val(TxtWasPer.Text) > 0 Then
                    CboWas.Text = "%" : TxtWasPer.Visible = True
                ElseIf Val(TxtWasgm.Text) > 0 Then
                    CboWas.Text = "GM" : TxtWasgm.Visible = True
                Else
                    CboWas.Text = "NO" : TxtWasFix.Visible = True
                End If

            Else
                ' With no slab row, all boxes stay blank and the combos keep their previous text.
                ' Only the fix boxes are shown, and focus moves to the wastage mode so the user
                ' can enter it by hand.
                TxtWasFix.Visible = True : TxtMCfix.Visible = True : TxtHMfix.Visible = True
                CboWas.Focus()
            End If
        End If
    End Sub
End Class
