' Handles keys and focus for the screen's stone, charge and weight fields. The stone product and
' subproduct combos are filled from Product and SubProduct on MainCon, and their codes are read
' back from the Name`Code text each entry holds. Escape on the stone product and the Save button
' both call save. For a fixed set of company codes, the IGI amount replaces any IGI row in LstAdd
' by filling the stone fields and calling their key handlers in entry order. Enter on the net
' weight derives it from gross and less weight, then loads the Was, MC and HM charges from an
' order line or from the charge table held under the FIXWASTAGE customer. Shared handlers give
' focus colours, Enter-to-next and a figures-only key filter.
Imports System.Data.SqlClient

' The control events of the screen: the handlers of its sibling screens
' where they have one for the same control, else the focus colours, Enter to the next field and
' the figures' key filter that its other fields have.
Partial Class frmTagedPCUpDate


    Private Sub CboPCW_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCW.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' An empty unit stops here, so stone entry cannot move on without one. F1 reloads the
            ' three choices.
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

    Private Sub CboStProcode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStProcode.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboStProcode.Text) = "" Then MsgBox("Invalid Stone Name") : Exit Sub
            ' The product code is whatever follows the first backtick, read with Val, so "RUBY`12"
            ' gives 12. A text with no backtick makes InStr return 0, Mid then takes the whole
            ' text, and Val of "RUBY" is 0, which matches no product.
            CboStSubcode = SKFillCombo1(CboStSubcode, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and isnull(metal,'') in ('D','T') and procode=@Procode order by SubProName", MainCon, "", 1, "@Procode", Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))))
            CboStSubcode.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists only active products whose metal is T or D. The subproduct list loaded at
            ' Enter keeps the same metal filter and narrows it to the chosen product code.
            CboStProcode = FillComboBox1(CboStProcode, "select ProName Name,ProCode Code from Product where isnull(active,'')<>'N' and isnull(metal,'') in('T','D') order by ProName", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape on the stone product runs the same save as the Save button.
            save()
        End If
    End Sub


    Private Sub CboStSubcode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStSubcode.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 reloads the subproducts for the product now in CboStProcode, using the query the
            ' product's Enter runs.
            CboStSubcode = SKFillCombo1(CboStSubcode, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and isnull(metal,'') in ('D','T') and procode=@Procode order by SubProName", MainCon, "", 1, "@Procode", Val(Trim(Mid(CboStProcode.Text, InStr(Trim(CboStProcode.Text), "`") + 1))))
        ElseIf e.KeyCode = Keys.Enter Then
            ' An empty subproduct shows a message and keeps focus here. Otherwise entry moves on
            ' to the stone tag type.
            If Trim(CboStSubcode.Text) = "" Then
                MsgBox("Fill Ston Sub ProName")
            Else
                CboStTagType.Focus()
            End If
        End If
    End Sub

    Private Sub CboTagType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboTagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTagType.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboSize.Focus()
        End If
    End Sub

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        save()
    End Sub

    Private Sub TxtIGIAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGIAmount.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtIGIAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtIGIAmount.KeyDown
        ' The same company-code list appears in this handler and in both IGI KeyPress filters, so
        ' a code added to one has to be added to all three to keep typing and Enter consistent.
        ' The codes are compared trimmed and upper-cased.
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then
            If e.KeyCode = 13 Then
                ' A zero or blank amount adds nothing and moves straight to the stone subproduct,
                ' so any earlier IGI row is kept.
                If Val(TxtIGIAmount.Text) = 0 Then
                    CboStSubcode.Focus()
                    Exit Sub
                End If
                ' IGIChargesSubCode must be a positive subcode before any row is removed or added,
                ' so a missing setting leaves LstAdd untouched.
                If Val(IGIChargesSubCode) <= 0 Then
                    MsgBox("Invalid IGI Charges SubCode, Kindly UpDate ParamControl")
                    Exit Sub
                End If
                With LstAdd
' Every row whose sub-item 9 equals the IGI subcode is removed, so entering an amount again
' replaces the row instead of adding a second one. The loop restarts after each removal because
' the indices shift. With matches at rows 1 and 3, row 1 goes, the old row 3 becomes row 2 and
' goes on the next pass, and a last pass finds none.
REMOVE_ADDITIONAL:
                    For i As Integer = 0 To .Items.Count - 1
                        If Val(.Items.Item(i).SubItems(9).Text) = Val(IGIChargesSubCode) Then
                            .Items.RemoveAt(i)
                            GoTo REMOVE_ADDITIONAL
                        End If
                    Next
                End With
                ' The subproduct combo is refilled with just the IGI subcode, and only if that
                ' subcode is active and its metal is D or T.
                CboStSubcode = SKFillCombo1(CboStSubcode, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and isnull(metal,'') in ('D','T') and SubCode=@SubCode order by SubProName", MainCon, "", 1, "@SubCode", Val(IGIChargesSubCode))
                ' Exactly one match is needed. With none, or with several, no row is built and the
                ' message is shown instead.
                If CboStSubcode.Items.Count = 1 Then
                    CboStSubcode.Text = CboStSubcode.Items.Item(0)
                    ' The stone fields are filled in the order a user would type them, each
                    ' followed by a call to its key handler with E1: subproduct, unit, pieces,
                    ' weight, rate, and last the amount, which is not set here.
                    CboStSubcode_KeyDown(CboStSubcode, E1)
                    CboPCW.Text = "PIECES"
                    Call CboPCW_KeyDown(CboPCW, E1)
                    ' The IGI line is one piece of zero weight with the IGI amount as its rate, so
                    ' entering 500 gives 1 piece, weight 0 and rate 500.
                    TxtStPcs.Text = 1
                    Call TxtStPcs_KeyDown(TxtStPcs, E1)
                    TxtStWt.Text = 0
                    Call TxtStWt_KeyDown(TxtStWt, E1)
                    TxtStRate.Text = Val(TxtIGIAmount.Text)
                    Call TxtStRate_KeyDown(TxtStRate, E1)
                    Call TxtStAmt_KeyDown(TxtStAmt, E1)
                Else
                    MsgBox("IGI Charges SubCode Problem, Kindly Call Vendor")
                End If
            Else
            End If
        Else
            ' For company codes outside the list the key is only marked handled, and nothing is
            ' added.
            e.Handled = True
        End If
    End Sub


    Private Sub TxtIGIAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtIGIAmount.KeyPress
        ' For the listed codes every key passes unfiltered. For any other code each key is
        ' swallowed, so the field cannot be typed into.
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then
            Exit Sub
        End If
        e.Handled = True
    End Sub


    Private Sub TxtIGIAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGIAmount.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtIGIRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtIGIRate.KeyPress
        ' The same gate for the IGI rate: listed codes type freely, and all others have every key
        ' swallowed.
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Then
            Exit Sub
        End If
        e.Handled = True
    End Sub


    Private Sub TxtIGIRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtIGIRate.Leave
        BackColorSk(sender, 0)
    End Sub



    Private Sub TxtNetWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNetWt.KeyDown
        ' tmpCustId stays 0 when the FIXWASTAGE row's CusCode is null, which triggers the message
        ' below.
        Dim tmpCustId As Double
        Dim compRs As SqlClient.SqlDataReader
        If e.KeyCode = Keys.Enter Then
            ' Zero net weight with zero rate means a rate-only item. The net box is cleared and
            ' only the Rate of the charge row is fetched; no weight slab applies, since there is
            ' no weight.
            If Val(TxtNetWt.Text) = 0 And Val(TxtRateId.Text) = 0 Then
                TxtNetWt.Text = ""


                ' The FIXWASTAGE customer's code keys the charge table. If that customer row is
                ' missing, nothing is looked up and focus still moves to the rate box.
                compRs = SKDATA("select * from customer with (nolock) where cusname='FIXWASTAGE'", MainCon)
                If compRs.Read Then
                    If compRs.Item("CusCode") IsNot System.DBNull.Value Then tmpCustId = Val(compRs.Item("cuscode"))
                    If Val(tmpCustId) = 0 Then MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ") : Exit Sub

                    ' An order number makes the matching undelivered JewelOrder line, on TranCon,
                    ' the source of the charges. Otherwise the charge table on MainCon is used.
                    If Trim(TxtOrdRepNo.Text) <> "" Then
                        compRs = SKReader("select 0 RatePlus,* from JewelOrder where isnull(de,'')<>'Y' and OrderNo=@OrderNo and StoneLine=@StoneLine and Subcode=@Subcode and isnull(Delivered,'')<>'Y' ", TranCon, "@OrderNo", Trim(TxtOrdRepNo.Text), "@StoneLine", Val(TxtOrdLine.Text), "@Subcode", Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))))
                    Else
                        If SubProductWiseWastage Then
                            ' The branch is CboBranchTo's code when it is non-zero, otherwise
                            ' CboBranch's code. So a blank transfer branch with "MAIN`3" in
                            ' CboBranch searches branch 3.
                            compRs = SKReader("select * from HmMcWastage with (nolock) where isnull(de,'')<>'Y' and cuscode=@Cuscode and Subcode=@Subcode and isnull(TagType,0)=@TagType and isnull(Branch,0)=@Branch Order by UpDated Desc, UpTime Desc", MainCon, "@Cuscode", Val(tmpCustId), "@Subcode", Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))), "@TagType", Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))), "@Branch", IIf(Val(Trim(Mid(CboBranchTo.Text, InStr(Trim(CboBranchTo.Text), "`") + 1))) = 0, Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), Val(Trim(Mid(CboBranchTo.Text, InStr(Trim(CboBranchTo.Text), "`") + 1)))))
                        Else
                            compRs = SKReader("select * from HmMcWastage with (nolock) where isnull(de,'')<>'Y' and cuscode=@Cuscode and Procode=@Procode and isnull(Branch,0)=@Branch Order by UpDated Desc, UpTime Desc ", MainCon, "@Cuscode", Val(tmpCustId), "@Procode", Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))), "@Branch", IIf(Val(Trim(Mid(CboBranchTo.Text, InStr(Trim(CboBranchTo.Text), "`") + 1))) = 0, Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), Val(Trim(Mid(CboBranchTo.Text, InStr(Trim(CboBranchTo.Text), "`") + 1)))))
                        End If
                    End If
                    ' Only the newest row counts, by UpDated and then UpTime. With no row the rate
                    ' box keeps its current value.
                    If compRs.Read Then
                        TxtRateId.Text = Format(Val(compRs.Item("Rate") & ""), "0.00")
                    End If
                End If
                TxtRateId.Focus() : Exit Sub
            ElseIf Val(TxtNetWt.Text) = 0 And Val(TxtRateId.Text) <> 0 Then
                TxtRemarks.Focus() : Exit Sub
            End If

            ' Gross and less weight are each rounded to three decimals before subtracting, so
            ' 10.2345 minus 1.1 gives 10.235 minus 1.100, which is 9.135.
            TxtNetWt.Text = Format(Val(Format(Val(TxtGrsWt.Text), "0.000")) - Val(Format(Val(TxtLessWt.Text), "0.000")), "0.000")

            ' Unlike the rate-only path, a missing FIXWASTAGE row here shows the message and
            ' stops, with the computed net weight already in place.
            compRs = SKDATA("select * from customer with (nolock) where cusname='FIXWASTAGE'", MainCon)
            If compRs.Read Then
                If compRs.Item("CusCode") IsNot System.DBNull.Value Then tmpCustId = Val(compRs.Item("cuscode"))
                If Val(tmpCustId) = 0 Then MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ") : Exit Sub

                If Trim(TxtOrdRepNo.Text) <> "" Then
                    compRs = SKReader("select 0 RatePlus,* from JewelOrder where isnull(de,'')<>'Y' and OrderNo=@OrderNo and StoneLine=@StoneLine and Subcode=@Subcode and isnull(Delivered,'')<>'Y' ", TranCon, "@OrderNo", Trim(TxtOrdRepNo.Text), "@StoneLine", Val(TxtOrdLine.Text), "@Subcode", Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))))
                Else
                    If SubProductWiseWastage Then
                        ' The row chosen is the newest slab whose inclusive FromWeight to ToWeight
                        ' range covers the net weight, so a net of 9.135 matches a slab from 5.000
                        ' to 10.000.
                        compRs = SKReader("select * from HmMcWastage with (nolock) where isnull(de,'')<>'Y' and cuscode=@Cuscode and @NetWt between fromweight and ToWeight and Subcode=@Subcode and isnull(TagType,0)=@TagType and isnull(Branch,0)=@Branch Order by UpDated Desc, UpTime Desc", MainCon, "@Cuscode", Val(tmpCustId), "@NetWt", Val(Format(Val(TxtNetWt.Text), "0.000")), "@Subcode", Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))), "@TagType", Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))), "@Branch", IIf(Val(Trim(Mid(CboBranchTo.Text, InStr(Trim(CboBranchTo.Text), "`") + 1))) = 0, Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), Val(Trim(Mid(CboBranchTo.Text, InStr(Trim(CboBranchTo.Text), "`") + 1)))))
                    Else
                        compRs = SKReader("select * from HmMcWastage with (nolock) where isnull(de,'')<>'Y' and cuscode=@Cuscode and @NetWt between fromweight and ToWeight and Procode=@Procode and isnull(Branch,0)=@Branch Order by UpDated Desc, UpTime Desc ", MainCon, "@Cuscode", Val(tmpCustId), "@NetWt", Val(Format(Val(TxtNetWt.Text), "0.000")), "@Procode", Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))), "@Branch", IIf(Val(Trim(Mid(CboBranchTo.Text, InStr(Trim(CboBranchTo.Text), "`") + 1))) = 0, Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), Val(Trim(Mid(CboBranchTo.Text, InStr(Trim(CboBranchTo.Text), "`") + 1)))))
                    End If
                End If

                ' All twelve charge boxes are cleared and hidden first, so values from the
                ' previous tag cannot carry over. Each group then shows at most one box below.
                TxtWasFix.Text = "" : TxtWasPcs.Text = "" : TxtWasPer.Text = "" : TxtWasgm.Text = ""
                TxtMCfix.Text = "" : TxtMCpcs.Text = "" : TxtMCper.Text = "" : TxtMCgm.Text = ""
                TxtHMfix.Text = "" : TxtHMpcs.Text = "" : TxtHMper.Text = "" : TxtHMgm.Text = ""

                TxtMCfix.Visible = False : TxtMCgm.Visible = False : TxtMCpcs.Visible = False : TxtMCper.Visible = False
                TxtHMfix.Visible = False : TxtHMgm.Visible = False : TxtHMpcs.Visible = False : TxtHMper.Visible = False
                TxtWasFix.Visible = False : TxtWasgm.Visible = False : TxtWasPcs.Visible = False : TxtWasPer.Visible = False

                If compRs.Read Then
                    ' Null columns leave their box empty. Wastage is formatted to three decimals,
                    ' and the MC and HM charges to two.
                    If compRs.Item("WasGm") IsNot System.DBNull.Value Then TxtWasgm.Text = Format(Val(Format(Val(compRs.Item("wasgm")), "0.000")), "0.000")
                    If compRs.Item("Waspcs") IsNot System.DBNull.Value Then TxtWasPcs.Text = Format(Val(Format(Val(compRs.Item("waspcs")), "0.000")), "0.000")
                    If compRs.Item("Wasper") IsNot System.DBNull.Value Then TxtWasPer.Text = Format(Val(compRs.Item("wasper")), "0.000")
                    If compRs.Item("Wasfix") IsNot System.DBNull.Value Then TxtWasFix.Text = Format(Val(Format(Val(compRs.Item("wasfix")), "0.000")), "0.000")

                    If compRs.Item("MCGm") IsNot System.DBNull.Value Then TxtMCgm.Text = Format(Val(compRs.Item("MCgm")), "0.00")
                    If compRs.Item("MCpcs") IsNot System.DBNull.Value Then TxtMCpcs.Text = Format(Val(compRs.Item("MCpcs")), "0.00")
                    If compRs.Item("MCper") IsNot System.DBNull.Value Then TxtMCper.Text = Format(Val(compRs.Item("MCper")), "0.00")
                    If compRs.Item("MCfix") IsNot System.DBNull.Value Then TxtMCfix.Text = Format(Val(compRs.Item("MCfix")), "0.00")

                    If compRs.Item("HMGm") IsNot System.DBNull.Value Then TxtHMgm.Text = Format(Val(compRs.Item("HMgm")), "0.00")
                    If compRs.Item("HMpcs") IsNot System.DBNull.Value Then TxtHMpcs.Text = Format(Val(compRs.Item("HMpcs")), "0.00")
                    If compRs.Item("HMper") IsNot System.DBNull.Value Then TxtHMper.Text = Format(Val(compRs.Item("HMper")), "0.00")
                    If compRs.Item("HMfix") IsNot System.DBNull.Value Then TxtHMfix.Text = Format(Val(compRs.Item("HMfix")), "0.00")

                    ' PlusRate comes from RatePlus. An order line always gives 0 here, because its
                    ' query selects 0 as RatePlus.
                    If compRs.Item("RatePlus") IsNot System.DBNull.Value Then PlusRate = Format(Val(compRs.Item("RatePlus")), "0.00")

                    ' Zero values are shown as blanks, so the choices below treat them as absent.
                    TxtWasgm.Text = IIf(Val(TxtWasgm.Text) = 0, "", Format(Val(TxtWasgm.Text), "0.000"))
                    TxtWasPcs.Text = IIf(Val(TxtWasPcs.Text) = 0, "", Format(Val(TxtWasPcs.Text), "0.000"))
                    TxtWasPer.Text = IIf(Val(TxtWasPer.Text) = 0, "", Format(Val(TxtWasPer.Text), "0.000"))
                    TxtWasFix.Text = IIf(Val(TxtWasFix.Text) = 0, "", Format(Val(TxtWasFix.Text), "0.000"))

                    TxtMCgm.Text = IIf(Val(TxtMCgm.Text) = 0, "", Format(Val(TxtMCgm.Text), "0.00"))
                    TxtMCpcs.Text = IIf(Val(TxtMCpcs.Text) = 0, "", Format(Val(TxtMCpcs.Text), "0.00"))
                    TxtMCper.Text = IIf(Val(TxtMCper.Text) = 0, "", Format(Val(TxtMCper.Text), "0.00"))
                    TxtMCfix.Text = IIf(Val(TxtMCfix.Text) = 0, "", Format(Val(TxtMCfix.Text), "0.00"))

                    TxtHMgm.Text = IIf(Val(TxtHMgm.Text) = 0, "", Format(Val(TxtHMgm.Text), "0.00"))
                    TxtHMpcs.Text = IIf(Val(TxtHMpcs.Text) = 0, "", Format(Val(TxtHMpcs.Text), "0.00"))
                    TxtHMper.Text = IIf(Val(TxtHMper.Text) = 0, "", Format(Val(TxtHMper.Text), "0.00"))
                    TxtHMfix.Text = IIf(Val(TxtHMfix.Text) = 0, "", Format(Val(TxtHMfix.Text), "0.00"))

                    ' Each group picks the first non-zero kind in the order FIX, PCS, %, GM. For
                    ' example, HM pieces 50 with HM percent 2 gives PCS, and only TxtHMpcs is
                    ' shown. If all are zero the kind is NO and the empty fix box is shown.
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

                    ' Wastage uses the same order and also puts focus on the box it shows, or on
                    ' CboWas when the kind is NO.
                    If Val(TxtWasFix.Text) > 0 Then
                        CboWas.Text = "FIX" : TxtWasFix.Visible = True : TxtWasFix.Focus()
                    ElseIf Val(TxtWasPcs.Text) > 0 Then
                        CboWas.Text = "PCS" : TxtWasPcs.Visible = True : TxtWasPcs.Focus()
                    ElseIf Val(TxtWasPer.Text) > 0 Then
                        CboWas.Text = "%" : TxtWasPer.Visible = True : TxtWasPer.Focus()
                    ElseIf Val(TxtWasgm.Text) > 0 Then
                        CboWas.Text = "GM" : TxtWasgm.Visible = True : TxtWasgm.Focus()
                    Else
                        CboWas.Text = "NO" : TxtWasFix.Visible = True : CboWas.Focus()
                    End If
                Else
                    ' With no matching slab row, only the three empty fix boxes are shown, and the
                    ' charge kinds are left as they were.
                    TxtWasFix.Visible = True : TxtMCfix.Visible = True : TxtHMfix.Visible = True
                    CboWas.Focus()
                End If

                If ChkDefaultHUID.Checked = True And Trim(TxtDealerTagID.Text) = "" Then TxtDealerTagID.Text = "HUID"
                ' Every lookup that gets this far ends with focus on the dealer tag field. HUID is
                ' pre-filled there only when the default box is ticked and the field is empty.
                TxtDealerTagID.Focus()
            Else
                ' No FIXWASTAGE customer row exists, so no charges are loaded.
                MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ")
                Exit Sub
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape steps back to the sale rate.
            TxtSalRate.Focus()
            Exit Sub
        Else
            ' Every other key is marked handled.
            e.Handled = True
        End If
    End Sub

    Private Sub TxtRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtTotStWt.Focus()
        End If
    End Sub


    Private Sub TxtStPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStPcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The IGI handler calls this after setting one piece, so the focus move to the stone
            ' weight happens there as well.
            TxtStWt.Focus()
        End If
    End Sub

    Private Sub TxtWasPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPer.KeyDown
        ' Enter does nothing here, and TxtWasPer is not among the Fields_KeyDown controls, so
        ' Enter does not move on from the percent box. F1 refills the tag type combo through
        ' conset.
        If e.KeyCode = Keys.Enter Then
            Exit Sub
        End If
        If e.KeyCode = Keys.F1 Then
            CboTagType = conset.FillComboBox(CboTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", conset.MainCon, "")
        End If
    End Sub


    Private Sub cmdMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMain.Click

    End Sub

    ''' <summary>The focus colour of the fields, as the screen's other fields take it.</summary>
    Private Sub Fields_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboLot.Enter, CboPCW.Enter, CboStProcode.Enter, TxtBalWt.Enter, TxtHMfix.Enter, TxtHMgm.Enter, TxtHMpcs.Enter, TxtHMper.Enter, TxtMCfix.Enter, TxtMCgm.Enter, TxtMCpcs.Enter, TxtMCper.Enter, TxtPurCost.Enter, TxtStPcs.Enter, TxtStWt.Enter, TxtWasFix.Enter, TxtWasPcs.Enter, TxtWasPer.Enter, TxtWasgm.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Fields_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave, CboPCW.Leave, CboPCounter.Leave, CboProName.Leave, CboSize.Leave, CboStProcode.Leave, CboStSubcode.Leave, CboSubProName.Leave, CboTagType.Leave, TxtBalPcs.Leave, TxtBalWt.Leave, TxtHMfix.Leave, TxtHMgm.Leave, TxtPurCost.Leave
        ' Controls with their own Enter handler, such as CboTagType, have their leave colour
        ' restored here. TxtIGIAmount and TxtIGIRate restore theirs in their own handlers.
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>Enter goes on to the next field.</summary>
    Private Sub Fields_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMfix.KeyDown, TxtHMgm.KeyDown, TxtHMpcs.KeyDown, TxtHMper.KeyDown, TxtMCfix.KeyDown, TxtMCgm.KeyDown, TxtMCpcs.KeyDown, TxtMCper.KeyDown, TxtPurCost.KeyDown, TxtTagNo.KeyDown, TxtWasFix.KeyDown, TxtWasPcs.KeyDown, TxtWasgm.KeyDown
        ' SelectNextControl moves forward through tab stops, including nested controls, and wraps
        ' from the last control to the first.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    ''' <summary>The figures take digits, the point and backspace only.</summary>
    Private Sub Figures_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtHMfix.KeyPress, TxtHMgm.KeyPress
        ' Only the two HM boxes use this filter. It does not limit how many points are typed, so
        ' "1.2.3" can be entered, and Val then reads it as 1.2.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then e.Handled = True
    End Sub
End Class
