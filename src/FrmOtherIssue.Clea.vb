' Resets the issue form between entries by zeroing the module-level pricing values (purity, rate,
' wastage, making and hallmark charges) and blanking every entry text box. It also empties and
' hides the stone and customer pickers, then rebuilds the customer-items list's columns from
' scratch. Finally it calls SnoFill on MsfSA once everything else is cleared.
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

#Region "controls"
    Private Sub clea()
        ' Each charge comes in four forms (percent, per gram, fixed, per piece), and all of them
        ' go back to zero so no value from the previous item carries into the next one.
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

        TxtWasAmt.Text = ""
        TxtWasVal.Text = ""

        TxtWasValCheck.Text = ""
        TxtMCValCheck.Text = ""
        TxtHMValCheck.Text = ""
        TxtTagNo.Text = ""
        TxtDealerTagID.Text = ""
        TxtMaker.Text = ""
        ' These fields sit beside the tag text boxes and are reset with them, so the stored tag
        ' number and certificate stay in step with what the form shows.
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

        ' ListView.Clear removes columns as well as items, and the stone list is then hidden until
        ' it is filled again.
        LstSt.Clear()
        LstSt.Items.Clear()
        LstSt.Visible = False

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

        With LstCustomerThings
            ' Clear drops the columns, so re-adding them here means repeated calls never duplicate
            ' headers.
            .Clear()
            .Items.Clear()
            .Columns.Add("No", 50, HorizontalAlignment.Left)
            .Columns.Add("ProName", 250, HorizontalAlignment.Left)
            .Columns.Add("SubProName", 250, HorizontalAlignment.Left)
            ' The code columns have zero width, so they hold values for lookup without being
            ' shown.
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
        SnoFill(MsfSA)
    End Sub
#End Region
End Class
