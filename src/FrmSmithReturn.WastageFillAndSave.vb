' Looks up the chosen smith's wastage, making-charge (MC) and hallmark (HM) terms for the current
' details row, and shows them in the form's text boxes, combo boxes and grid cells. The save
' button passes straight to Save. FillWastate takes the smith code from CmbParty and queries
' SmithHmMcWastage for a non-deleted row. That row must have a weight band holding the row's
' weight and a Subcode equal to column 16 of Msf's current row, so Msf must be on the item being
' priced. All twelve rate boxes are cleared and hidden, then only the box for each charge's chosen
' mode is shown. StrRateMode is True only when the matched row has a positive Rate.
Imports System.Data.SqlClient
Partial Public Class FrmSmithReturn
    Inherits System.Windows.Forms.Form

    Private Sub FillWastate()
        With MsfDetails
            Dim Rsflx As SqlDataReader
            StrRateMode = False
            Dim SmithCode As Double = 0
            ' The code is the text after the first backtick, e.g. "Name`105" gives 105. With no
            ' backtick InStr returns 0, so the whole text is parsed, and non-numeric text gives 0.
            SmithCode = Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1)))
            ' Exits before any box is cleared, so the previous row's values stay on screen.
            If Val(SmithCode) = 0 Then MsgBox("Invalid Smith") : Exit Sub
            ' The weight in column 3 is formatted to three decimals and tested with BETWEEN, which
            ' includes both band ends. Only the first matching row is read below.
            Rsflx = conset.SKDATA("select * from SmithHmMcWastage where isnull(de,'')<>'Y' and cuscode=" & Val(SmithCode) & " and " & Format(Val(MsfDetails(MsfDetails.Row, 3) & ""), "0.000") & " between fromweight and ToWeight and Subcode=" & Val(Msf(Msf.Row, 16) & "") & " ", conset.MainCon)
            ' Clearing and hiding everything first means no value from a previous row survives
            ' when nothing matches.
            TxtWasFix.Text = "" : TxtWasPcs.Text = "" : TxtWasPer.Text = "" : TxtWasgm.Text = ""
            TxtMCfix.Text = "" : TxtMCpcs.Text = "" : TxtMCper.Text = "" : TxtMCgm.Text = ""
            TxtHMfix.Text = "" : TxtHMpcs.Text = "" : TxtHMper.Text = "" : TxtHMgm.Text = ""
            TxtMCfix.Visible = False : TxtMCgm.Visible = False : TxtMCpcs.Visible = False : TxtMCper.Visible = False
            TxtHMfix.Visible = False : TxtHMgm.Visible = False : TxtHMpcs.Visible = False : TxtHMper.Visible = False
            TxtWasFix.Visible = False : TxtWasgm.Visible = False : TxtWasPcs.Visible = False : TxtWasPer.Visible = False

            If Rsflx.Read Then
                ' A null Rate leaves TxtRateId with its earlier text rather than clearing it.
                If Not Rsflx("Rate") Is DBNull.Value Then TxtRateId.Text = Format(Val(Rsflx("Rate")), "0.00")
                If Val(Rsflx("Rate") & "") > 0 Then StrRateMode = True
                ' Rounds to two decimals, then shows three, e.g. 1.2345 becomes 1.23 and then
                ' "1.230".
                If Not Rsflx("WasGm") Is DBNull.Value Then TxtWasgm.Text = Format(Val(Format(Val(Rsflx("wasgm")), "0.00")), "0.000")
                If Not Rsflx("Waspcs") Is DBNull.Value Then TxtWasPcs.Text = Format(Val(Format(Val(Rsflx("waspcs")), "0.00")), "0.000")
                If Not Rsflx("Wasper") Is DBNull.Value Then TxtWasPer.Text = Format(Val(Rsflx("wasper")), "0.00")
                If Not Rsflx("Wasfix") Is DBNull.Value Then TxtWasFix.Text = Format(Val(Format(Val(Rsflx("wasfix")), "0.00")), "0.000")
                If Not Rsflx("MCGm") Is DBNull.Value Then TxtMCgm.Text = Format(Val(Rsflx("MCgm")), "0.00")
                If Not Rsflx("MCpcs") Is DBNull.Value Then TxtMCpcs.Text = Format(Val(Rsflx("MCpcs")), "0.00")
                If Not Rsflx("MCper") Is DBNull.Value Then TxtMCper.Text = Format(Val(Rsflx("MCper")), "0.00")
                If Not Rsflx("MCfix") Is DBNull.Value Then TxtMCfix.Text = Format(Val(Rsflx("MCfix")), "0.00")
                If Not Rsflx("HMGm") Is DBNull.Value Then TxtHMgm.Text = Format(Val(Rsflx("HMgm")), "0.00")
                If Not Rsflx("HMpcs") Is DBNull.Value Then TxtHMpcs.Text = Format(Val(Rsflx("HMpcs")), "0.00")
                If Not Rsflx("HMper") Is DBNull.Value Then TxtHMper.Text = Format(Val(Rsflx("HMper")), "0.00")
                If Not Rsflx("HMfix") Is DBNull.Value Then TxtHMfix.Text = Format(Val(Rsflx("HMfix")), "0.00")

                ' Zero values become blank so the mode choice below treats them as unset.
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

                ' Grid cells come straight from the reader. A null column gives "0.00" because
                ' appending "" turns DBNull into an empty string and Val returns 0.
                .Item(.Row, 12) = Format(Val(Rsflx("Purity") & ""), "0.00")
                .Item(.Row, 7) = Format(Val(Rsflx("WasPer") & ""), "0.00")
                .Item(.Row, 9) = Format(Val(Rsflx("MCGm") & ""), "0.00")
                .Item(.Row, 10) = Format(Val(Rsflx("MCPcs") & ""), "0.00")
                ' Column 8 holds per-piece wastage when it is nonzero, otherwise fixed wastage;
                ' e.g. WasPcs 0 and WasFix 2.5 writes "2.50".
                If Val(Rsflx("WasPcs") & "") = 0 Then
                    .Item(.Row, 8) = Format(Val(Rsflx("WasFix") & ""), "0.00")
                Else
                    .Item(.Row, 8) = Format(Val(Rsflx("WasPcs") & ""), "0.00")
                End If
                .Item(.Row, 15) = Format(Val(Rsflx("HMPcs") & ""), "0.00")
                ' Priority is FIX, then PCS, then %, then GM; the first positive value sets the
                ' mode and only its box is shown. For example, HMpcs 10 with HMgm 0.5 picks "PCS".
                ' If none is positive, "NO" is chosen and the fix box is shown for manual entry.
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
                ' Same priority order as the hallmark choice above.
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
                ' Same priority order, applied to wastage.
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
                Rsflx.Close()
            Else
                ' With no matching band, only the fix boxes are shown and focus goes to CboWas, so
                ' the user can enter the terms by hand.
                TxtWasFix.Visible = True
                TxtMCfix.Visible = True
                TxtHMfix.Visible = True
                Rsflx.Close()
                CboWas.Focus()
            End If

        End With
    End Sub
    ''' <summary>
    ''' All save logic lives in Save; the click handler only delegates.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Save()
    End Sub

End Class
