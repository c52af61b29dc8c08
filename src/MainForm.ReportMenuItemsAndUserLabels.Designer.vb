Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents MnuCashDenomination As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDiscountReport As System.Windows.Forms.MenuItem
    Friend WithEvents MnuReceiptReport As System.Windows.Forms.MenuItem
    Friend WithEvents MnuPaymentReport As System.Windows.Forms.MenuItem
    Friend WithEvents MnuOutStandingReports As System.Windows.Forms.MenuItem
    Friend WithEvents MnuRepairReIssue As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSpecialReport As System.Windows.Forms.MenuItem
    Friend WithEvents MnuMeltingReport As System.Windows.Forms.MenuItem
    Friend WithEvents MnuRepairEstimate As System.Windows.Forms.MenuItem
    Friend WithEvents MnuGeneralSMS As System.Windows.Forms.MenuItem
    Friend WithEvents MnuRepairSmithReceiptReport As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSavingsPendingGiftIssue As System.Windows.Forms.MenuItem
    Friend WithEvents MnuOrderEstimate As System.Windows.Forms.MenuItem
    Friend WithEvents MnuAuthentication As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSalesReportss As System.Windows.Forms.MenuItem
    Friend WithEvents MnuWalkInRegister As System.Windows.Forms.MenuItem
    Friend WithEvents MnuNonConversation As System.Windows.Forms.MenuItem
    Friend WithEvents MnuChitCollectorIDReport As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSavingsPurchaseWeightReport As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSalesGPReport As System.Windows.Forms.MenuItem
    Friend WithEvents MnuKYCForm As System.Windows.Forms.MenuItem
    Friend WithEvents MnuBarcodeInternalTransfer As System.Windows.Forms.MenuItem
    Friend WithEvents MnuOutStandingTransferIssue As System.Windows.Forms.MenuItem
    Friend WithEvents MnuOutStandingTransferReceived As System.Windows.Forms.MenuItem
    Friend WithEvents MnuProductSize As System.Windows.Forms.MenuItem
    Friend WithEvents MnuOutStandingInternalTransfer As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBarPanel9 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents MnuSectionIncentiveMaster As System.Windows.Forms.MenuItem
    Friend WithEvents MnuOccupationWise As System.Windows.Forms.MenuItem
    Friend WithEvents MnuBloodGroupWise As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDashBoard As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDeleteEstimate As System.Windows.Forms.MenuItem

    Friend WithEvents MnuInOutTransactions As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSalesReportWithStock As System.Windows.Forms.MenuItem
    Friend WithEvents MnuTagPurchaseCost As System.Windows.Forms.MenuItem
    Friend WithEvents MnuReligionWise As System.Windows.Forms.MenuItem
    Friend WithEvents MnuPurchaseOrder As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSalesReportMonthWise As System.Windows.Forms.MenuItem
    Friend WithEvents MnuTagType As MenuItem
    Friend WithEvents MnuCustomerIDProof As MenuItem
    Friend WithEvents DtpServerDate As System.Windows.Forms.DateTimePicker
    Public WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents lblUserCode As System.Windows.Forms.Label
    Friend WithEvents lblDateTime As System.Windows.Forms.Label
    Friend WithEvents lbllicense As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
End Class
