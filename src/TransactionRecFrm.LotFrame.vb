' Gates a lot panel behind a password, then fills the MsfTaged grid with tagged stock rows for the
' chosen party and date range, joined to their purchase records, and lets the user mark or remove
' rows from the keyboard. CmdLot_Click prompts through FrmMsgBox, compares the answer with a
' stored parameter, lays out the panel and a 28-column grid header, then builds one SQL query and
' reads it row by row into the grid. Column 0 holds the selection mark, either "Y" or empty, which
' the key handler toggles. Both handlers end by calling CalcLot, so it runs after each load and
' each key press.
Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The shared globals MsgMessage, MsgTitle and MsgShow are set before FrmMsgBox.ShowDialog, and
    ''' the typed answer is read back from MsgReturn once the dialog closes.
    ''' </summary>
    Private Sub CmdLot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdLot.Click
        MsgMessage = "Enter the Password"
        MsgTitle = "R.Anand"
        FrmMsgBox.TxtInput.PasswordChar = "*"
        FrmMsgBox.TxtInput.Text = ""
        MsgShow = "3"
        FrmMsgBox.ShowDialog()
        ' Chr(0) turns masking off again, so later uses of the shared input box show plain text.
        FrmMsgBox.TxtInput.PasswordChar = Chr(0)
        ' The check ignores case and trims spaces from the typed value only; a mismatch leaves the
        ' panel hidden and the grid untouched.
        If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("LOTPANELPASSWORD", "PARAMTEXT")) Then
            MsgBox("Invalid Password")
            Exit Sub
        End If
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
        ' Clearing and resetting to one fixed row discards any earlier load, so each click
        ' rebuilds the grid from scratch; the column indexes set here are the ones the read loop
        ' and the key handler write to.
        With MsfTaged
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 28
            .Rows.Fixed = 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sele"
            .Item(.Row, 1) = "SF"
            .Item(.Row, 2) = "PurCost"
            .Item(.Row, 3) = "InvoiceNo"
            ' Hidden columns still hold their values; only their display is suppressed.
            .Cols.Item(3).Visible = False
            .Item(.Row, 4) = "RecIssNo"
            .Item(.Row, 5) = "RDate"
            .Item(.Row, 6) = "InvDate"
            .Cols.Item(6).Visible = False
            .Item(.Row, 7) = "RefNo"
            .Cols.Item(7).Visible = False
            .Item(.Row, 8) = "Branch"
            .Cols.Item(8).Visible = False
            .Item(.Row, 9) = "YearControl"
            .Cols.Item(9).Visible = False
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
            .Item(.Row, 21) = "RDates"
            .Cols.Item(21).Visible = False
            .Item(.Row, 22) = "CusCode"
            .Cols.Item(22).Visible = False
            .Item(.Row, 23) = "Wastage"
            .Item(.Row, 24) = "Making"
            .Item(.Row, 25) = "HallMark"
            .Item(.Row, 26) = "PPurity"
            .Item(.Row, 27) = "PurRate"
        End With
        Dim Sql As String
        ' PC is the purchase cost, rate times pieces when PRG is 'P' and otherwise rate times
        ' gross weight, cast to two decimals: rate 50 with 3 pieces gives 150.00, while rate 50
        ' with 2.5 gross gives 125.00. Sele and SF come back empty to seed the mark columns, and
        ' each name lookup takes the first match.
        Sql = "select distinct D.Maker,cast((case when isnull(D.PRG,'')='P' then isnull(D.PurRate,0)*isnull(D.Pieces,0) else isnull(D.PurRate,0)*isnull(D.GrsWeight,0) end) as decimal(15,2)) PC,'' SF,'' Sele,DP.InvoiceNo,DP.RecIssNo,DP.RDate,DP.InvDate,DP.RefNo,DP.Branch,DP.YearControl,D.LotNo,(select top 1 CusName from " & MAINDB & ".Dbo.Customer with (nolock) where CusCode=D.Maker) DealerName," & _
              "(select top 1 ProName from " & MAINDB & ".Dbo.Product with (nolock) where ProCode=D.ProCode) ProductName,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=D.SubCode) SubProductName,convert(varchar,D.RDate,103) PlusDate," & _
              "D.TagID,D.Pieces,D.GrsWeight,D.LessWeight,D.NetWeight,D.RateID,D.RDate RDates"
        ' Each charge (wastage, making, hallmark) takes the first nonzero of its percent, gram,
        ' piece and fixed fields in that order, and a parallel CASE gives its unit; PWasPer 0 with
        ' PWasgm 1.5 yields 1.5 and 'Gm'. If all four are zero, both the value and the unit are
        ' NULL.
        Sql = Sql & ",(case " & _
                        " when ISNULL(PWasPer,0) <>0 then isnull(PWasper,0) when ISNULL(PWasgm,0) <>0 then isnull(PWasgm,0) " & _
                        " when ISNULL(PWaspcs,0) <>0 then isnull(PWasPcs,0) when ISNULL(PWasfix,0) <>0 then isnull(PWasfix,0) " & _
                    " end) PWastage,(case when ISNULL(PWasPer,0) <>0 then '%' when ISNULL(PWasgm,0) <>0 then 'Gm' " & _
                        " when ISNULL(PWaspcs,0) <>0 then 'Pcs' when ISNULL(PWasfix,0) <>0 then 'Fix' end) Was," & _
                    " (case " & _
                        " when ISNULL(PMcPer,0) <>0 then isnull(PMcper,0) when ISNULL(PMcgm,0) <>0 then isnull(PMcgm,0) " & _
                        " when ISNULL(PMcpcs,0) <>0 then isnull(PMcPcs,0) when ISNULL(PMcfix,0) <>0 then isnull(PMcfix,0) " & _
                    " end) PMaking,(case when ISNULL(PMcPer,0) <>0 then '%' when ISNULL(PMcgm,0) <>0 then 'Gm' " & _
                        " when ISNULL(PMcpcs,0) <>0 then 'Pcs' when ISNULL(PMcfix,0) <>0 then 'Fix' end) MC," & _
                    " (case " & _
                        " when ISNULL(PHMPer,0) <>0 then isnull(PHMper,0) when ISNULL(PHMgm,0) <>0 then isnull(PHMgm,0) " & _
                        " when ISNULL(PHMpcs,0) <>0 then isnull(PHMPcs,0) when ISNULL(PHMfix,0) <>0 then isnull(PHMfix,0) " & _
                    " end) PHallmark,(case when ISNULL(PHMPer,0) <>0 then '%' when ISNULL(PHMgm,0) <>0 then 'Gm' " & _
                        " when ISNULL(PHMpcs,0) <>0 then 'Pcs' when ISNULL(PHMfix,0) <>0 then 'Fix' end) HM,PPurity,PRate"
        ' The maker code is the text after the first backquote in CmbParty, so "Name`12" yields
        ' 12; with no backquote the whole text goes to Val. Because the WHERE clause turns a NULL
        ' DP.SubCode into 0 and excludes it, tags with no matching DPurchase row are left out.
        Sql = Sql & " from [" & HOServer & "]." & STOCKDB & ".Dbo.Taged D Left Outer Join " _
                  & "DPurchase DP On DP.LotNo=D.LotNo and Dp.CusCode=D.Maker " _
                  & "where isnull(D.flag,'') not in('STKI') and isnull(D.de,'')<>'Y' and isnull(D.LotNo,0) in (Select Distinct LotNo from [" & HOServer & "]." & STOCKDB & ".Dbo.Lot where isnull(Maker,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and IDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'')<>'Y') and isnull(DP.de,'')<>'Y' and isnull(DP.SubCode,0) not in(0) "
        ' The fixed-lot option keeps only tags that have a purchase rate, and the other option
        ' keeps only tags without one; if neither is checked, both kinds are listed.
        If RadioFixLot.Checked = True Then
            Sql = Sql & " and isnull(D.PurRate,0)<>0 "
        ElseIf RadioWOFixLot.Checked = True Then
            Sql = Sql & " and isnull(D.PurRate,0)=0 "
        End If
        Sql = Sql & " Order by RDate,ProductName,TagID"
        Dim Rs As SqlClient.SqlDataReader
        Rs = SKDATA(Sql, TranCon)
        ' Each record appends one grid row. Appending "" turns DBNull into an empty string before
        ' Trim or Val, so a missing number shows as 0.
        Do While Rs.Read
            With MsfTaged
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Trim(Rs("Sele") & "")
                .Item(.Row, 1) = Trim(Rs("SF") & "")
                .Item(.Row, 2) = Format(Val(Rs("PC") & ""), "0")
                .Item(.Row, 3) = Trim(Rs("InvoiceNo") & "")
                .Item(.Row, 4) = Val(Rs("RecIssNo") & "")
                .Item(.Row, 5) = Format(Rs("RDate"), "dd/MMM/yyyy")
                .Item(.Row, 6) = Format(Rs("InvDate"), "dd/MMM/yyyy")
                .Item(.Row, 7) = Val(Rs("RefNo") & "")
                .Item(.Row, 8) = Val(Rs("Branch") & "")
                .Item(.Row, 9) = Trim(Rs("YearControl") & "")
                .Item(.Row, 10) = Trim(Rs("TagID") & "")
                .Item(.Row, 11) = Val(Rs("LotNo") & "")
                .Item(.Row, 12) = Trim(Rs("DealerName") & "")
                .Item(.Row, 13) = Trim(Rs("ProductName") & "")
                .Item(.Row, 14) = Trim(Rs("SubProductName") & "")
                .Item(.Row, 15) = Trim(Rs("PlusDate") & "")
                .Item(.Row, 16) = Val(Rs("Pieces") & "")
                .Item(.Row, 17) = Format(Val(Rs("GrsWeight") & ""), "0.000")
                .Item(.Row, 18) = Format(Val(Rs("RateID") & ""), "0.00")
                .Item(.Row, 19) = Format(Val(Rs("LessWeight") & ""), "0.000")
                .Item(.Row, 20) = Format(Val(Rs("NetWeight") & ""), "0.000")
                .Item(.Row, 21) = Format(Rs("RDates"), "dd/MMM/yyyy")
                ' The maker code goes into the hidden CusCode column.
                .Item(.Row, 22) = Val(Rs("Maker") & "")
                ' Each charge cell joins the value with its unit, so 2 and '%' give "2%"; with no
                ' charge, Val of an empty string gives 0 and the unit is empty, so the cell shows
                ' "0".
                .Item(.Row, 23) = Val(Rs("PWastage") & "") & Trim(Rs("Was") & "")
                .Item(.Row, 24) = Val(Rs("PMaking") & "") & Trim(Rs("MC") & "")
                .Item(.Row, 25) = Val(Rs("PHallmark") & "") & Trim(Rs("HM") & "")
                .Item(.Row, 26) = Format(Val(Rs("PPurity") & ""), "0.00")
                .Item(.Row, 27) = Format(Val(Rs("PRate") & ""), "0.00")
            End With
        Loop
        Rs.Close()
        With MsfTaged
            .AutoSizeCols()
        End With
        ' CalcLot runs only once the grid is fully loaded and the reader is closed.
        CalcLot()
    End Sub

    Private Sub FrameLot_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles FrameLot.Paint

    End Sub

    ''' <summary>
    ''' Space toggles the mark on the current row, while Ctrl+A marks and Ctrl+R clears every row
    ''' from 1 upward, leaving the fixed header row alone.
    ''' </summary>
    Private Sub MsfTaged_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfTaged.KeyDown
        With MsfTaged
            If e.KeyCode = Keys.Space Then
                If Trim(.Item(.Row, 0) & "") = "Y" Then
                    .Item(.Row, 0) = ""
                Else
                    .Item(.Row, 0) = "Y"
                End If
            ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
                For R As Integer = 1 To .Rows.Count - 1
                    .Item(R, 0) = "Y"
                Next
            ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
                For R As Integer = 1 To .Rows.Count - 1
                    .Item(R, 0) = ""
                Next
            ElseIf e.KeyCode = Keys.Escape Then
                ' Escape moves focus out of the grid to CboTypeLot.
                CboTypeLot.Focus()
            ElseIf e.KeyCode = Keys.Delete Then
                ' Delete removes the current row from the grid only; no database call is made
                ' here.
                .Rows.Remove(.Row)
            End If
        End With
        ' This call sits outside the key branches, so it runs after every key press, including
        ' keys that none of the branches handle.
        CalcLot()
    End Sub

End Class
