' Lets a user who passes a password check open the lot panel and load a tag grid with tagged stock
' items from the head-office stock database, for lots of the chosen party dated within the
' selected range, joined to matching delivery challan rows. The lot button handler builds the
' query, fills MsfTaged row by row and then calls CalcLot. The grid's key handler edits the
' selection flag in column 0 or removes rows, and calls CalcLot after every key so the figures
' follow the grid. Both handlers rely on the same 28-column layout, where "Y" in column 0 marks a
' selected row.
Imports System.Data.SqlClient
Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

#Region "In Lot Code"
    Private Sub CmdLot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdLot.Click
        ' The shared message box form is shown in mode "3" with masked input, and its typed text
        ' comes back through MsgReturn; the mask is cleared afterwards so later uses of the same
        ' form show plain text.
        MsgMessage = "Enter the Password" : MsgTitle = "R.Anand" : FrmMsgBox.TxtInput.PasswordChar = "*"
        FrmMsgBox.TxtInput.Text = "" : MsgShow = "3" : FrmMsgBox.ShowDialog() : FrmMsgBox.TxtInput.PasswordChar = ""
        ' The trimmed entry is compared without regard to case against the DUPLICATEPRINTPASSWORD
        ' parameter, and on a mismatch neither the panel nor the grid is touched.
        If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("DUPLICATEPRINTPASSWORD", "PARAMTEXT")) Then MsgBox("Invalid Password") : Exit Sub

        With FrameLot
            .Visible = True
            .Left = 10
            .Top = 85
            .Height = 535
            .Width = 1000
            .Refresh()
        End With

        With CmdClear
            .Width = 66
            .Height = 24
            .Refresh()
        End With

        With MsfTaged
            ' Clearing the grid and resetting it to one fixed header row throws away rows from any
            ' earlier load, so every click starts from an empty list.
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 28
            .Rows.Fixed = 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sele"
            .Item(.Row, 1) = "SF"
            .Item(.Row, 2) = "PurCost"
            ' Hidden columns still hold challan key values for other code to read; they just do
            ' not show.
            .Item(.Row, 3) = "InvoiceNo" : .Cols(3).Visible = False
            .Item(.Row, 4) = "RecIssNo"
            .Item(.Row, 5) = "RDate"
            .Item(.Row, 6) = "InvDate" : .Cols(6).Visible = False
            .Item(.Row, 7) = "RefNo" : .Cols(7).Visible = False
            .Item(.Row, 8) = "Branch" : .Cols(8).Visible = False
            .Item(.Row, 9) = "YearControl" : .Cols(9).Visible = False
            .Item(.Row, 10) = "TagID"
            .Item(.Row, 11) = "LotNo"
            .Item(.Row, 12) = "Dealer Name"
            .Item(.Row, 13) = "ProductName"
            .Item(.Row, 14) = "SubProductName"
            .Item(.Row, 15) = "PlusDate"
            .Item(.Row, 16) = "Pieces"
            .Item(.Row, 17) = "GrsWeight"
            .Item(.Row, 18) = "RateID"
            .Item(.Row, 19) = "LessWeight"
            .Item(.Row, 20) = "NetWeight"
            .Item(.Row, 21) = "RDates" : .Cols(21).Visible = False
            .Item(.Row, 22) = "CusCode" : .Cols(22).Visible = False
            .Item(.Row, 23) = "Wastage"
            .Item(.Row, 24) = "Making"
            .Item(.Row, 25) = "HallMark"
            .Item(.Row, 26) = "PPurity"
            .Item(.Row, 27) = "PurRate"

            Dim Str As String
            ' PC is the purchase cost: PurRate times Pieces when PRG is 'P', otherwise PurRate
            ' times gross weight, cast to two decimals; for example, rate 50 on 10.5 g gives
            ' 525.00. Sele and SF come back empty, so every loaded row starts unselected.
            Str = "select distinct D.Maker,cast((case when isnull(D.PRG,'')='P' then isnull(D.PurRate,0)*isnull(D.Pieces,0) else isnull(D.PurRate,0)*isnull(D.GrsWeight,0) end) as decimal(15,2)) PC,'' SF,'' Sele,DP.InvoiceNo,DP.RecIssNo,DP.RDate,DP.InvDate,DP.RefNo," & _
                "DP.Branch,DP.YearControl,D.LotNo,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.Maker) DealerName," & _
                "(select top 1 ProName from " & MAINDB & ".Dbo.Product where ProCode=D.ProCode) ProductName,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)" & _
                " SubProductName,convert(varchar,D.RDate,103) PlusDate,D.TagID,D.Pieces,D.GrsWeight,D.LessWeight,D.NetWeight,D.RateID,D.RDate RDates"
            ' Wastage takes the first nonzero of percent, per gram, per piece and fixed, in that
            ' order, and Was gets the matching unit label; PWasPer 0 with PWasgm 1.5 yields 1.5
            ' and 'Gm'. If all four are zero, both values are NULL.
            Str = Str & ",(case " & _
                " when ISNULL(PWasPer,0) <>0 then isnull(PWasper,0) when ISNULL(PWasgm,0) <>0 then isnull(PWasgm,0) " & _
                " when ISNULL(PWaspcs,0) <>0 then isnull(PWasPcs,0) when ISNULL(PWasfix,0) <>0 then isnull(PWasfix,0) " & _
                " end) PWastage,(case when ISNULL(PWasPer,0) <>0 then '%' when ISNULL(PWasgm,0) <>0 then 'Gm' " & _
                " when ISNULL(PWaspcs,0) <>0 then 'Pcs' when ISNULL(PWasfix,0) <>0 then 'Fix' end) Was,"
            ' Making charge and hallmark follow the same first-nonzero rule, each with its own
            ' unit label.
            Str = Str & " (case " & _
                " when ISNULL(PMcPer,0) <>0 then isnull(PMcper,0) when ISNULL(PMcgm,0) <>0 then isnull(PMcgm,0) " & _
                " when ISNULL(PMcpcs,0) <>0 then isnull(PMcPcs,0) when ISNULL(PMcfix,0) <>0 then isnull(PMcfix,0) " & _
                " end) PMaking,(case when ISNULL(PMcPer,0) <>0 then '%' when ISNULL(PMcgm,0) <>0 then 'Gm' " & _
                " when ISNULL(PMcpcs,0) <>0 then 'Pcs' when ISNULL(PMcfix,0) <>0 then 'Fix' end) MC," & _
                " (case " & _
                " when ISNULL(PHMPer,0) <>0 then isnull(PHMper,0) when ISNULL(PHMgm,0) <>0 then isnull(PHMgm,0) " & _
                " when ISNULL(PHMpcs,0) <>0 then isnull(PHMPcs,0) when ISNULL(PHMfix,0) <>0 then isnull(PHMfix,0) " & _
                " end) PHallmark,(case when ISNULL(PHMPer,0) <>0 then '%' when ISNULL(PHMgm,0) <>0 then 'Gm' " & _
                " when ISNULL(PHMpcs,0) <>0 then 'Pcs' when ISNULL(PHMfix,0) <>0 then 'Fix' end) HM,PPurity,PRate"
            ' The party code is the number after the backtick in CmbParty's text, so "ABC`123"
            ' gives 123. Because the conditions on DP sit in the WHERE clause, only tags with a
            ' challan row whose SubCode is nonzero are returned. Tags flagged STKI or marked
            ' deleted are left out.
            Str = Str & " from [" & HOServer & "]." & STOCKDB & ".Dbo.Taged D Left Outer Join DeliveryChallan DP On DP.LotNo=D.LotNo and Dp.CusCode=D.Maker" & _
                " where isnull(D.flag,'') not in('STKI') and isnull(D.de,'')<>'Y' and isnull(D.LotNo,0) in" & _
                " (Select Distinct LotNo from [" & HOServer & "]." & STOCKDB & ".Dbo.Lot where isnull(Maker,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and IDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y') and isnull(DP.de,'')<>'Y' and isnull(DP.SubCode,0) not in(0) "


            ' "Fix" keeps tags that have a purchase rate, "without" keeps those at zero, and with
            ' neither option checked no rate filter is applied.
            If RadioFixLot.Checked = True Then
                Str = Str + " and isnull(D.PurRate,0)<>0 "
            ElseIf RadioWOFixLot.Checked = True Then
                Str = Str + " and isnull(D.PurRate,0)=0 "
            End If
            Str = Str + " Order by RDate,ProductName,TagID"
            ' The reader runs on TranCon and must be closed after the loop before that connection
            ' can serve another reader.
            Dim TagSrno As SqlDataReader : TagSrno = SKDATA(Str, TranCon)
            Do While TagSrno.Read
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim(TagSrno("Sele") & "")
                .Item(.Row, 1) = Trim(TagSrno("SF") & "")
                ' The cost is shown as a whole number, even though the query keeps two decimals.
                .Item(.Row, 2) = Format(Val(TagSrno("PC") & ""), "0")
                .Item(.Row, 3) = Trim(TagSrno("InvoiceNo") & "")
                .Item(.Row, 4) = Val(TagSrno("RecIssNo") & "")
                .Item(.Row, 5) = Format(TagSrno("RDate"), "dd/MMM/yyyy")
                .Item(.Row, 6) = Format(TagSrno("InvDate"), "dd/MMM/yyyy")
                .Item(.Row, 7) = Val(TagSrno("RefNo") & "")
                .Item(.Row, 8) = Val(TagSrno("Branch") & "")
                .Item(.Row, 9) = Trim(TagSrno("YearControl") & "")
                .Item(.Row, 10) = Trim(TagSrno("TagID") & "")
                .Item(.Row, 11) = Val(TagSrno("LotNo") & "")
                .Item(.Row, 12) = Trim(TagSrno("DealerName") & "")
                .Item(.Row, 13) = Trim(TagSrno("ProductName") & "")
                .Item(.Row, 14) = Trim(TagSrno("SubProductName") & "")
                .Item(.Row, 15) = Trim(TagSrno("PlusDate") & "")
                .Item(.Row, 16) = Val(TagSrno("Pieces") & "")
                .Item(.Row, 17) = Format(Val(TagSrno("GrsWeight") & ""), "0.000")
                .Item(.Row, 18) = Format(Val(TagSrno("RateID") & ""), "0.00")
                .Item(.Row, 19) = Format(Val(TagSrno("LessWeight") & ""), "0.000")
                .Item(.Row, 20) = Format(Val(TagSrno("NetWeight") & ""), "0.000")
                .Item(.Row, 21) = Format(TagSrno("RDates"), "dd/MMM/yyyy")
                ' The column headed CusCode is filled from the tag's Maker.
                .Item(.Row, 22) = Val(TagSrno("Maker") & "")
                ' Value and unit are joined into one text, so 1.5 and "Gm" show as "1.5Gm"; with
                ' no charge set, Val of an empty value gives 0 and the cell shows "0".
                .Item(.Row, 23) = Val(TagSrno("PWastage") & "") & Trim(TagSrno("Was") & "")
                .Item(.Row, 24) = Val(TagSrno("PMaking") & "") & Trim(TagSrno("MC") & "")
                .Item(.Row, 25) = Val(TagSrno("PHallmark") & "") & Trim(TagSrno("HM") & "")
                .Item(.Row, 26) = Format(Val(TagSrno("PPurity") & ""), "0.00")
                .Item(.Row, 27) = Format(Val(TagSrno("PRate") & ""), "0.00")
            Loop
            TagSrno.Close()
            .AutoSizeCols()
        End With
        ' Totals are recalculated once the grid holds the new rows.
        CalcLot()
    End Sub

    Private Sub FrameLot_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles FrameLot.Paint

    End Sub

    Private Sub MsfTaged_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfTaged.KeyDown
        With MsfTaged
            Select Case e.KeyCode
                Case Keys.Space
                    ' Space toggles the current row between selected ("Y") and unselected.
                    If Trim(.Item(.Row, 0) & "") = "Y" Then
                        .Item(.Row, 0) = ""
                    Else
                        .Item(.Row, 0) = "Y"
                    End If
                Case Keys.A
                    If e.Modifiers = Keys.Control Then
                        ' The loops start at 1 because row 0 is the fixed header; Ctrl+A selects
                        ' every data row and Ctrl+R clears them all.
                        For J As Integer = 1 To .Rows.Count - 1
                            .Item(J, 0) = "Y"
                        Next
                    End If
                Case Keys.R
                    If e.Modifiers = Keys.Control Then
                        For J As Integer = 1 To .Rows.Count - 1
                            .Item(J, 0) = ""
                        Next
                    End If
                Case Keys.Escape
                    Me.CboTypeLot.Focus()
                Case Keys.Delete
                    ' Delete drops the current row from the grid only; a fresh lot load brings it
                    ' back if the query still matches it.
                    .Rows.Remove(.Row)
            End Select
            ' This runs after every key, handled or not, so totals stay in step with selections
            ' and removed rows.
            CalcLot()
        End With
    End Sub

#End Region

End Class
