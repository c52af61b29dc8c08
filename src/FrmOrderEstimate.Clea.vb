' Returns the order-estimate form to a blank state for the next entry. The clea routine sets the
' P-prefixed per-cent, per-gram, fixed and per-piece figures, the dates and the tag values to zero
' or an empty string. It also empties the item and customer text boxes and combo boxes, and hides
' the LstSt and cusflx lists. It then rebuilds the column layout of LstCustomerThings and finally
' passes MsfSA to SnoFill.
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every field reset here ends at 0 or an empty string, so nothing from the previous tag or
    ''' customer carries over; only the closing steps depend on order.
    ''' </summary>
    Private Sub clea()
        PC = 0
        PurCostPRG = ""
        PPurity = 0
        PRate = 0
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
        StockDate = ""
        PlusDate = ""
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
        ' ListView.Clear removes the columns as well as the items, so LstSt is left with no
        ' headers as well as being hidden.
        LstSt.Clear()
        LstSt.Items.Clear()
        LstSt.Visible = False
        ' This first Clear drops the old columns; the block below clears again and then recreates
        ' them.
        LstCustomerThings.Clear()
        TxtName.Text = ""
        cusflx.Clear()
        cusflx.Visible = False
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

        ' Because Clear drops the columns first, re-adding all fourteen keeps the layout the same
        ' however often clea runs. Rows added later must follow this order; for example, Total is
        ' at index 11.
        With LstCustomerThings
            .Clear()
            .Items.Clear()
            .Columns.Add("No", 50, HorizontalAlignment.Left)
            .Columns.Add("ProName", 250, HorizontalAlignment.Left)
            .Columns.Add("SubProName", 250, HorizontalAlignment.Left)
            ' With ProCode and SubProCode at width 0, each row can carry the codes without showing
            ' them.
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

        ' This runs last, once every field above has been emptied.
        SnoFill(MsfSA)
    End Sub

End Class
