' Fills the wastage, MC and HM charge fields of the issue form from a rate table, choosing the row
' whose weight band contains the item's net weight. FillWastate first resolves the account code of
' the FIXWASTAGE customer head. It then queries HmMcWastage by sub-product or by ProCode,
' depending on SubProductWiseWastage. The row's values go into twelve text boxes with zeros
' blanked, and CboHm, CboMC and CboWas each get a mode, with only the matching box shown. It also
' sets the form-level StrRateMode and PlusRate values.
Imports System.Data.SqlClient

Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    Private Sub FillWastate()
        Dim SqlStr As String
        Dim rsWast As SqlDataReader
        ' These resets happen before any early exit, so StrRateMode and PlusRate end up False and
        ' 0 whenever no rate row is loaded.
        StrRateMode = False
        Dim FixCusCode As Double = 0
        PlusRate = 0
        ' All rate rows are stored under this customer head. If it is missing, the method ends
        ' here and leaves the text boxes and combos untouched.
        rsWast = SKDATA("select * from customer with (nolock) where cusname='" & "FIXWASTAGE" & "'", MainCon)
        If rsWast.Read = True Then
            If rsWast.Item("CusCode") IsNot DBNull.Value Then FixCusCode = Val(rsWast.Item("cuscode"))
            ' A head that exists but has a null or zero CusCode stops the fill with a prompt.
            ' Every later query needs a non-zero cuscode.
            If Val(FixCusCode) = 0 Then MsgBox("Create First this Head " & "FIXWASTAGE" & " in AcHeadMaster ") : Exit Sub
            ' The sub-product code is the text after the backtick in the combo: "RING`12" gives
            ' InStr 5, Mid from 6, Val 12. With no backtick, InStr returns 0 and Val reads the
            ' whole text, so "RING" gives 0.
            rsWast = SKDATA("Select * from SubProduct with (nolock) where SubCode=" & Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)) & " and isnull(Taged,'')<>'N'", MainCon)
            If rsWast.Read = True Then
                ' For the listed company codes, a tagged sub-product (Taged not 'N') whose tag
                ' number is already entered keeps its current charges and is not refilled.
                If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Then
                    If Trim(TxtTagNo.Text) <> "" Then Exit Sub
                End If
            End If
            ' This flag decides whether rate rows are keyed by the sub-product code parsed above
            ' or by the product code in ProCode.
            If SubProductWiseWastage = True Then
                ' The net weight is written as a literal with three decimals and must fall inside
                ' the row's band: TxtNetWt "5.5" becomes 5.500 between fromweight and ToWeight.
                ' Rows with de = 'Y' are skipped.
                SqlStr = "select * from HmMcWastage where isnull(de,'')<>'Y' and cuscode=" & Val(FixCusCode) & " and " & Format(Val(TxtNetWt.Text), "0.000") & " between fromweight and ToWeight and subcode=" & Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)) & " "
                rsWast = SKDATA(SqlStr, MainCon)
            Else
                SqlStr = "select * from HmMcWastage where isnull(de,'')<>'Y' and cuscode=" & Val(FixCusCode) & " and " & Format(Val(TxtNetWt.Text), "0.000") & " between fromweight and ToWeight and Procode=" & Val(ProCode) & " "
                rsWast = SKDATA(SqlStr, MainCon)
            End If

            ' All twelve boxes are cleared and hidden first, so values from a previous item never
            ' survive into a row that leaves a column null.
            TxtWasFix.Text = ""
            TxtWasPcs.Text = ""
            TxtWasPer.Text = ""
            TxtWasgm.Text = ""
            TxtMCfix.Text = ""
            TxtMCpcs.Text = ""
            TxtMCper.Text = ""
            TxtMCgm.Text = ""
            TxtHMfix.Text = ""
            TxtHMpcs.Text = ""
            TxtHMper.Text = ""
            TxtHMgm.Text = ""
            TxtMCfix.Visible = False
            TxtMCgm.Visible = False
            TxtMCpcs.Visible = False
            TxtMCper.Visible = False
            TxtHMfix.Visible = False
            TxtHMgm.Visible = False
            TxtHMpcs.Visible = False
            TxtHMper.Visible = False
            TxtWasFix.Visible = False
            TxtWasgm.Visible = False
            TxtWasPcs.Visible = False
            TxtWasPer.Visible = False
            ' Only the first matching row is used, even when weight bands overlap.
            If rsWast.Read = True Then
                If rsWast.Item("Rate") IsNot DBNull.Value Then TxtRateId.Text = Format(Val(rsWast.Item("Rate")), "0.00")
                ' A positive Rate switches StrRateMode on. A null Rate becomes "" through the
                ' concatenation, and Val of that gives 0.
                If Val(rsWast.Item("Rate") & "") > 0 Then StrRateMode = True
                ' Wastage grams, pieces and fixed values are rounded to two decimals and then
                ' shown with three: 1.2345 becomes "1.23", then "1.230".
                If rsWast.Item("WasGm") IsNot DBNull.Value Then TxtWasgm.Text = Format(Val(Format(Val(rsWast.Item("wasgm")), "0.00")), "0.000")
                If rsWast.Item("Waspcs") IsNot DBNull.Value Then TxtWasPcs.Text = Format(Val(Format(Val(rsWast.Item("waspcs")), "0.00")), "0.000")
                If rsWast.Item("Wasper") IsNot DBNull.Value Then TxtWasPer.Text = Format(Val(rsWast.Item("wasper")), "0.00")
                If rsWast.Item("Wasfix") IsNot DBNull.Value Then TxtWasFix.Text = Format(Val(Format(Val(rsWast.Item("wasfix")), "0.00")), "0.000")
                If rsWast.Item("MCGm") IsNot DBNull.Value Then TxtMCgm.Text = Format(Val(rsWast.Item("MCgm")), "0.00")
                If rsWast.Item("MCpcs") IsNot DBNull.Value Then TxtMCpcs.Text = Format(Val(rsWast.Item("MCpcs")), "0.00")
                If rsWast.Item("MCper") IsNot DBNull.Value Then TxtMCper.Text = Format(Val(rsWast.Item("MCper")), "0.00")
                If rsWast.Item("MCfix") IsNot DBNull.Value Then TxtMCfix.Text = Format(Val(rsWast.Item("MCfix")), "0.00")
                If rsWast.Item("HMGm") IsNot DBNull.Value Then TxtHMgm.Text = Format(Val(rsWast.Item("HMgm")), "0.00")
                If rsWast.Item("HMpcs") IsNot DBNull.Value Then TxtHMpcs.Text = Format(Val(rsWast.Item("HMpcs")), "0.00")
                If rsWast.Item("HMper") IsNot DBNull.Value Then TxtHMper.Text = Format(Val(rsWast.Item("HMper")), "0.00")
                If rsWast.Item("HMfix") IsNot DBNull.Value Then TxtHMfix.Text = Format(Val(rsWast.Item("HMfix")), "0.00")
                ' PlusRate takes the extra rate rounded to two decimals. It stays 0 when the
                ' column is null.
                If rsWast.Item("RatePlus") IsNot DBNull.Value Then PlusRate = Format(Val(rsWast.Item("RatePlus")), "0.00")

                ' Zero values are blanked so that only charges that apply show a number. Val of ""
                ' is 0, so the mode checks below treat blank as zero.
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

                ' Each group picks one mode in fixed priority FIX, PCS, %, GM. For example, a row
                ' with both HMpcs 50 and HMgm 2 shows only PCS.
                If Val(TxtHMfix.Text) > 0 Then
                    CboHm.Text = "FIX" : TxtHMfix.Visible = True
                ElseIf Val(TxtHMpcs.Text) > 0 Then
                    CboHm.Text = "PCS" : TxtHMpcs.Visible = True
                ElseIf Val(TxtHMper.Text) > 0 Then
                    CboHm.Text = "%" : TxtHMper.Visible = True
                ElseIf Val(TxtHMgm.Text) > 0 Then
                    CboHm.Text = "GM" : TxtHMgm.Visible = True
                Else
                    ' When no HM value is positive, the mode is NO and the empty FIX box is shown,
                    ' so the group still has a visible input.
                    CboHm.Text = "NO" : TxtHMfix.Visible = True
                End If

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
                ' With no rate row for this weight, all three groups show their FIX box empty.
                ' Focus moves to the wastage mode combo so the user can enter charges by hand.
                TxtWasFix.Visible = True : TxtMCfix.Visible = True : TxtHMfix.Visible = True
                CboWas.Focus()
            End If
        End If
    End Sub

End Class
