' Handles keys pressed in the net-weight box of the tagging form. Enter triggers a lookup of
' wastage, MC and HM values for the item. Values come from the JewelOrder table when an order
' number is entered. Otherwise they come from HmMcWastage rows of the customer named FIXWASTAGE,
' filtered by product or sub-product, tag type and branch, newest first. With zero weight and zero
' rate only a flat rate is fetched. With a weight, the net weight is recomputed and the matching
' weight-slab row fills the charge boxes and their FIX/PCS/%/GM/NO selectors.
Imports SKCOMMON.Variables
Imports SKCOMMON.conset
Imports System
Imports System.Drawing.Printing
Imports CrystalDecisions
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource.ReportDocument
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Windows.Forms.CrystalReportViewer
Imports MANTRA.MFS100
Imports System.Management

Partial Public Class frmTaged


    Private Sub TxtNetWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNetWt.KeyDown
        Dim tmpCustId As Double
        Dim compRs As SqlClient.SqlDataReader
        If e.KeyCode = Keys.Enter Then
            ' When both boxes are zero, the item is treated as rate-only. The weight box is
            ' cleared and only the Rate column of the first matching row is fetched, with no
            ' weight-slab filter because there is no weight.
            If Val(TxtNetWt.Text) = 0 And Val(TxtRateId.Text) = 0 Then
                TxtNetWt.Text = ""


                ' Every rate row is keyed by the code of the customer named FIXWASTAGE. If that
                ' customer row is missing, this branch moves on to the rate box without any
                ' message.
                compRs = SKDATA("select * from customer with (nolock) where cusname='FIXWASTAGE'", MainCon)
                If compRs.Read Then
                    ' A null CusCode leaves tmpCustId at 0, which shows the message and ends the
                    ' handler.
                    If compRs.Item("CusCode") IsNot System.DBNull.Value Then tmpCustId = Val(compRs.Item("cuscode"))
                    If Val(tmpCustId) = 0 Then MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ") : Exit Sub

                    If Trim(TxtOrdRepNo.Text) <> "" Then
                        ' Combo texts hold a name and a code separated by a backtick, and Mid
                        ' after InStr takes the code, so "RING`12" gives 12. Text with no backtick
                        ' makes InStr return 0, so the whole text goes to Val. This order query
                        ' runs on TranCon, not MainCon.
                        compRs = SKDATA("select 0 RatePlus,* from JewelOrder where isnull(de,'')<>'Y' and OrderNo='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "' and StoneLine=" & Val(TxtOrdLine.Text) & " and Subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & " and isnull(Delivered,'')<>'Y' ", TranCon)
                    Else
                        If SubProductWiseWastage Then
                            ' The branch filter uses the CboBranchTo code when it is nonzero and
                            ' otherwise falls back to CboBranch, so BranchTo 0 with Branch 3 reads
                            ' branch 3 rows. Sorting by UpDated and UpTime descending makes the
                            ' first row the latest one.
                            compRs = SKDATA("select * from HmMcWastage with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(tmpCustId) & " and Subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & " and isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & " and isnull(Branch,0)=" & IIf(Val(Trim(Mid(CboBranchTo.Text, InStr(Trim(CboBranchTo.Text), "`") + 1))) = 0, Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), Val(Trim(Mid(CboBranchTo.Text, InStr(Trim(CboBranchTo.Text), "`") + 1)))) & " Order by UpDated Desc, UpTime Desc", MainCon)
                        Else
                            compRs = SKDATA("select * from HmMcWastage with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(tmpCustId) & " and Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " and isnull(Branch,0)=" & IIf(Val(Trim(Mid(CboBranchTo.Text, InStr(Trim(CboBranchTo.Text), "`") + 1))) = 0, Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), Val(Trim(Mid(CboBranchTo.Text, InStr(Trim(CboBranchTo.Text), "`") + 1)))) & " Order by UpDated Desc, UpTime Desc ", MainCon)
                        End If
                    End If
                    If compRs.Read Then
                        ' Only the first row is read. When no row matches, the rate box keeps
                        ' whatever was typed.
                        TxtRateId.Text = Format(Val(compRs.Item("Rate") & ""), "0.00")
                    End If
                End If
                TxtRateId.Focus() : Exit Sub
            ElseIf Val(TxtNetWt.Text) = 0 And Val(TxtRateId.Text) <> 0 Then
                TxtRemarks.Focus() : Exit Sub
            End If

            ' Net weight is gross minus less, each rounded to three places first, and it
            ' overwrites any typed value. For example, gross 10.4567 and less 0.2 give 10.457 -
            ' 0.200 = 10.257.
            TxtNetWt.Text = Format(Val(Format(Val(TxtGrsWt.Text), "0.000")) - Val(Format(Val(TxtLessWt.Text), "0.000")), "0.000")

            ' This is the same customer lookup as above, but here a missing FIXWASTAGE row reports
            ' the message before exiting.
            compRs = SKDATA("select * from customer with (nolock) where cusname='FIXWASTAGE'", MainCon)
            If compRs.Read Then
                If compRs.Item("CusCode") IsNot System.DBNull.Value Then tmpCustId = Val(compRs.Item("cuscode"))
                If Val(tmpCustId) = 0 Then MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ") : Exit Sub

                If Trim(TxtOrdRepNo.Text) <> "" Then
                    ' The query supplies a constant 0 as RatePlus, so the RatePlus read below
                    ' works whichever table the row came from.
                    compRs = SKDATA("select 0 RatePlus,* from JewelOrder where isnull(de,'')<>'Y' and OrderNo='" & Replace(Trim(TxtOrdRepNo.Text), "'", "''") & "' and StoneLine=" & Val(TxtOrdLine.Text) & " and Subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & " and isnull(Delivered,'')<>'Y' ", TranCon)
                Else
                    If SubProductWiseWastage Then
                        ' The slab filter admits only rows whose FromWeight to ToWeight range
                        ' contains the net weight, so a net of 10.257 matches a slab from 10 to
                        ' 20.
                        compRs = SKDATA("select * from HmMcWastage with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(tmpCustId) & " and " & Format(Val(TxtNetWt.Text), "0.000") & " between fromweight and ToWeight and Subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & " and isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & " and isnull(Branch,0)=" & IIf(Val(Trim(Mid(CboBranchTo.Text, InStr(Trim(CboBranchTo.Text), "`") + 1))) = 0, Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), Val(Trim(Mid(CboBranchTo.Text, InStr(Trim(CboBranchTo.Text), "`") + 1)))) & " Order by UpDated Desc, UpTime Desc", MainCon)
                    Else
                        compRs = SKDATA("select * from HmMcWastage with (nolock) where isnull(de,'')<>'Y' and cuscode=" & Val(tmpCustId) & " and " & Format(Val(TxtNetWt.Text), "0.000") & " between fromweight and ToWeight and Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " and isnull(Branch,0)=" & IIf(Val(Trim(Mid(CboBranchTo.Text, InStr(Trim(CboBranchTo.Text), "`") + 1))) = 0, Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))), Val(Trim(Mid(CboBranchTo.Text, InStr(Trim(CboBranchTo.Text), "`") + 1)))) & " Order by UpDated Desc, UpTime Desc ", MainCon)
                    End If
                End If

                ' All twelve charge boxes are cleared and hidden before filling, so values from a
                ' previous item do not survive a lookup that finds no row.
                TxtWasFix.Text = "" : TxtWasPcs.Text = "" : TxtWasPer.Text = "" : TxtWasgm.Text = ""
                TxtMCfix.Text = "" : TxtMCpcs.Text = "" : TxtMCper.Text = "" : TxtMCgm.Text = ""
                TxtHMfix.Text = "" : TxtHMpcs.Text = "" : TxtHMper.Text = "" : TxtHMgm.Text = ""

                TxtMCfix.Visible = False : TxtMCgm.Visible = False : TxtMCpcs.Visible = False : TxtMCper.Visible = False
                TxtHMfix.Visible = False : TxtHMgm.Visible = False : TxtHMpcs.Visible = False : TxtHMper.Visible = False
                TxtWasFix.Visible = False : TxtWasgm.Visible = False : TxtWasPcs.Visible = False : TxtWasPer.Visible = False

                If compRs.Read Then
                    ' Each column is copied only when it is not null. Wastage keeps three
                    ' decimals, while MC and HM keep two.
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

                    ' PlusRate is assigned only when a row is found and RatePlus is not null;
                    ' otherwise it keeps its earlier value.
                    If compRs.Item("RatePlus") IsNot System.DBNull.Value Then PlusRate = Format(Val(compRs.Item("RatePlus")), "0.00")

                    ' Zero amounts are blanked so that the selector choice below sees only the
                    ' kinds that carry a value.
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

                    ' The first positive value in the order FIX, PCS, %, GM decides the selector
                    ' text and the single box made visible. With none positive, NO is chosen and
                    ' the FIX box is shown. For example, HMfix 0, HMpcs 0 and HMper 12.5 selects
                    ' %.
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

                    ' MC uses the same priority order as HM.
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

                    ' Wastage follows the same priority order and also moves focus to the box it
                    ' shows, or to the selector itself when it picks NO.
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
                    ' With no rate row, only the three FIX boxes are shown, all of them empty, and
                    ' the wastage selector gets focus.
                    TxtWasFix.Visible = True : TxtMCfix.Visible = True : TxtHMfix.Visible = True
                    CboWas.Focus()
                End If

                ' When default HUID is ticked, an empty dealer tag box is prefilled with HUID.
                ' Focus then ends on this box, whichever charge box was focused above.
                If ChkDefaultHUID.Checked = True And Trim(TxtDealerTagID.Text) = "" Then TxtDealerTagID.Text = "HUID"
                TxtDealerTagID.Focus()
            Else
                MsgBox("Create First this Head FIXWASTAGE in AcHeadMaster ")
                Exit Sub
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape leaves the weight box and moves back to the sale rate box.
            TxtSalRate.Focus()
            Exit Sub
        Else
            ' Any key other than Enter or Escape is marked handled.
            e.Handled = True
        End If
    End Sub
End Class
