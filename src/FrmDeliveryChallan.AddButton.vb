' Starts a new delivery challan entry. The Add button puts the form into entry mode, takes the
' transaction date from the latest date session, and then resets the outstanding grid, the entry
' fields, the unit combos and the three item list views. Control then passes to the cash counter
' combo. The date session is read first because the form closes itself when no date is found, so
' nothing else is reset in that case. The cash counter KeyDown handler serves both as the
' Enter-key handler and as the step that follows Add, and it moves focus on to the category combo
' only when a counter is filled in.
Imports System.Data.SqlClient
Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the Add button. EntMode is set to 1 before the date check, so it already holds the
    ''' new-entry value even on the path where the form closes itself. The lot and outstanding
    ''' frames are hidden at the start of every new entry.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        EntMode = 1
        FrameLot.Visible = False
        FrameOutStanding.Visible = False
        Dim DrDate As SqlDataReader = Nothing
        ' Max over the table with no GROUP BY returns one row even when no session exists for
        ' project code 4, and that row carries a NULL date. The Read check covers a reader that
        ' yields no row at all; both cases end the same way.
        DrDate = SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=4", TranCon)
        If DrDate.Read Then
            ' Appending an empty string turns a DBNull date into an empty string. A missing
            ' session is therefore caught here instead of reaching Format with a null value.
            If Trim(DrDate("Dates") & "") <> "" Then
                ' Formatting to dd/MMM/yyyy and assigning the result back drops any time part. The
                ' picker and DateSessionDate then hold only the day of the latest session, and
                ' they keep the same text form.
                DtpTranDate.Value = Format(DrDate("Dates"), "dd/MMM/yyyy")
                DateSessionDate = Format(DrDate("Dates"), "dd/MMM/yyyy")
            Else
                ' The reader is closed before the message and Me.Close on each failure path. An
                ' open SqlDataReader blocks further commands on TranCon unless multiple active
                ' result sets are enabled.
                DrDate.Close()
                MsgBox("Date Session Failed")
                ' VFrmDeliveryChallan is cleared before the form closes. Exit Sub keeps the rest
                ' of the reset from running against a form that is already closing.
                VFrmDeliveryChallan = False
                Me.Close()
                Exit Sub
            End If
        Else
            DrDate.Close()
            MsgBox("Date Session Failed")
            VFrmDeliveryChallan = False
            Me.Close()
            Exit Sub
        End If
        ' The success path closes the reader here, so that only the failure paths above close it
        ' early.
        DrDate.Close()

        ' Rebuilds the outstanding grid as 13 columns with only the caption row left. Clear and
        ' Rows.Count = 1 remove any earlier data, and .Row then points at row 0 for the caption
        ' writes.
        With MsfOutStanding
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 13
            .Row = .Rows.Count - 1
            ' Captions are written by column index, not in screen order. Days is column 2, between
            ' InvNo (1) and Payment (3), even though it is set after Balance.
            .Item(.Row, 0) = "RDate"
            .Item(.Row, 1) = "InvNo"
            .Item(.Row, 3) = "Payment"
            .Item(.Row, 4) = "Receipt"
            .Item(.Row, 5) = "Balance"
            .Item(.Row, 2) = "Days"
            .Item(.Row, 6) = "Credit"
            .Item(.Row, 7) = "BillNo"
            .Item(.Row, 8) = "AgainstCusCode"
            .Item(.Row, 9) = "ProjectCode"
            .Item(.Row, 10) = "DueDate"
            ' Columns 10 and 11 both carry the caption DueDate. Column 11 is hidden, as is column
            ' 12, TranType, so only one DueDate shows.
            .Item(.Row, 11) = "DueDate"
            .Cols(11).Visible = False
            .Item(.Row, 12) = "TranType"
            .Cols(12).Visible = False
            ' BillNo, AgainstCusCode and ProjectCode (columns 7 to 9) are squeezed to zero width
            ' rather than hidden. They stay in the grid but take no screen space.
            .Cols(7).Width = 0
            .Cols(8).Width = 0
            .Cols(9).Width = 0
        End With

        ' The bill date starts equal to the transaction date just taken from the date session.
        ' That is why this reset has to come after the query above.
        TxtCredit.Text = "" : DtpBillDate.Value = Format(DtpTranDate.Value, "dd/MMM/yyyy") : TxtBillNo.Text = ""
        TxtCreditDays.Text = "" : ChkLot.Checked = False
        ' cls and tot run only after the credit, bill and lot fields above have been reset.
        Call cls()
        Call tot()
        MSFView.Visible = False

        ' Unit choices for the entry. Unlike the three combos below, this one is left with empty
        ' text, so no unit is preselected.
        With CboPCW
            .Items.Clear() : .Text = ""
            .Items.Add("PIECES")
            .Items.Add("GRAM")
            .Items.Add("CARAT")
        End With

        ' CboWas, CboMC and CboHm each get the same five options in the same order. Each starts on
        ' the first option, %, so index 0 is the default basis for all three.
        With CboWas
            .Items.Clear() : .Text = ""
            .Items.Add("%")
            .Items.Add("GM")
            .Items.Add("FIX")
            .Items.Add("PCS")
            .Items.Add("NO")
            ' Items(0) is always % here, because the list was cleared and refilled just above.
            .Text = .Items(0)
        End With

        With CboMC
            .Items.Clear() : .Text = ""
            .Items.Add("%")
            .Items.Add("GM")
            .Items.Add("FIX")
            .Items.Add("PCS")
            .Items.Add("NO")
            .Text = .Items(0)
        End With

        With CboHm
            .Items.Clear() : .Text = ""
            .Items.Add("%")
            .Items.Add("GM")
            .Items.Add("FIX")
            .Items.Add("PCS")
            .Items.Add("NO")
            .Text = .Items(0)
        End With

        ' StoneLine restarts at zero for the new entry.
        StoneLine = 0

        ' ListView.Clear removes both items and columns, so the columns can be re-added on every
        ' Add without duplicates building up. The order set here fixes each field's subitem index:
        ' Nos is 0, Amount 8, MetalType 59 and StCusCode 60. The last two have width 0, so they
        ' hold data without showing it.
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
            .Columns.Add("MetalType", 0, HorizontalAlignment.Right)
            .Columns.Add("StCusCode", 0, HorizontalAlignment.Right)
            ' LstAdd shares its first 61 columns with LstStone and LstSt. It then adds Alloy at
            ' index 61, TagNo at 62, TcsPer at 63 and TCS at 64, for 65 columns in all. The other
            ' two lists stop at StCusCode, index 60.
            .Columns.Add("Alloy", 75, HorizontalAlignment.Right)

            .Columns.Add("TagNo", 75, HorizontalAlignment.Right)

            .Columns.Add("TcsPer", 75, HorizontalAlignment.Right)
            .Columns.Add("TCS", 75, HorizontalAlignment.Right)
        End With

        ' Same 61-column layout as the start of LstAdd. A field therefore sits at the same subitem
        ' index in LstAdd, LstStone and LstSt, with MetalType at 59 and StCusCode at 60 in each.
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

        ' Third list with the identical 61 columns. Keeping the three layouts the same keeps any
        ' index up to 60 valid for every list.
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

        ' When no counter is chosen and exactly one is available, that one is selected
        ' automatically. With zero or several counters, the combo gets focus so the user can
        ' choose.
        If Trim(CboCashCounter.Text) = "" Then
            If CboCashCounter.Items.Count = 1 Then
                CboCashCounter.Text = CboCashCounter.Items(0)
                ' The KeyDown handler is called directly with E1. The handler acts only when
                ' KeyCode is Return, so whether focus jumps to the category depends on the value
                ' held in E1.
                CboCashCounter_KeyDown(CboCashCounter, E1)
            Else
                CboCashCounter.Focus()
            End If
        Else
            ' A counter already present in the combo text is passed through the same handler, so
            ' both branches end at the same check.
            CboCashCounter_KeyDown(CboCashCounter, E1)
        End If
    End Sub

    ''' <summary>
    ''' Runs both on real key presses and when CmdAdd_Click calls it directly. Only Return is acted
    ''' on, and any other key passes through untouched.
    ''' </summary>
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Return Then
            ' A blank or whitespace-only counter is refused and focus stays on the combo. Enter
            ' never moves on to the category without a counter filled in.
            If Trim(CboCashCounter.Text) <> "" Then
                CboCategory.Focus()
            Else
                MsgBox("Please Fill CashCounter")
                CboCashCounter.Focus()
            End If
        End If
    End Sub

End Class
