' Resets the estimate form for a fresh entry. It zeroes or blanks the purchase, wastage,
' making-charge, hallmark and stock-date fields and empties the item and customer text boxes. It
' then empties the stone list, hides the customer grid and rebuilds the customer-items list with
' its fixed columns before calling SnoFill on MsfSA.
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    Private Sub clea()
        ' Numeric fields go back to 0 and string fields to "", so later calculations read neutral
        ' values rather than figures left over from the previous tag.
        PC = 0
        WholeSale3 = 0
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
        StockDays = 0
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
        TxtOrdRepNo.Text = ""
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
        Methods = ""
        ' ListView.Clear removes columns as well as items, so LstSt has no columns when this
        ' method returns, since none are re-added to it here.
        LstSt.Clear()
        LstSt.Items.Clear()
        LstCustomerThings.Clear()
        TxtName.Text = ""
        cusflx.Clear()
        ' Hiding the grid after clearing means it shows nothing until other code fills it and
        ' makes it visible again.
        cusflx.Visible = False
        TxtCusCode.Text = ""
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
        TxtPanNo1.Text = ""
        TxtCusDiaPcs.Text = ""
        TxtCusDiaWtCt.Text = ""
        TxtCusGWt.Text = ""
        TxtCusPcs.Text = ""
        TxtCusRemarks.Text = ""
        TxtCusStnPcs.Text = ""
        TxtCusStnWtGm.Text = ""
        TxtCusTotal.Text = ""
        TxtCusValuation.Text = ""
        ' Clear drops the columns, so they must be added again every time; without the Clear,
        ' repeated calls would keep adding a fresh set of columns.
        With LstCustomerThings
            .Clear()
            .Items.Clear()
            .Columns.Add("No", 50, HorizontalAlignment.Left)
            .Columns.Add("ProName", 250, HorizontalAlignment.Left)
            .Columns.Add("SubProName", 250, HorizontalAlignment.Left)
            ' Width 0 keeps ProCode and SubProCode in the row data without showing them. Rows
            ' added to this list must give their subitems in this column order.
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
        ' Runs last, once every field has been reset.
        SnoFill(MsfSA)
    End Sub

End Class
