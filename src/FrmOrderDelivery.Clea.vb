' Returns the order-delivery form to a blank state by zeroing the form's cost, purity, rate, Was,
' MC and HM fields, emptying the tag, entry and customer text boxes, hiding two lists and
' rebuilding the customer-items list's columns.
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no input and can be called repeatedly; each call leaves the same empty state because
    ''' every field it touches is overwritten rather than adjusted.
    ''' </summary>
    Private Sub clea()
        ' Numeric fields go to 0 and string fields to an empty string, so later calculations start
        ' from neutral values instead of those left by the previous entry.
        PC = 0
        PurCostPRG = ""
        PPurity = 0
        PRate = 0

        ' The Was, MC and HM groups each hold four variants (Per, Gm, Fix, Pcs); all twelve are
        ' zeroed here, and their matching text boxes are emptied further down.
        PWasPer = 0
        PWasGm = 0
        PWasFix = 0
        PWasPcs = 0

        PMCPer = 0
        PMCGm = 0
        PMCFix = 0
        PMCPcs = 0

        PHMPer = 0
        PHMGm = 0
        PHMFix = 0
        PHMPcs = 0

        TxtWasAmt.Text = ""
        TxtWasVal.Text = ""
        TxtWasValCheck.Text = ""

        TxtMCValCheck.Text = ""
        TxtHMValCheck.Text = ""

        TxtTagNo.Text = ""
        TxtDealerTagID.Text = ""
        TxtMaker.Text = ""

        Tag_No = 0
        Certificate = ""

        TxtGrsWt.Text = ""

        TxtHMfix.Text = ""
        TxtHMgm.Text = ""
        TxtHMpcs.Text = ""
        TxtHMper.Text = ""

        TxtLessWt.Text = ""

        TxtMCfix.Text = ""
        TxtMCgm.Text = ""
        TxtMCpcs.Text = ""
        TxtMCper.Text = ""

        TxtNetWt.Text = ""
        TxtOtherAmt.Text = ""
        TxtPcs.Text = ""
        TxtRate.Text = ""
        TxtRateId.Text = ""
        TxtSalAmt.Text = ""
        TxtStAmt.Text = ""
        TxtStPcs.Text = ""
        TxtStRate.Text = ""
        TxtStWt.Text = ""

        TxtTax.Text = ""
        TxtTotal.Text = ""
        TxtTotDiaAmt.Text = ""
        TxtDiaTax.Text = ""
        TxtStnTax.Text = ""
        TxtTotDiaWt.Text = ""
        TxtTotStAmt.Text = ""
        TxtTotStWt.Text = ""


        TxtWasFix.Text = ""
        TxtWasgm.Text = ""
        TxtWasPcs.Text = ""
        TxtWasPer.Text = ""
        ' LstSt is emptied and hidden, so any code that shows it again must fill it first.
        LstSt.Clear() : LstSt.Items.Clear() : LstSt.Visible = False
        LstCustomerThings.Clear()
        TxtName.Text = ""
        cusflx.Clear() : cusflx.Visible = False
        TxtAddress1.Text = ""
        TxtAddress2.Text = ""
        TxtAddress3.Text = ""
        CboArea.Text = ""
        CboCity.Text = ""
        TxtPincode.Text = ""
        TxtPhone.Text = ""
        TxtCo.Text = ""
        TxtCellNo.Text = ""
        TxtPanNo.Text = ""
        TxtCusDiaPcs.Text = ""
        TxtCusDiaWtCt.Text = ""
        TxtCusGWt.Text = ""
        TxtCusPcs.Text = ""
        TxtCusRemarks.Text = ""
        TxtCusStnPcs.Text = ""
        TxtCusStnWtGm.Text = ""
        TxtCusTotal.Text = ""
        TxtCusValuation.Text = ""
        With LstCustomerThings
            ' Clear on a ListView removes columns as well as items, so the columns are re-added
            ' here, and repeated calls never stack duplicate headers. Column order fixes subitem
            ' indexes: No is 0, ProName 1, through EstNo at 13.
            .Clear()
            .Items.Clear()
            .Columns.Add("No", 50, HorizontalAlignment.Left)
            .Columns.Add("ProName", 250, HorizontalAlignment.Left)
            .Columns.Add("SubProName", 250, HorizontalAlignment.Left)
            ' ProCode and SubProCode have width 0, so their values travel with each row without
            ' being shown to the user.
            .Columns.Add("ProCode", 0, HorizontalAlignment.Left)
            .Columns.Add("SubProCode", 0, HorizontalAlignment.Left)
            .Columns.Add("Pieces", 75, HorizontalAlignment.Right)
            .Columns.Add("GrsWt", 100, HorizontalAlignment.Right)
            .Columns.Add("DiaPcs", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaWtCt", 100, HorizontalAlignment.Right)
            .Columns.Add("StnPcs", 75, HorizontalAlignment.Right)
            .Columns.Add("StnWtGm", 100, HorizontalAlignment.Right)
            .Columns.Add("Total", 150, HorizontalAlignment.Right)
            .Columns.Add("Remarks", 250, HorizontalAlignment.Right)
            .Columns.Add("EstNo", 250, HorizontalAlignment.Right)
        End With
        ' SnoFill is called last on MsfSA, after the rest of the form has been reset.
        SnoFill(MsfSA)
    End Sub

End Class
