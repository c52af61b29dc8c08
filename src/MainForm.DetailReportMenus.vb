' Thirteen report and detail menu items each route to one screen through that screen's default
' form instance, so repeated clicks reuse a single window per screen. No handler reads sender or
' e, and none passes values to the screen it opens. The only state the handlers touch in common is
' Picture1 and whatever VISIBLES changes.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Menu items whose screens are in the program. Each opens its screen the
    ''' way the other menu handlers do: hide Picture1, VISIBLES, then show or bring forward the
    ''' default instance.
    ''' </summary>
    Public Sub MnuCustomerTurnOverDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCustomerTurnOverDetail.Click
        ' Picture1 is set hidden again on every click, so it stays hidden even if something else
        ' made it visible since the last menu choice.
        Picture1.Visible = False
        VISIBLES()
        ' A form the user has closed reports Visible False, so the next click calls Show instead
        ' of only raising the window.
        If FrmCustomerTurnOverDetail.Visible = False Then
            FrmCustomerTurnOverDetail.Show()
        Else
            ' Setting Normal first matters because BringToFront alone leaves a minimized window
            ' minimized. A maximized window is also set back to Normal here.
            FrmCustomerTurnOverDetail.WindowState = FormWindowState.Normal
            FrmCustomerTurnOverDetail.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' The menu item and the form differ in name: MnuDailyTransaction opens
    ''' FrmDailyTransactionReport.
    ''' </summary>
    Public Sub MnuDailyTransaction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDailyTransaction.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmDailyTransactionReport.Visible = False Then
            FrmDailyTransactionReport.Show()
        Else
            FrmDailyTransactionReport.WindowState = FormWindowState.Normal
            FrmDailyTransactionReport.BringToFront()
        End If
    End Sub
    Public Sub MnuLotCompareReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuLotCompareReport.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmLotCompare.Visible = False Then
            FrmLotCompare.Show()
        Else
            FrmLotCompare.WindowState = FormWindowState.Normal
            FrmLotCompare.BringToFront()
        End If
    End Sub
    Public Sub MnuOrderReportAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOrderReportAll.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmOrderReport.Visible = False Then
            FrmOrderReport.Show()
        Else
            FrmOrderReport.WindowState = FormWindowState.Normal
            FrmOrderReport.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' MnuOutStandingReceipts opens FrmSuperMarketOutStanding, so search by the form name when
    ''' tracing this screen.
    ''' </summary>
    Public Sub MnuOutStandingReceipts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOutStandingReceipts.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmSuperMarketOutStanding.Visible = False Then
            FrmSuperMarketOutStanding.Show()
        Else
            FrmSuperMarketOutStanding.WindowState = FormWindowState.Normal
            FrmSuperMarketOutStanding.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' MnuROL opens FrmReOrderLevelJewellers.
    ''' </summary>
    Public Sub MnuROL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuROL.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmReOrderLevelJewellers.Visible = False Then
            FrmReOrderLevelJewellers.Show()
        Else
            FrmReOrderLevelJewellers.WindowState = FormWindowState.Normal
            FrmReOrderLevelJewellers.BringToFront()
        End If
    End Sub
    Public Sub MnuRepairReportAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRepairReportAll.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmRepairReport.Visible = False Then
            FrmRepairReport.Show()
        Else
            FrmRepairReport.WindowState = FormWindowState.Normal
            FrmRepairReport.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Unlike MnuSmithReceipt_Click, this handler and the other Smith handlers here set no AddCnt,
    ''' EditCnt, DeleteCnt or ViewCnt on the form they open.
    ''' </summary>
    Public Sub MnuSmithDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSmithDetail.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmSmithDetails.Visible = False Then
            FrmSmithDetails.Show()
        Else
            FrmSmithDetails.WindowState = FormWindowState.Normal
            FrmSmithDetails.BringToFront()
        End If
    End Sub
    Public Sub MnuSmithJournal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSmithJournal.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmSmithJournal.Visible = False Then
            FrmSmithJournal.Show()
        Else
            FrmSmithJournal.WindowState = FormWindowState.Normal
            FrmSmithJournal.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' The menu name ends in BalanceReceipt, but the form opened is FrmSmithReceiptBalance.
    ''' </summary>
    Public Sub MnuSmithReceiptBalanceReceipt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSmithReceiptBalanceReceipt.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmSmithReceiptBalance.Visible = False Then
            FrmSmithReceiptBalance.Show()
        Else
            FrmSmithReceiptBalance.WindowState = FormWindowState.Normal
            FrmSmithReceiptBalance.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' MnuStockCheck opens FrmTagedScan. The form name keeps its spelling as declared.
    ''' </summary>
    Public Sub MnuStockCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuStockCheck.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmTagedScan.Visible = False Then
            FrmTagedScan.Show()
        Else
            FrmTagedScan.WindowState = FormWindowState.Normal
            FrmTagedScan.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' The inward and outward stock reports are separate forms, each with its own default instance.
    ''' </summary>
    Public Sub MnuStockInWardReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuStockInWardReport.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmStockInWardReport.Visible = False Then
            FrmStockInWardReport.Show()
        Else
            FrmStockInWardReport.WindowState = FormWindowState.Normal
            FrmStockInWardReport.BringToFront()
        End If
    End Sub
    Public Sub MnuStockOutWardReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuStockOutWardReport.Click
        Picture1.Visible = False
        VISIBLES()
        If FrmStockOutWardReport.Visible = False Then
            FrmStockOutWardReport.Show()
        Else
            FrmStockOutWardReport.WindowState = FormWindowState.Normal
            FrmStockOutWardReport.BringToFront()
        End If
    End Sub
End Class
