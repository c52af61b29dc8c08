' Lets the user pick one of many sales, stock and wastage reports with radio buttons, shows the
' filter controls that report takes, and runs the matching report routine when View is clicked.
' Each radio's CheckedChanged handler calls Shows, which empties the MsfReport grid and rebuilds
' filter visibility from the current Checked states alone, so repeated calls always leave the same
' screen. CmdView_Click reads those same Checked states to pick one routine, such as SalesSum or
' StockDet. The Checked state of the radio buttons is the only link between choosing a report and
' viewing it, and filter values typed earlier stay in their controls across report changes.
Partial Public Class FrmTreeViewReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the filter panel from whichever report radio is checked. Every filter is hidden
    ''' first and each branch turns back on only the ones its report uses, so a filter left visible
    ''' from the previous report never carries over. A report with no branch here shows only the
    ''' View button.
    ''' </summary>
    Private Sub Shows()
        ' Setting Rows.Count and Cols.Count to 0 removes fixed rows and columns as well, so the
        ' old result disappears as soon as the report changes. The routine that fills the grid
        ' next has to lay out its own header rows and columns.
        With MsfReport
            .Clear()
            .Rows.Count = 0
            .Cols.Count = 0
        End With
        ' The View button stays visible for every choice, including reports that have no branch in
        ' CmdView_Click.
        CmdView.Visible = True
        ' Hiding a control does not clear its value. A date, smith, size or weight entered for an
        ' earlier report is still there after the control is hidden.
        LblFromDate.Visible = False : DtpFrDate.Visible = False
        LblToDate.Visible = False : DtpToDate.Visible = False
        LblSmith.Visible = False : CboSmith.Visible = False
        LblFromWt.Visible = False : TxtFrWt.Visible = False
        LblToWt.Visible = False : TxtToWt.Visible = False
        LblSize.Visible = False : CboSize.Visible = False
        ' The four weight-basis radios are hidden as a group, but their Checked state is not
        ' touched here. Only the branches that show them reset RadioAll, so a branch that leaves
        ' them hidden also leaves the earlier gross, net or smith-wise choice in place.
        RadioAll.Visible = False : RAdioGrsWt.Visible = False : RadioNetWt.Visible = False : RadioSmithWise.Visible = False
        ' A hidden checkbox keeps its tick, so a report whose branch never shows
        ' ChkIncludeOrderBarcodes still has whatever state it had under the previous report.
        ChkIncludeOrderBarcodes.Visible = False
        ' The branches are tested top to bottom, and the first radio found checked decides the
        ' panel. If no radio is checked, no branch runs and only the View button remains visible.
        If RadioSalesSummary.Checked = True Then
            LblFromDate.Visible = True : DtpFrDate.Visible = True
            LblToDate.Visible = True : DtpToDate.Visible = True
            LblSmith.Visible = True : CboSmith.Visible = True
            LblFromWt.Visible = True : TxtFrWt.Visible = True
            LblToWt.Visible = True : TxtToWt.Visible = True
            LblSize.Visible = True : CboSize.Visible = True
            RadioAll.Visible = True : RAdioGrsWt.Visible = True : RadioNetWt.Visible = True : RadioSmithWise.Visible = True
            ' RadioAll is checked again each time a report that shows the weight-basis options is
            ' selected, so a gross, net or smith-wise choice is lost when the user switches
            ' reports.
            RadioAll.Checked = True
            ChkIncludeOrderBarcodes.Visible = True
        ElseIf RadioSalesDetail.Checked = True Then
            LblFromDate.Visible = True : DtpFrDate.Visible = True
            LblToDate.Visible = True : DtpToDate.Visible = True
            LblSmith.Visible = True : CboSmith.Visible = True
            LblFromWt.Visible = True : TxtFrWt.Visible = True
            LblToWt.Visible = True : TxtToWt.Visible = True
            LblSize.Visible = True : CboSize.Visible = True
            RadioAll.Visible = True : RAdioGrsWt.Visible = True : RadioNetWt.Visible = True : RadioSmithWise.Visible = True
            RadioAll.Checked = True
            ChkIncludeOrderBarcodes.Visible = True
        ElseIf RadioSalesNonTag.Checked Then
            LblFromDate.Visible = True : DtpFrDate.Visible = True
            LblToDate.Visible = True : DtpToDate.Visible = True
            LblSmith.Visible = True : CboSmith.Visible = True
            LblFromWt.Visible = True : TxtFrWt.Visible = True
            LblToWt.Visible = True : TxtToWt.Visible = True
            LblSize.Visible = True : CboSize.Visible = True
            RadioAll.Visible = True : RAdioGrsWt.Visible = True : RadioNetWt.Visible = True : RadioSmithWise.Visible = True
            RadioAll.Checked = True
            ChkIncludeOrderBarcodes.Visible = True
        ElseIf RadioBarcodedSummary.Checked Then
            LblFromDate.Visible = True : DtpFrDate.Visible = True
            LblToDate.Visible = True : DtpToDate.Visible = True
            LblSmith.Visible = True : CboSmith.Visible = True
            LblFromWt.Visible = True : TxtFrWt.Visible = True
            LblToWt.Visible = True : TxtToWt.Visible = True
            LblSize.Visible = True : CboSize.Visible = True
            RadioAll.Visible = True : RAdioGrsWt.Visible = True : RadioNetWt.Visible = True : RadioSmithWise.Visible = True
            RadioAll.Checked = True
            ChkIncludeOrderBarcodes.Visible = True
        ElseIf RadioBarcodedDetail.Checked Then
            LblFromDate.Visible = True : DtpFrDate.Visible = True
            LblToDate.Visible = True : DtpToDate.Visible = True
            LblSmith.Visible = True : CboSmith.Visible = True
            LblFromWt.Visible = True : TxtFrWt.Visible = True
            LblToWt.Visible = True : TxtToWt.Visible = True
            LblSize.Visible = True : CboSize.Visible = True
            RadioAll.Visible = True : RAdioGrsWt.Visible = True : RadioNetWt.Visible = True : RadioSmithWise.Visible = True
            RadioAll.Checked = True
            ChkIncludeOrderBarcodes.Visible = True
        ElseIf RadioBarcodedSoldStock.Checked Then
            LblFromDate.Visible = True : DtpFrDate.Visible = True
            LblToDate.Visible = True : DtpToDate.Visible = True
            LblSmith.Visible = True : CboSmith.Visible = True
            LblFromWt.Visible = True : TxtFrWt.Visible = True
            LblToWt.Visible = True : TxtToWt.Visible = True
            LblSize.Visible = True : CboSize.Visible = True
        ElseIf RadioNonTagedDetail.Checked Then
            LblFromDate.Visible = True : DtpFrDate.Visible = True
            LblToDate.Visible = True : DtpToDate.Visible = True
            LblSmith.Visible = True : CboSmith.Visible = True
            LblFromWt.Visible = True : TxtFrWt.Visible = True
            LblToWt.Visible = True : TxtToWt.Visible = True
            LblSize.Visible = True : CboSize.Visible = True
            RadioAll.Visible = True : RAdioGrsWt.Visible = True : RadioNetWt.Visible = True : RadioSmithWise.Visible = True
            RadioAll.Checked = True
            ChkIncludeOrderBarcodes.Visible = True
        ElseIf RadioNonTagedSummary.Checked Then
            LblFromDate.Visible = True : DtpFrDate.Visible = True
            LblToDate.Visible = True : DtpToDate.Visible = True
            LblSmith.Visible = True : CboSmith.Visible = True
            LblFromWt.Visible = True : TxtFrWt.Visible = True
            LblToWt.Visible = True : TxtToWt.Visible = True
            LblSize.Visible = True : CboSize.Visible = True
            RadioAll.Visible = True : RAdioGrsWt.Visible = True : RadioNetWt.Visible = True : RadioSmithWise.Visible = True
            RadioAll.Checked = True
            ChkIncludeOrderBarcodes.Visible = True
        ElseIf RadioStockSummary.Checked Then
            LblToDate.Visible = True : DtpToDate.Visible = True
            LblSmith.Visible = True : CboSmith.Visible = True
            LblFromWt.Visible = True : TxtFrWt.Visible = True
            LblToWt.Visible = True : TxtToWt.Visible = True
            LblSize.Visible = True : CboSize.Visible = True
            RadioAll.Visible = True : RAdioGrsWt.Visible = True : RadioNetWt.Visible = True : RadioSmithWise.Visible = True
            RadioAll.Checked = True
            ChkIncludeOrderBarcodes.Visible = True
        ElseIf RadioStockNonTag.Checked Then
            LblToDate.Visible = True : DtpToDate.Visible = True
            LblSmith.Visible = True : CboSmith.Visible = True
            LblFromWt.Visible = True : TxtFrWt.Visible = True
            LblToWt.Visible = True : TxtToWt.Visible = True
            LblSize.Visible = True : CboSize.Visible = True
            RadioAll.Visible = True : RAdioGrsWt.Visible = True : RadioNetWt.Visible = True : RadioSmithWise.Visible = True
            RadioAll.Checked = True
            ChkIncludeOrderBarcodes.Visible = True
        ElseIf RadioStockDetail.Checked Then
            LblToDate.Visible = True : DtpToDate.Visible = True
            LblSmith.Visible = True : CboSmith.Visible = True
            LblFromWt.Visible = True : TxtFrWt.Visible = True
            LblToWt.Visible = True : TxtToWt.Visible = True
            LblSize.Visible = True : CboSize.Visible = True
            RadioAll.Visible = True : RAdioGrsWt.Visible = True : RadioNetWt.Visible = True : RadioSmithWise.Visible = True
            RadioAll.Checked = True
            ChkIncludeOrderBarcodes.Visible = True
        ElseIf RadioPartlySoldPendingStock.Checked Then
            LblToDate.Visible = True : DtpToDate.Visible = True
            LblSmith.Visible = True : CboSmith.Visible = True
            LblFromWt.Visible = True : TxtFrWt.Visible = True
            LblToWt.Visible = True : TxtToWt.Visible = True
            LblSize.Visible = True : CboSize.Visible = True
            RadioAll.Visible = True : RAdioGrsWt.Visible = True : RadioNetWt.Visible = True : RadioSmithWise.Visible = True
            RadioAll.Checked = True
        ElseIf RadioOrderedStock.Checked Then
            LblToDate.Visible = True : DtpToDate.Visible = True
            LblSmith.Visible = True : CboSmith.Visible = True
            LblFromWt.Visible = True : TxtFrWt.Visible = True
            LblToWt.Visible = True : TxtToWt.Visible = True
            LblSize.Visible = True : CboSize.Visible = True
            RadioAll.Visible = True : RAdioGrsWt.Visible = True : RadioNetWt.Visible = True : RadioSmithWise.Visible = True
            RadioAll.Checked = True
        ElseIf RadioSalesWastage.Checked Then
            LblFromWt.Visible = True : TxtFrWt.Visible = True
            LblToWt.Visible = True : TxtToWt.Visible = True
            LblSize.Visible = True : CboSize.Visible = True

        ElseIf RadioSmithWastage.Checked Then
            LblFromWt.Visible = True : TxtFrWt.Visible = True
            LblToWt.Visible = True : TxtToWt.Visible = True
            LblSmith.Visible = True : CboSmith.Visible = True
            LblSize.Visible = True : CboSize.Visible = True

        ElseIf RadioCritical.Checked Then
            LblFromWt.Visible = True : TxtFrWt.Visible = True
            LblToWt.Visible = True : TxtToWt.Visible = True
            LblSmith.Visible = True : CboSmith.Visible = True
            LblSize.Visible = True : CboSize.Visible = True

        ElseIf RadioWanted.Checked Then
            LblFromWt.Visible = True : TxtFrWt.Visible = True
            LblToWt.Visible = True : TxtToWt.Visible = True
            LblSmith.Visible = True : CboSmith.Visible = True
            LblSize.Visible = True : CboSize.Visible = True


        ElseIf RadioExcess.Checked Then
            LblFromWt.Visible = True : TxtFrWt.Visible = True
            LblToWt.Visible = True : TxtToWt.Visible = True
            LblSmith.Visible = True : CboSmith.Visible = True
            LblSize.Visible = True : CboSize.Visible = True


        ElseIf RadioNilStock.Checked Then
            LblFromWt.Visible = True : TxtFrWt.Visible = True
            LblToWt.Visible = True : TxtToWt.Visible = True
            LblSmith.Visible = True : CboSmith.Visible = True
            LblSize.Visible = True : CboSize.Visible = True


        ElseIf RadioWantedNonTag.Checked Then
            LblFromWt.Visible = True : TxtFrWt.Visible = True
            LblToWt.Visible = True : TxtToWt.Visible = True
            LblSmith.Visible = True : CboSmith.Visible = True
            LblSize.Visible = True : CboSize.Visible = True

        ElseIf RadioExcessNonTag.Checked Then
            LblFromWt.Visible = True : TxtFrWt.Visible = True
            LblToWt.Visible = True : TxtToWt.Visible = True
            LblSmith.Visible = True : CboSmith.Visible = True
            LblSize.Visible = True : CboSize.Visible = True

        ElseIf RadioNilStockNonTag.Checked Then
            LblFromWt.Visible = True : TxtFrWt.Visible = True
            LblToWt.Visible = True : TxtToWt.Visible = True
            LblSmith.Visible = True : CboSmith.Visible = True
            LblSize.Visible = True : CboSize.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' RadioSalesSummary has only this Click handler and no CheckedChanged handler, so it never
    ''' calls Shows itself. Its filters appear when Shows runs from the CheckedChanged handler of
    ''' the button that is being unchecked.
    ''' </summary>
    Private Sub RadioSalesSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioSalesSummary.Click

    End Sub

    ''' <summary>
    ''' CheckedChanged fires for the button being checked and also for the button being unchecked,
    ''' so one click can run Shows twice. Shows depends only on the current Checked states and
    ''' always starts by hiding everything, so running it twice gives the same result.
    ''' </summary>
    Private Sub RadioSalesDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioSalesDetail.CheckedChanged
        Call Shows()
    End Sub

    ''' <summary>
    ''' Every handler from here down has the same body. A new report radio needs its own
    ''' CheckedChanged handler that calls Shows and a branch in Shows. Without the handler, its
    ''' filters appear only when some other radio's unchecking triggers Shows, as with
    ''' RadioSalesSummary.
    ''' </summary>
    Private Sub RadioSalesNonTag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioSalesNonTag.CheckedChanged
        Call Shows()
    End Sub

    Private Sub RadioStockSummary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioStockSummary.CheckedChanged
        Call Shows()
    End Sub

    Private Sub RadioStockDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioStockDetail.CheckedChanged
        Call Shows()
    End Sub

    Private Sub RadioStockNonTag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioStockNonTag.CheckedChanged
        Call Shows()
    End Sub

    Private Sub RadioPartlySoldPendingStock_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioPartlySoldPendingStock.CheckedChanged
        Call Shows()
    End Sub

    Private Sub RadioOrderedStock_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioOrderedStock.CheckedChanged
        Call Shows()
    End Sub

    Private Sub RadioBarcodedSummary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioBarcodedSummary.CheckedChanged
        Call Shows()
    End Sub

    Private Sub RadioBarcodedDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioBarcodedDetail.CheckedChanged
        Call Shows()
    End Sub

    Private Sub RadioSalesWastage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioSalesWastage.CheckedChanged
        Call Shows()
    End Sub

    Private Sub RadioSmithWastage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioSmithWastage.CheckedChanged
        Call Shows()
    End Sub

    Private Sub RadioNonTagedSummary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNonTagedSummary.CheckedChanged
        Call Shows()
    End Sub

    Private Sub RadioNonTagedDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNonTagedDetail.CheckedChanged
        Call Shows()
    End Sub

    Private Sub RadioBarcodedSoldStock_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioBarcodedSoldStock.CheckedChanged
        ' Barcoded sold stock has this handler and a branch in Shows, and CmdView_Click has no
        ' test for it.
        Call Shows()
    End Sub

    Private Sub RadioCritical_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioCritical.CheckedChanged
        Call Shows()
    End Sub

    Private Sub RadioWanted_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioWanted.CheckedChanged
        Call Shows()
    End Sub

    Private Sub RadioWantedNonTag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioWantedNonTag.CheckedChanged
        Call Shows()
    End Sub

    Private Sub RadioExcess_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioExcess.CheckedChanged
        Call Shows()
    End Sub

    Private Sub RadioExcessNonTag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioExcessNonTag.CheckedChanged
        Call Shows()
    End Sub

    Private Sub RadioNilStock_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNilStock.CheckedChanged
        Call Shows()
    End Sub

    Private Sub RadioNilStockNonTag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNilStockNonTag.CheckedChanged
        Call Shows()
    End Sub

    ''' <summary>
    ''' Runs the report for the checked radio. The branches are tested in order and the first match
    ''' wins.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' Sales summary and sales non-tag both run SalesSum, and both show the same set of filters
        ' in Shows.
        If RadioSalesSummary.Checked = True Or RadioSalesNonTag.Checked = True Then
            ' VB's Or evaluates both Checked reads. Either one being true runs SalesSum, and
            ' because this test comes first, neither radio can reach a later branch.
            Call SalesSum()
        ElseIf RadioSalesDetail.Checked = True Then
            ' Sales detail has its own routine, although Shows gives it the same filters as sales
            ' summary.
            Call SalesDet()
        ElseIf RadioStockSummary.Checked = True Then
            ' Stock summary, detail and non-tag each call a separate routine, even though Shows
            ' gives all three identical filters.
            Call StockSum()
        ElseIf RadioStockDetail.Checked = True Then
            Call StockDet()
        ElseIf RadioStockNonTag.Checked = True Then
            Call StockNonTag()
        ElseIf RadioPartlySoldPendingStock.Checked = True Then
            ' Partly sold and ordered stock also call separate routines while sharing one filter
            ' layout in Shows.
            Call PartlySold()
        ElseIf RadioOrderedStock.Checked = True Then
            Call OrderedStock()
        ElseIf RadioBarcodedSummary.Checked = True Then
            ' Barcoded summary and detail are handled separately here, though Shows treats them
            ' the same.
            Call BarcodedSum()
        ElseIf RadioBarcodedDetail.Checked = True Then
            Call BarcodeDet()
        ElseIf RadioNonTagedSummary.Checked = True Then
            ' Non-tagged summary and detail follow the same pattern: one filter layout in Shows
            ' and two separate routines here.
            Call NonTagedSum()
        ElseIf RadioNonTagedDetail.Checked = True Then
            Call NonTagedDet()
        ElseIf RadioSmithWastage.Checked = True Then
            ' Smith wastage is the only weight-range-only report with a call here. Radios that
            ' this chain never tests include barcoded sold stock, sales wastage, and the critical,
            ' wanted, excess and nil stock reports, both tagged and non-tag. For those, no branch
            ' matches, and the grid stays as empty as Shows left it.
            Call SmithWastage()
        End If
    End Sub

End Class
