' Looks up a smith's wastage, making-charge (MC) and hallmark (HM) terms for the current detail
' row and shows them on the form; the save button hands off to Save. FillWastate takes the smith
' code from the party combo text after a backtick. It queries SmithHmMcWastage for a non-deleted
' slab whose weight range covers the row weight and whose subcode matches. It clears and hides the
' twelve rate boxes, then fills the boxes, grid cells and mode combos from the first matching
' record. StrRateMode is reset on every call and set True only when that record has a positive
' Rate.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Partial Public Class FrmSmithReceipt
    Inherits System.Windows.Forms.Form

    Private Sub FillWastate()
        Dim RsWas As SqlClient.SqlDataReader
        Dim i As Double
        StrRateMode = False
        i = 0

        ' For "ABC SMITHS`42" the backtick is at 11, so Mid reads from 12 and Val gives 42. With
        ' no backtick InStr returns 0, Mid reads the whole text, and a name such as "ABC" gives 0
        ' and the message below.
        i = Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
        ' This exit happens before any reader is opened, so there is nothing to close.
        If Val(i) = 0 Then MsgBox("Invalid Smith") : Exit Sub

        ' The weight comes from column 3 of the current MsfDetails row, formatted to three
        ' decimals, and BETWEEN includes both slab ends. The subcode comes from column 16 of the
        ' current Msf row. Only the first record read is used.
        RsWas = SKDATA("select * from SmithHmMcWastage where isnull(de,'')<>'Y' and cuscode=" & Val(i) & " and " & Format(Val(MsfDetails.Item(MsfDetails.Row, 3) & ""), "0.000") & " between fromweight and ToWeight and Subcode=" & Val(Msf.Item(Msf.Row, 16) & "") & " ", MainCon)

        ' Blanking every box first stops values from an earlier row from surviving when the new
        ' slab leaves a field null.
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

        ' Every box starts hidden; the mode choices below re-show exactly one box in each group.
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

        If RsWas.Read Then
            CboMethod.Text = Trim(RsWas("MethodDetails") & "")
            MsfDetails.Item(MsfDetails.Row, 6) = Trim(RsWas("MethodDetails") & "")

            If Not RsWas("Rate") Is DBNull.Value Then TxtRateId.Text = Format(Val(RsWas("Rate")), "0.00")
            If Val(RsWas("Rate") & "") > 0 Then StrRateMode = True
            ' Gram, piece and fixed wastage are rounded to two decimals before being shown with
            ' three, so 1.2345 becomes 1.23 and then "1.230".
            If Not (RsWas("WasGm") Is DBNull.Value) Then TxtWasgm.Text = Format(Val(Format(Val(RsWas("wasgm")), "0.00")), "0.000")
            If Not (RsWas("Waspcs") Is DBNull.Value) Then TxtWasPcs.Text = Format(Val(Format(Val(RsWas("waspcs")), "0.00")), "0.000")
            If Not (RsWas("Wasper") Is DBNull.Value) Then TxtWasPer.Text = Format(Val(RsWas("wasper")), "0.00")
            If Not (RsWas("Wasfix") Is DBNull.Value) Then TxtWasFix.Text = Format(Val(Format(Val(RsWas("wasfix")), "0.00")), "0.000")

            If Not (RsWas("MCGm") Is DBNull.Value) Then TxtMCgm.Text = Format(Val(RsWas("MCgm")), "0.00")
            If Not (RsWas("MCpcs") Is DBNull.Value) Then TxtMCpcs.Text = Format(Val(RsWas("MCpcs")), "0.00")
            If Not (RsWas("MCper") Is DBNull.Value) Then TxtMCper.Text = Format(Val(RsWas("MCper")), "0.00")
            If Not (RsWas("MCfix") Is DBNull.Value) Then TxtMCfix.Text = Format(Val(RsWas("MCfix")), "0.00")


            If Not (RsWas("HMGm") Is DBNull.Value) Then TxtHMgm.Text = Format(Val(RsWas("HMgm")), "0.00")
            If Not (RsWas("HMpcs") Is DBNull.Value) Then TxtHMpcs.Text = Format(Val(RsWas("HMpcs")), "0.00")
            If Not (RsWas("HMper") Is DBNull.Value) Then TxtHMper.Text = Format(Val(RsWas("HMper")), "0.00")
            If Not (RsWas("HMfix") Is DBNull.Value) Then TxtHMfix.Text = Format(Val(RsWas("HMfix")), "0.00")

            ' A zero becomes blank here, so the mode checks below only ever see positive values.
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

            ' These grid cells are filled straight from the record, not from the boxes: purity in
            ' 12, wastage percent in 7, MC per gram in 9, MC per piece in 10 and HM per piece in
            ' 15. A null field gives "0.00".
            MsfDetails.Item(MsfDetails.Row, 12) = Format(Val(RsWas("Purity") & ""), "0.00")

            MsfDetails.Item(MsfDetails.Row, 7) = Format(Val(RsWas("WasPer") & ""), "0.00")
            MsfDetails.Item(MsfDetails.Row, 9) = Format(Val(RsWas("MCGm") & ""), "0.00")
            MsfDetails.Item(MsfDetails.Row, 10) = Format(Val(RsWas("MCPcs") & ""), "0.00")
            ' Column 8 holds per-piece wastage when it is nonzero, otherwise the fixed wastage;
            ' WasPcs 0 with WasFix 0.5 gives "0.50".
            If Val(RsWas("WasPcs") & "") = 0 Then
                MsfDetails.Item(MsfDetails.Row, 8) = Format(Val(RsWas("WasFix") & ""), "0.00")
            Else
                MsfDetails.Item(MsfDetails.Row, 8) = Format(Val(RsWas("WasPcs") & ""), "0.00")
            End If

            MsfDetails.Item(MsfDetails.Row, 15) = Format(Val(RsWas("HMPcs") & ""), "0.00")

            ' The checks run in the order FIX, PCS, %, GM, and the first positive box sets the
            ' combo. With none positive the mode is NO and the empty fix box is shown.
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
            ' With no matching slab, the three fix boxes are shown empty and focus moves to the
            ' wastage combo so the terms can be entered by hand.
            TxtWasFix.Visible = True
            TxtMCfix.Visible = True
            TxtHMfix.Visible = True
            CboWas.Focus()
        End If
        ' Both branches reach this close.
        RsWas.Close()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' The button only delegates to Save.
        Save()
    End Sub
End Class
