' Resets the sales form's item-entry and customer-entry state so that a new entry starts from
' blank fields. The single routine sets the cost, purity, rate, wastage, making-charge and
' hallmark working values to zero or an empty string. It then blanks the item and customer text
' boxes and clears the list views and the customer grid. It rebuilds the customer-items column
' layout and finally hands MsfSA to SnoFill.
Imports VB = Microsoft.VisualBasic

Imports System.Drawing
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports C1.Win.C1FlexGrid
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

#Region "Declaration"

#End Region

    ''' <summary>
    ''' Only writes fields and controls and returns nothing, so it can be called again at any time;
    ''' each call rebuilds the same column set.
    ''' </summary>
    Private Sub clea()
        ' The P-prefixed wastage, MC and HM fields come as percent, per-gram, fixed and per-piece
        ' groups, matching the four text boxes of each kind below.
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
        ' ListView.Clear drops columns as well as items, so LstSt has no columns after this until
        ' something adds them again.
        LstSt.Clear()
        LstSt.Items.Clear()
        LstCustomerThings.Clear()

        TxtName.Text = ""
        CboSalutation.Text = ""
        ' The customer grid is emptied and hidden.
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
        CboOccupation.Text = ""
        TxtCusDiaPcs.Text = ""
        TxtCusDiaWtCt.Text = ""
        TxtCusGWt.Text = ""
        TxtCusPcs.Text = ""
        TxtCusRemarks.Text = ""
        TxtCusStnPcs.Text = ""
        TxtCusStnWtGm.Text = ""
        TxtCusTotal.Text = ""
        TxtCusValuation.Text = ""
        ' LstCustomerThings was already cleared above, so its columns are added exactly once per
        ' call. Subitems line up with columns by position, so reordering these would move values
        ' under the wrong headers. ProCode and SubProCode are zero width, so the codes stay in the
        ' row but are not shown.
        With LstCustomerThings
            .Clear()
            .Items.Clear()
            .Columns.Add("No", 50, HorizontalAlignment.Left)
            .Columns.Add("ProName", 250, HorizontalAlignment.Left)
            .Columns.Add("SubProName", 250, HorizontalAlignment.Left)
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
        ' Runs last, after every field above has been reset.
        SnoFill(MsfSA)

    End Sub


End Class
