' Prepares the transaction-entry form for a new record and controls the cash-counter step that
' follows. Clicking Add sets the entry mode to 1 and loads the latest session date from
' DateSession for project 4. If no date is found, it closes the form; only once that date is set
' does it reset the outstanding grid, the bill fields, the unit combos and the three item
' ListViews. It ends by passing control to the cash-counter key handler, which on Enter moves on
' to the category combo only when a cash counter is filled in.
Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Dim rsTemp As SqlClient.SqlDataReader
        ' This is set before any early exit, so EntMode stays 1 even when the date check below
        ' closes the form.
        EntMode = 1

        ' The lot and outstanding frames start hidden for a new record; MSFView is hidden further
        ' down, so none of the three shows at first.
        FrameLot.Visible = False
        FrameOutStanding.Visible = False

        ' MAX without GROUP BY returns one row even when project 4 has no session, with a NULL
        ' date. The blank test below is therefore what normally catches a missing session, and the
        ' reader is closed on every path out of this block.
        rsTemp = SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=4", TranCon)
        If rsTemp.Read Then
            ' Appending "" turns a DBNull date into an empty string, so a NULL and a blank value
            ' both fail this check instead of raising an error.
            If Trim(rsTemp!Dates & "") <> "" Then
                ' The session date becomes day/short-month-name/four-digit-year text.
                ' DateSessionDate keeps the same text, so both hold the same day.
                DtpTranDate.Value = Format(rsTemp!Dates, "dd/MMM/yyyy")
                DateSessionDate = Format(rsTemp!Dates, "dd/MMM/yyyy")
            Else
                ' On failure the reader is closed before the message box, the VTransactionRecFrm
                ' flag is cleared and the form closes, so none of the resets below run.
                rsTemp.Close()
                MsgBox("Date Session Failed")
                VTransactionRecFrm = False
                Me.Close()
                Exit Sub
            End If
        Else
            ' This applies the same failure handling if the reader returns no row at all.
            rsTemp.Close()
            MsgBox("Date Session Failed")
            VTransactionRecFrm = False
            Me.Close()
            Exit Sub
        End If
        rsTemp.Close()

        ' This rebuilds the outstanding grid as a header row only. Rows.Count of 1 makes .Row
        ' equal 0, so every label below lands in that single row.
        With MsfOutStanding
            .Clear()
            .Rows.Count = 1
            ' Thirteen columns give indexes 0 to 12, which is the range the labels and the hidden
            ' or collapsed columns below use.
            .Cols.Count = 13

            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "RDate"
            .Item(.Row, 1) = "InvNo"
            .Item(.Row, 3) = "Payment"
            .Item(.Row, 4) = "Receipt"
            .Item(.Row, 5) = "Balance"
            ' Days belongs at index 2 even though it is written after columns 3 to 5; only the
            ' index decides where a label sits.
            .Item(.Row, 2) = "Days"
            .Item(.Row, 6) = "Credit"
            .Item(.Row, 7) = "BillNo"
            .Item(.Row, 8) = "AgainstCusCode"
            .Item(.Row, 9) = "ProjectCode"
            .Item(.Row, 10) = "DueDate"
            ' Columns 10 and 11 both carry the DueDate label. Column 11 is hidden, as is 12, while
            ' columns 7 to 9 are collapsed by setting their width to 0 rather than by hiding them.
            .Item(.Row, 11) = "DueDate"
            .Cols(11).Visible = False
            .Item(.Row, 12) = "TranType"
            .Cols(12).Visible = False
            .Cols(7).Width = 0
            .Cols(8).Width = 0
            .Cols(9).Width = 0
        End With
        ' The credit, bill and credit-days fields are emptied and the lot checkbox is unchecked,
        ' so nothing from the previous record carries over into them.
        TxtCredit.Text = ""
        ' This must run after DtpTranDate was loaded above, so the bill date of a new record
        ' defaults to the session day.
        DtpBillDate.Value = Format(DtpTranDate.Value, "dd/MMM/yyyy")
        TxtBillNo.Text = ""
        TxtCreditDays.Text = ""
        ChkLot.Checked = False
        cls()
        tot()
        MSFView.Visible = False
        ' The unit combo is refilled with three entries and left with no selection, unlike the
        ' three charge combos below, which default to their first entry.
        With CboPCW
            .Items.Clear()
            .Text = ""
            .Items.Add("PIECES")
            .Items.Add("GRAM")
            .Items.Add("CARAT")
        End With

        ' CboWas, CboMC and CboHm each get the same five options in the same order and start on
        ' the first, "%". Clearing the items first keeps repeated Add clicks from duplicating
        ' them.
        With CboWas
            .Items.Clear()
            .Text = ""
            .Items.Add("%")
            .Items.Add("GM")
            .Items.Add("FIX")
            .Items.Add("PCS")
            .Items.Add("NO")
            .Text = .Items(0)
        End With

        With CboMC
            .Items.Clear()
            .Text = ""
            .Items.Add("%")
            .Items.Add("GM")
            .Items.Add("FIX")
            .Items.Add("PCS")
            .Items.Add("NO")
            .Text = .Items(0)
        End With

        With CboHm
            .Items.Clear()
            .Text = ""
            .Items.Add("%")
            .Items.Add("GM")
            .Items.Add("FIX")
            .Items.Add("PCS")
            .Items.Add("NO")
            .Text = .Items(0)
        End With
        ' StoneLine restarts at 0 along with the freshly emptied lists.
        StoneLine = 0
        ' ListView.Clear removes both items and columns, so the columns can be added again on
        ' every Add click without piling up. LstAdd gets 65 columns: the same 61 as LstStone and
        ' LstSt in the same order, then Alloy, TagNo, TcsPer and TCS. A column index from 0 to 60
        ' therefore names the same field in all three lists.
        With LstAdd
            .Clear()
            .Columns.Add("Nos", 35, HorizontalAlignment.Right)
            .Columns.Add("PCo", 35, HorizontalAlignment.Right)
            .Columns.Add("SCod", 45, HorizontalAlignment.Right)
            .Columns.Add("Pcs", 45, HorizontalAlignment.Right)
            .Columns.Add("Weight", 75, HorizontalAlignment.Right)
            .Columns.Add("Purity", 55, HorizontalAlignment.Right)
            .Columns.Add("PWeight", 75, HorizontalAlignment.Right)
            .Columns.Add("Rate", 75, HorizontalAlignment.Right)
            .Columns.Add("Amount", 100, HorizontalAlignment.Right)
            .Columns.Add("Making", 65, HorizontalAlignment.Right)
            .Columns.Add("Others", 65, HorizontalAlignment.Right)
            .Columns.Add("Category", 65, HorizontalAlignment.Right)
            .Columns.Add("PurCode", 65, HorizontalAlignment.Right)
            .Columns.Add("PTaxCode", 65, HorizontalAlignment.Right)
            .Columns.Add("Tax", 65, HorizontalAlignment.Right)
            .Columns.Add("Total", 65, HorizontalAlignment.Right)
            .Columns.Add("Wastage", 65, HorizontalAlignment.Right)
            .Columns.Add("Lesswt", 75, HorizontalAlignment.Right)
            .Columns.Add("Netweight", 75, HorizontalAlignment.Right)
            .Columns.Add("MC", 75, HorizontalAlignment.Right)
            .Columns.Add("HM", 75, HorizontalAlignment.Right)
            .Columns.Add("StLine", 75, HorizontalAlignment.Right)
            .Columns.Add("Type", 75, HorizontalAlignment.Right)
            .Columns.Add("MCfix", 75, HorizontalAlignment.Right)
            .Columns.Add("MCgm", 75, HorizontalAlignment.Right)
            .Columns.Add("MCpcs", 75, HorizontalAlignment.Right)
            .Columns.Add("MCper", 75, HorizontalAlignment.Right)
            .Columns.Add("HMfix", 75, HorizontalAlignment.Right)
            .Columns.Add("HMgm", 75, HorizontalAlignment.Right)
            .Columns.Add("HMpcs", 75, HorizontalAlignment.Right)
            .Columns.Add("HMper", 75, HorizontalAlignment.Right)
            .Columns.Add("Wasfix", 75, HorizontalAlignment.Right)
            .Columns.Add("Wasgm", 75, HorizontalAlignment.Right)
            .Columns.Add("Waspcs", 75, HorizontalAlignment.Right)
            .Columns.Add("Wasper", 75, HorizontalAlignment.Right)
            .Columns.Add("StoneWt", 75, HorizontalAlignment.Right)
            .Columns.Add("DiamondWt", 75, HorizontalAlignment.Right)
            .Columns.Add("StoneAmt", 75, HorizontalAlignment.Right)
            .Columns.Add("DiamondAmt", 100, HorizontalAlignment.Right)
            .Columns.Add("TaxPer", 75, HorizontalAlignment.Right)
            .Columns.Add("Metal", 25, HorizontalAlignment.Right)
            .Columns.Add("StnTax", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaTax", 75, HorizontalAlignment.Right)
            .Columns.Add("BillType", 75, HorizontalAlignment.Right)
            .Columns.Add("RecIss", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaWt", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaWtCT", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaWtGM", 75, HorizontalAlignment.Right)
            .Columns.Add("StnWt", 75, HorizontalAlignment.Right)
            .Columns.Add("StnWtCT", 75, HorizontalAlignment.Right)
            .Columns.Add("StnWtGM", 75, HorizontalAlignment.Right)
            .Columns.Add("OtherRemarks", 75, HorizontalAlignment.Right)
            .Columns.Add("Remarks", 75, HorizontalAlignment.Right)
            .Columns.Add("ThreadWt", 75, HorizontalAlignment.Right)
            .Columns.Add("StnPcs", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaPcs", 75, HorizontalAlignment.Right)
            .Columns.Add("PCG", 75, HorizontalAlignment.Right)
            .Columns.Add("Size", 75, HorizontalAlignment.Right)
            .Columns.Add("ProductPurity", 75, HorizontalAlignment.Right)
            ' MetalType and StCusCode are added with width 0, so they can hold values without
            ' showing them to the user.
            .Columns.Add("MetalType", 0, HorizontalAlignment.Right)
            .Columns.Add("StCusCode", 0, HorizontalAlignment.Right)
            .Columns.Add("Alloy", 75, HorizontalAlignment.Right)
            .Columns.Add("TagNo", 75, HorizontalAlignment.Right)
            ' TcsPer and TCS are the last two columns, at indexes 63 and 64; they exist only in
            ' LstAdd.
            .Columns.Add("TcsPer", 75, HorizontalAlignment.Right)
            .Columns.Add("TCS", 75, HorizontalAlignment.Right)
        End With
        ' LstStone repeats the first 61 LstAdd columns exactly, ending with the same two
        ' zero-width columns.
        With LstStone
            .Clear()
            .Columns.Add("Nos", 35, HorizontalAlignment.Right)
            .Columns.Add("PCo", 35, HorizontalAlignment.Right)
            .Columns.Add("SCod", 45, HorizontalAlignment.Right)
            .Columns.Add("Pcs", 45, HorizontalAlignment.Right)
            .Columns.Add("Weight", 75, HorizontalAlignment.Right)
            .Columns.Add("Purity", 55, HorizontalAlignment.Right)
            .Columns.Add("PWeight", 75, HorizontalAlignment.Right)
            .Columns.Add("Rate", 75, HorizontalAlignment.Right)
            .Columns.Add("Amount", 100, HorizontalAlignment.Right)
            .Columns.Add("Making", 65, HorizontalAlignment.Right)
            .Columns.Add("Others", 65, HorizontalAlignment.Right)
            .Columns.Add("Category", 65, HorizontalAlignment.Right)
            .Columns.Add("PurCode", 65, HorizontalAlignment.Right)
            .Columns.Add("PTaxCode", 65, HorizontalAlignment.Right)
            .Columns.Add("Tax", 65, HorizontalAlignment.Right)
            .Columns.Add("Total", 65, HorizontalAlignment.Right)
            .Columns.Add("Wastage", 65, HorizontalAlignment.Right)
            .Columns.Add("Lesswt", 75, HorizontalAlignment.Right)
            .Columns.Add("Netweight", 75, HorizontalAlignment.Right)
            .Columns.Add("MC", 75, HorizontalAlignment.Right)
            .Columns.Add("HM", 75, HorizontalAlignment.Right)
            .Columns.Add("StLine", 75, HorizontalAlignment.Right)
            .Columns.Add("Type", 75, HorizontalAlignment.Right)
            .Columns.Add("MCfix", 75, HorizontalAlignment.Right)
            .Columns.Add("MCgm", 75, HorizontalAlignment.Right)
            .Columns.Add("MCpcs", 75, HorizontalAlignment.Right)
            .Columns.Add("MCper", 75, HorizontalAlignment.Right)
            .Columns.Add("HMfix", 75, HorizontalAlignment.Right)
            .Columns.Add("HMgm", 75, HorizontalAlignment.Right)
            .Columns.Add("HMpcs", 75, HorizontalAlignment.Right)
            .Columns.Add("HMper", 75, HorizontalAlignment.Right)
            .Columns.Add("Wasfix", 75, HorizontalAlignment.Right)
            .Columns.Add("Wasgm", 75, HorizontalAlignment.Right)
            .Columns.Add("Waspcs", 75, HorizontalAlignment.Right)
            .Columns.Add("Wasper", 75, HorizontalAlignment.Right)
            .Columns.Add("StoneWt", 75, HorizontalAlignment.Right)
            .Columns.Add("DiamondWt", 75, HorizontalAlignment.Right)
            .Columns.Add("StoneAmt", 75, HorizontalAlignment.Right)
            .Columns.Add("DiamondAmt", 100, HorizontalAlignment.Right)
            .Columns.Add("TaxPer", 75, HorizontalAlignment.Right)
            .Columns.Add("Metal", 25, HorizontalAlignment.Right)
            .Columns.Add("StnTax", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaTax", 75, HorizontalAlignment.Right)
            .Columns.Add("BillType", 75, HorizontalAlignment.Right)
            .Columns.Add("RecIss", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaWt", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaWtCT", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaWtGM", 75, HorizontalAlignment.Right)
            .Columns.Add("StnWt", 75, HorizontalAlignment.Right)
            .Columns.Add("StnWtCT", 75, HorizontalAlignment.Right)
            .Columns.Add("StnWtGM", 75, HorizontalAlignment.Right)
            .Columns.Add("OtherRemarks", 75, HorizontalAlignment.Right)
            .Columns.Add("Remarks", 75, HorizontalAlignment.Right)
            .Columns.Add("ThreadWt", 75, HorizontalAlignment.Right)
            .Columns.Add("StnPcs", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaPcs", 75, HorizontalAlignment.Right)
            .Columns.Add("PCG", 75, HorizontalAlignment.Right)
            .Columns.Add("Size", 75, HorizontalAlignment.Right)
            .Columns.Add("ProductPurity", 75, HorizontalAlignment.Right)
            .Columns.Add("MetalType", 0, HorizontalAlignment.Right)
            .Columns.Add("StCusCode", 0, HorizontalAlignment.Right)
        End With
        ' LstSt gets the identical 61-column layout as LstStone, so rows can share one column
        ' order across the three lists.
        With LstSt
            .Clear()
            .Columns.Add("Nos", 35, HorizontalAlignment.Right)
            .Columns.Add("PCo", 35, HorizontalAlignment.Right)
            .Columns.Add("SCod", 45, HorizontalAlignment.Right)
            .Columns.Add("Pcs", 45, HorizontalAlignment.Right)
            .Columns.Add("Weight", 75, HorizontalAlignment.Right)
            .Columns.Add("Purity", 55, HorizontalAlignment.Right)
            .Columns.Add("PWeight", 75, HorizontalAlignment.Right)
            .Columns.Add("Rate", 75, HorizontalAlignment.Right)
            .Columns.Add("Amount", 100, HorizontalAlignment.Right)
            .Columns.Add("Making", 65, HorizontalAlignment.Right)
            .Columns.Add("Others", 65, HorizontalAlignment.Right)
            .Columns.Add("Category", 65, HorizontalAlignment.Right)
            .Columns.Add("PurCode", 65, HorizontalAlignment.Right)
            .Columns.Add("PTaxCode", 65, HorizontalAlignment.Right)
            .Columns.Add("Tax", 65, HorizontalAlignment.Right)
            .Columns.Add("Total", 65, HorizontalAlignment.Right)
            .Columns.Add("Wastage", 65, HorizontalAlignment.Right)
            .Columns.Add("Lesswt", 75, HorizontalAlignment.Right)
            .Columns.Add("Netweight", 75, HorizontalAlignment.Right)
            .Columns.Add("MC", 75, HorizontalAlignment.Right)
            .Columns.Add("HM", 75, HorizontalAlignment.Right)
            .Columns.Add("StLine", 75, HorizontalAlignment.Right)
            .Columns.Add("Type", 75, HorizontalAlignment.Right)
            .Columns.Add("MCfix", 75, HorizontalAlignment.Right)
            .Columns.Add("MCgm", 75, HorizontalAlignment.Right)
            .Columns.Add("MCpcs", 75, HorizontalAlignment.Right)
            .Columns.Add("MCper", 75, HorizontalAlignment.Right)
            .Columns.Add("HMfix", 75, HorizontalAlignment.Right)
            .Columns.Add("HMgm", 75, HorizontalAlignment.Right)
            .Columns.Add("HMpcs", 75, HorizontalAlignment.Right)
            .Columns.Add("HMper", 75, HorizontalAlignment.Right)
            .Columns.Add("Wasfix", 75, HorizontalAlignment.Right)
            .Columns.Add("Wasgm", 75, HorizontalAlignment.Right)
            .Columns.Add("Waspcs", 75, HorizontalAlignment.Right)
            .Columns.Add("Wasper", 75, HorizontalAlignment.Right)
            .Columns.Add("StoneWt", 75, HorizontalAlignment.Right)
            .Columns.Add("DiamondWt", 75, HorizontalAlignment.Right)
            .Columns.Add("StoneAmt", 75, HorizontalAlignment.Right)
            .Columns.Add("DiamondAmt", 100, HorizontalAlignment.Right)
            .Columns.Add("TaxPer", 75, HorizontalAlignment.Right)
            .Columns.Add("Metal", 25, HorizontalAlignment.Right)
            .Columns.Add("StnTax", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaTax", 75, HorizontalAlignment.Right)
            .Columns.Add("BillType", 75, HorizontalAlignment.Right)
            .Columns.Add("RecIss", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaWt", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaWtCT", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaWtGM", 75, HorizontalAlignment.Right)
            .Columns.Add("StnWt", 75, HorizontalAlignment.Right)
            .Columns.Add("StnWtCT", 75, HorizontalAlignment.Right)
            .Columns.Add("StnWtGM", 75, HorizontalAlignment.Right)
            .Columns.Add("OtherRemarks", 75, HorizontalAlignment.Right)
            .Columns.Add("Remarks", 75, HorizontalAlignment.Right)
            .Columns.Add("ThreadWt", 75, HorizontalAlignment.Right)
            .Columns.Add("StnPcs", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaPcs", 75, HorizontalAlignment.Right)
            .Columns.Add("PCG", 75, HorizontalAlignment.Right)
            .Columns.Add("Size", 75, HorizontalAlignment.Right)
            .Columns.Add("ProductPurity", 75, HorizontalAlignment.Right)
            .Columns.Add("MetalType", 0, HorizontalAlignment.Right)
            .Columns.Add("StCusCode", 0, HorizontalAlignment.Right)
        End With
        ' When no cash counter is chosen and the combo holds exactly one entry, that entry is
        ' picked automatically. With no entries or with several, focus goes to the combo so the
        ' user must choose.
        If Trim(CboCashCounter.Text) = "" Then
            If CboCashCounter.Items.Count = 1 Then
                CboCashCounter.Text = CboCashCounter.Items(0)
                ' The key handler is called directly with E1. It acts only when that argument's
                ' KeyCode is Enter, and in that case focus moves on to CboCategory.
                CboCashCounter_KeyDown(CboCashCounter, E1)
            Else
                CboCashCounter.Focus()
            End If
        Else
            ' A counter already in the combo text is kept, and the handler is run so the user can
            ' move past it without picking it again.
            CboCashCounter_KeyDown(CboCashCounter, E1)
        End If
    End Sub
    ''' <summary>
    ''' Only Enter is handled, and any other key does nothing here. Focus moves on to CboCategory
    ''' only when the trimmed text is non-empty; a blank value shows a message and keeps focus on
    ''' the combo, so a record cannot move past this field without a counter.
    ''' </summary>
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Len(Trim(CboCashCounter.Text)) <> 0 Then
                CboCategory.Focus()
            Else
                MsgBox("Please Fill CashCounter")
                CboCashCounter.Focus()
            End If
        End If
    End Sub


End Class
