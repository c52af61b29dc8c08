Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.SKMainMenu = New System.Windows.Forms.MainMenu(Me.components)
        Me.MnuTransaction = New System.Windows.Forms.MenuItem
        Me.MnuSales = New System.Windows.Forms.MenuItem
        Me.MnuEstimate = New System.Windows.Forms.MenuItem
        Me.MnuCashSales = New System.Windows.Forms.MenuItem
        Me.MnuDeliveryChallan = New System.Windows.Forms.MenuItem
        Me.MnuOtherIssue = New System.Windows.Forms.MenuItem
        Me.MnuDeleteEstimate = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MnuApprovalIssue = New System.Windows.Forms.MenuItem
        Me.MnuApprovalReceipt = New System.Windows.Forms.MenuItem
        Me.MnuComplementory = New System.Windows.Forms.MenuItem
        Me.MnuComplementoryIssue = New System.Windows.Forms.MenuItem
        Me.MnuComplementoryReceipt = New System.Windows.Forms.MenuItem
        Me.MnuComplementoryReport = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MnuPurchase = New System.Windows.Forms.MenuItem
        Me.MnuOrnamentMetalEntry = New System.Windows.Forms.MenuItem
        Me.MnuPurchaseOrder = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MnuOldItem = New System.Windows.Forms.MenuItem
        Me.MnuMelting = New System.Windows.Forms.MenuItem
        Me.MnuTesting = New System.Windows.Forms.MenuItem
        Me.MnuSeperating = New System.Windows.Forms.MenuItem
        Me.MnuAssembling = New System.Windows.Forms.MenuItem
        Me.MnuExchanging = New System.Windows.Forms.MenuItem
        Me.MnuWornOutInWard = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MnuCashReceiptsPayments = New System.Windows.Forms.MenuItem
        Me.MnuBankReceiptsPayments = New System.Windows.Forms.MenuItem
        Me.MnuJournal = New System.Windows.Forms.MenuItem
        Me.MnuJournalAccounts = New System.Windows.Forms.MenuItem
        Me.MnuGSTJournal = New System.Windows.Forms.MenuItem
        Me.MnuContra = New System.Windows.Forms.MenuItem
        Me.MnuCashTransfer = New System.Windows.Forms.MenuItem
        Me.MnuCashDenomination = New System.Windows.Forms.MenuItem
        Me.MnuAdvance = New System.Windows.Forms.MenuItem
        Me.MnuCreditNote = New System.Windows.Forms.MenuItem
        Me.MnuDebitNote = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MnuOutstandingGeneral = New System.Windows.Forms.MenuItem
        Me.MnuOutstandingPayment = New System.Windows.Forms.MenuItem
        Me.MnuOutStandingTransferIssue = New System.Windows.Forms.MenuItem
        Me.MnuOutStandingTransferReceived = New System.Windows.Forms.MenuItem
        Me.MnuOutStandingInternalTransfer = New System.Windows.Forms.MenuItem
        Me.MenuItem57 = New System.Windows.Forms.MenuItem
        Me.MenuItem185 = New System.Windows.Forms.MenuItem
        Me.MnuInventory = New System.Windows.Forms.MenuItem
        Me.MnuLotCreation = New System.Windows.Forms.MenuItem
        Me.MnuBarcodeGeneration = New System.Windows.Forms.MenuItem
        Me.MnuLotClosing = New System.Windows.Forms.MenuItem
        Me.MnuBarcodeSplit = New System.Windows.Forms.MenuItem
        Me.MnuBarcodeInternalTransfer = New System.Windows.Forms.MenuItem
        Me.MnuTagPurchaseCost = New System.Windows.Forms.MenuItem
        Me.MnuStockUpDate = New System.Windows.Forms.MenuItem
        Me.MnuRackPrint = New System.Windows.Forms.MenuItem
        Me.MnuStockCheck = New System.Windows.Forms.MenuItem
        Me.MnuOpeningStock = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MnuBranchIssue = New System.Windows.Forms.MenuItem
        Me.MnuBranchReceipt = New System.Windows.Forms.MenuItem
        Me.MnuBranchMark = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MnuSmithIssueBalanceReceipt = New System.Windows.Forms.MenuItem
        Me.MnuSmithReceipt = New System.Windows.Forms.MenuItem
        Me.MnuSmithReturn = New System.Windows.Forms.MenuItem
        Me.MnuSmithBalanceConversion = New System.Windows.Forms.MenuItem
        Me.MnuSmithJournal = New System.Windows.Forms.MenuItem
        Me.MnuOpeningStockSmith = New System.Windows.Forms.MenuItem
        Me.MenuItem58 = New System.Windows.Forms.MenuItem
        Me.MnuOrder = New System.Windows.Forms.MenuItem
        Me.MnuOrderEstimate = New System.Windows.Forms.MenuItem
        Me.MnuOrderBooking = New System.Windows.Forms.MenuItem
        Me.MnuOrderAdvance = New System.Windows.Forms.MenuItem
        Me.MnuOrderIssue = New System.Windows.Forms.MenuItem
        Me.MnuOrderReceipt = New System.Windows.Forms.MenuItem
        Me.MnuOrderDelivery = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MnuOrderReport = New System.Windows.Forms.MenuItem
        Me.MnuOrderReportAll = New System.Windows.Forms.MenuItem
        Me.MnuOrderReportWODelivered = New System.Windows.Forms.MenuItem
        Me.MnuOrderBookingReport = New System.Windows.Forms.MenuItem
        Me.MnuOrderDeliveredReport = New System.Windows.Forms.MenuItem
        Me.MenuItem93 = New System.Windows.Forms.MenuItem
        Me.MnuRepair = New System.Windows.Forms.MenuItem
        Me.MnuRepairEstimate = New System.Windows.Forms.MenuItem
        Me.MnuRepairBooking = New System.Windows.Forms.MenuItem
        Me.MnuRepairIssue = New System.Windows.Forms.MenuItem
        Me.MnuRepairReIssue = New System.Windows.Forms.MenuItem
        Me.MnuRepairReceipt = New System.Windows.Forms.MenuItem
        Me.MnuRepairDelivery = New System.Windows.Forms.MenuItem
        Me.MnuShopRepair = New System.Windows.Forms.MenuItem
        Me.MnuShopRepairIssue = New System.Windows.Forms.MenuItem
        Me.MnuShopRepairReceipt = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MnuRepairReport = New System.Windows.Forms.MenuItem
        Me.MnuRepairReportAll = New System.Windows.Forms.MenuItem
        Me.MnuRepairReportWODelivered = New System.Windows.Forms.MenuItem
        Me.MnuRepairSmithReceiptReport = New System.Windows.Forms.MenuItem
        Me.MenuItem94 = New System.Windows.Forms.MenuItem
        Me.MnuSavingsTran = New System.Windows.Forms.MenuItem
        Me.MnuSavings = New System.Windows.Forms.MenuItem
        Me.MnuNewSavings = New System.Windows.Forms.MenuItem
        Me.MnuSavingsTransaction = New System.Windows.Forms.MenuItem
        Me.MnuSavTransactionEdit = New System.Windows.Forms.MenuItem
        Me.MnuSavingsDailyTransaction = New System.Windows.Forms.MenuItem
        Me.MnuSavingsOnlineAccept = New System.Windows.Forms.MenuItem
        Me.MnuSavingsClosing = New System.Windows.Forms.MenuItem
        Me.MnuEstSavClosing = New System.Windows.Forms.MenuItem
        Me.MnuDrawDenomination = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MnuGiftIssues = New System.Windows.Forms.MenuItem
        Me.MnuGiftIssueNew = New System.Windows.Forms.MenuItem
        Me.MnuScheme = New System.Windows.Forms.MenuItem
        Me.MnuFixedSchemeBonusMaster = New System.Windows.Forms.MenuItem
        Me.MnuGiftFixMaster = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.mnuSavingsReport = New System.Windows.Forms.MenuItem
        Me.MnuSavingsClosed = New System.Windows.Forms.MenuItem
        Me.MnuAbstructReport = New System.Windows.Forms.MenuItem
        Me.MnuSavingsCustomerLedger = New System.Windows.Forms.MenuItem
        Me.MnuSavingsNameWiseReport = New System.Windows.Forms.MenuItem
        Me.MnuSavingsPendingDueReport = New System.Windows.Forms.MenuItem
        Me.MnuSavingsPendingGiftIssue = New System.Windows.Forms.MenuItem
        Me.MnuSavingsPurchaseWeightReport = New System.Windows.Forms.MenuItem
        Me.MnuChitCollectorIDReport = New System.Windows.Forms.MenuItem
        Me.MenuItem123 = New System.Windows.Forms.MenuItem
        Me.MnuCustomer = New System.Windows.Forms.MenuItem
        Me.MnuCustomerDetailsMaster = New System.Windows.Forms.MenuItem
        Me.MnuKYCForm = New System.Windows.Forms.MenuItem
        Me.MnuCustomerIDProof = New System.Windows.Forms.MenuItem
        Me.MnuPersonalDetails = New System.Windows.Forms.MenuItem
        Me.MnuCustomerFollowUp = New System.Windows.Forms.MenuItem
        Me.MnuWalkInRegister = New System.Windows.Forms.MenuItem
        Me.MnuNonConversation = New System.Windows.Forms.MenuItem
        Me.MnuPointsTransaction = New System.Windows.Forms.MenuItem
        Me.MnuGeneralSMS = New System.Windows.Forms.MenuItem
        Me.MenuItem152 = New System.Windows.Forms.MenuItem
        Me.MnuReport = New System.Windows.Forms.MenuItem
        Me.MnuSalesReports = New System.Windows.Forms.MenuItem
        Me.MnuSalesReport = New System.Windows.Forms.MenuItem
        Me.MnuSalesReportss = New System.Windows.Forms.MenuItem
        Me.MnuSalesReportsNew = New System.Windows.Forms.MenuItem
        Me.MnuSalesSummary = New System.Windows.Forms.MenuItem
        Me.MnuSalesByTimeSummary = New System.Windows.Forms.MenuItem
        Me.MnuSalesSectionWise = New System.Windows.Forms.MenuItem
        Me.MnuSalesSectionWiseSummary = New System.Windows.Forms.MenuItem
        Me.MnuSalesReportMonthWise = New System.Windows.Forms.MenuItem
        Me.MnuSalesReportSalesManDivision = New System.Windows.Forms.MenuItem
        Me.MnuSalesReportWeightRangeWise = New System.Windows.Forms.MenuItem
        Me.MnuSalesReportWithStock = New System.Windows.Forms.MenuItem
        Me.MnuSalesGPReport = New System.Windows.Forms.MenuItem
        Me.MnuSalesPurchasePL = New System.Windows.Forms.MenuItem
        Me.MnuSalesReturnDetails = New System.Windows.Forms.MenuItem
        Me.MnuPartlySalesReport = New System.Windows.Forms.MenuItem
        Me.MnuDiscountReport = New System.Windows.Forms.MenuItem
        Me.MnuDeletedReportS = New System.Windows.Forms.MenuItem
        Me.MnuSpecialReport = New System.Windows.Forms.MenuItem
        Me.MnuHomeMinusReport = New System.Windows.Forms.MenuItem
        Me.MnuApprovalReport = New System.Windows.Forms.MenuItem
        Me.MnuEstimateReport = New System.Windows.Forms.MenuItem
        Me.MnuOtherIssueReport = New System.Windows.Forms.MenuItem
        Me.MnuGiftCouponReport = New System.Windows.Forms.MenuItem
        Me.MnuPurchaseReports = New System.Windows.Forms.MenuItem
        Me.MnuPurchaseDetails = New System.Windows.Forms.MenuItem
        Me.MnuOrnamentMetalEntryReport = New System.Windows.Forms.MenuItem
        Me.MnuCategoryWisePurchaseReport = New System.Windows.Forms.MenuItem
        Me.MnuPurSalCompareReport = New System.Windows.Forms.MenuItem
        Me.MnuPurchasePlusMinus = New System.Windows.Forms.MenuItem
        Me.MnuInventoryReports = New System.Windows.Forms.MenuItem
        Me.MnuStockSummary = New System.Windows.Forms.MenuItem
        Me.MnuSectionWiseStockSummary = New System.Windows.Forms.MenuItem
        Me.MnuSectionWiseStockQtySummary = New System.Windows.Forms.MenuItem
        Me.MnuStockDetail = New System.Windows.Forms.MenuItem
        Me.MnuStockStatement = New System.Windows.Forms.MenuItem
        Me.MnuStockCategoryReport = New System.Windows.Forms.MenuItem
        Me.MnuTagReport = New System.Windows.Forms.MenuItem
        Me.MnuBarcodeHistroy = New System.Windows.Forms.MenuItem
        Me.MnuStockPlusReport = New System.Windows.Forms.MenuItem
        Me.MnuStockMinusReport = New System.Windows.Forms.MenuItem
        Me.MnuStockInWardReport = New System.Windows.Forms.MenuItem
        Me.MnuStockOutWardReport = New System.Windows.Forms.MenuItem
        Me.MnuLotCompareReport = New System.Windows.Forms.MenuItem
        Me.MnuROL = New System.Windows.Forms.MenuItem
        Me.MnuCheckList = New System.Windows.Forms.MenuItem
        Me.MnuCustomerReports = New System.Windows.Forms.MenuItem
        Me.MnuCustomerSummary = New System.Windows.Forms.MenuItem
        Me.MnuCustomerDetail = New System.Windows.Forms.MenuItem
        Me.MnuCustomerTransaction = New System.Windows.Forms.MenuItem
        Me.MnuCustomerTurnOverSummary = New System.Windows.Forms.MenuItem
        Me.MnuCustomerTurnOverDetail = New System.Windows.Forms.MenuItem
        Me.MnuCustomerVisitReport = New System.Windows.Forms.MenuItem
        Me.MnuCustomerFollowUps = New System.Windows.Forms.MenuItem
        Me.MnuAgeWiseReport = New System.Windows.Forms.MenuItem
        Me.MnuWedBirthReport = New System.Windows.Forms.MenuItem
        Me.MnuAddress = New System.Windows.Forms.MenuItem
        Me.MnuNameWise = New System.Windows.Forms.MenuItem
        Me.MnuSofWise = New System.Windows.Forms.MenuItem
        Me.MnuCofWise = New System.Windows.Forms.MenuItem
        Me.MnuDoorNoWise = New System.Windows.Forms.MenuItem
        Me.MnuAddress1Wise = New System.Windows.Forms.MenuItem
        Me.MnuAddress2Wise = New System.Windows.Forms.MenuItem
        Me.MnuAddress3Wise = New System.Windows.Forms.MenuItem
        Me.MnuAreaWise = New System.Windows.Forms.MenuItem
        Me.MnuCityWise = New System.Windows.Forms.MenuItem
        Me.MnuPhoneNoWise = New System.Windows.Forms.MenuItem
        Me.MnuCellNoWise = New System.Windows.Forms.MenuItem
        Me.MnuBirthDateWise = New System.Windows.Forms.MenuItem
        Me.MnuWeddingDateWise = New System.Windows.Forms.MenuItem
        Me.MnuCategoryWise = New System.Windows.Forms.MenuItem
        Me.MnuOccupationWise = New System.Windows.Forms.MenuItem
        Me.MnuBloodGroupWise = New System.Windows.Forms.MenuItem
        Me.MnuReligionWise = New System.Windows.Forms.MenuItem
        Me.MnuStaffReports = New System.Windows.Forms.MenuItem
        Me.MnuStaffSummary = New System.Windows.Forms.MenuItem
        Me.MnuStaffDetail = New System.Windows.Forms.MenuItem
        Me.MnuStaffTransaction = New System.Windows.Forms.MenuItem
        Me.MnuStaffTurnOverSummary = New System.Windows.Forms.MenuItem
        Me.MnuStaffTurnOverDetail = New System.Windows.Forms.MenuItem
        Me.MnuGSTReports = New System.Windows.Forms.MenuItem
        Me.MnuGSTR1 = New System.Windows.Forms.MenuItem
        Me.MnuGSTR2 = New System.Windows.Forms.MenuItem
        Me.MnuGSTR3 = New System.Windows.Forms.MenuItem
        Me.MnuHSNSummary = New System.Windows.Forms.MenuItem
        Me.MnuSalesTaxWise = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MnuDayBook = New System.Windows.Forms.MenuItem
        Me.MnuLedgerReport = New System.Windows.Forms.MenuItem
        Me.MnuAccountsReport = New System.Windows.Forms.MenuItem
        Me.MnuCashCounterSummary = New System.Windows.Forms.MenuItem
        Me.MnuCashCounterDetail = New System.Windows.Forms.MenuItem
        Me.MnuDayAbstruct = New System.Windows.Forms.MenuItem
        Me.MnuReceiptReport = New System.Windows.Forms.MenuItem
        Me.MnuPaymentReport = New System.Windows.Forms.MenuItem
        Me.MnuCardCollectionReport = New System.Windows.Forms.MenuItem
        Me.MnuOutStandingReports = New System.Windows.Forms.MenuItem
        Me.MnuOutStandingReceipts = New System.Windows.Forms.MenuItem
        Me.MnuToBeReceipts = New System.Windows.Forms.MenuItem
        Me.MnuToBeReport = New System.Windows.Forms.MenuItem
        Me.MnuDailyTransaction = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.MnuTrialBalanceNormal = New System.Windows.Forms.MenuItem
        Me.MnuTrialBalanceGroup = New System.Windows.Forms.MenuItem
        Me.MnuFinalAccount = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.MnuSmithSummary = New System.Windows.Forms.MenuItem
        Me.MnuSmithDetail = New System.Windows.Forms.MenuItem
        Me.MnuSmithLedger = New System.Windows.Forms.MenuItem
        Me.MnuSmithReceiptBalanceReceipt = New System.Windows.Forms.MenuItem
        Me.MnuMeltingReport = New System.Windows.Forms.MenuItem
        Me.MnuOldItemSummary = New System.Windows.Forms.MenuItem
        Me.MnuOldItemDetail = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.MnuMainReport = New System.Windows.Forms.MenuItem
        Me.MnuDashBoard = New System.Windows.Forms.MenuItem
        Me.MnuTreeViewReports = New System.Windows.Forms.MenuItem
        Me.MnuMarketRateHistory = New System.Windows.Forms.MenuItem
        Me.MenuItem153 = New System.Windows.Forms.MenuItem
        Me.MnuGeneralMaster = New System.Windows.Forms.MenuItem
        Me.MnuInventoryMaster = New System.Windows.Forms.MenuItem
        Me.MnuMetal = New System.Windows.Forms.MenuItem
        Me.MnuKarat = New System.Windows.Forms.MenuItem
        Me.MnuStockType = New System.Windows.Forms.MenuItem
        Me.MnuStockGroup = New System.Windows.Forms.MenuItem
        Me.MnuProductGroup = New System.Windows.Forms.MenuItem
        Me.MnuProductSubGroup = New System.Windows.Forms.MenuItem
        Me.MnuProduct = New System.Windows.Forms.MenuItem
        Me.MnuListOfInventory = New System.Windows.Forms.MenuItem
        Me.MnuSize = New System.Windows.Forms.MenuItem
        Me.MnuProductSize = New System.Windows.Forms.MenuItem
        Me.MnuDiamondStoneRateMaster = New System.Windows.Forms.MenuItem
        Me.MnuStockTypeSetting = New System.Windows.Forms.MenuItem
        Me.MnuTagType = New System.Windows.Forms.MenuItem
        Me.MnuStyleMaster = New System.Windows.Forms.MenuItem
        Me.MnuCounter = New System.Windows.Forms.MenuItem
        Me.MnuTax = New System.Windows.Forms.MenuItem
        Me.MnuCustomerMaster = New System.Windows.Forms.MenuItem
        Me.MnuVendorMaster = New System.Windows.Forms.MenuItem
        Me.MnuSmith = New System.Windows.Forms.MenuItem
        Me.MnuLedger = New System.Windows.Forms.MenuItem
        Me.MnuLab = New System.Windows.Forms.MenuItem
        Me.MnuExchanger = New System.Windows.Forms.MenuItem
        Me.MnuAgentMaster = New System.Windows.Forms.MenuItem
        Me.MnuLineMaster = New System.Windows.Forms.MenuItem
        Me.MnuCreditCard = New System.Windows.Forms.MenuItem
        Me.MnuCashCounter = New System.Windows.Forms.MenuItem
        Me.MnuBranch = New System.Windows.Forms.MenuItem
        Me.MnuDepartment = New System.Windows.Forms.MenuItem
        Me.MnuDesignation = New System.Windows.Forms.MenuItem
        Me.MnuOperatorStaff = New System.Windows.Forms.MenuItem
        Me.MnuSectionIncentiveMaster = New System.Windows.Forms.MenuItem
        Me.MnuIncentiveMaster = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.MnuMarketRateSettings = New System.Windows.Forms.MenuItem
        Me.MnuWastageMaster = New System.Windows.Forms.MenuItem
        Me.MnuWastageMasterMinMax = New System.Windows.Forms.MenuItem
        Me.MnuSmithWastage = New System.Windows.Forms.MenuItem
        Me.MnuDiscountMaster = New System.Windows.Forms.MenuItem
        Me.MnuGiftCouponMaster = New System.Windows.Forms.MenuItem
        Me.MnuGiftVoucherMaster = New System.Windows.Forms.MenuItem
        Me.MnuRange = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.MnuAddressMaster = New System.Windows.Forms.MenuItem
        Me.MnuArea = New System.Windows.Forms.MenuItem
        Me.MnuCity = New System.Windows.Forms.MenuItem
        Me.MnuCategory = New System.Windows.Forms.MenuItem
        Me.MnuOccupation = New System.Windows.Forms.MenuItem
        Me.MnuReligion = New System.Windows.Forms.MenuItem
        Me.MnuBloodGroup = New System.Windows.Forms.MenuItem
        Me.MnuMember = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.MnuSettings = New System.Windows.Forms.MenuItem
        Me.MnuUserAuthorization = New System.Windows.Forms.MenuItem
        Me.MnuUserMenu = New System.Windows.Forms.MenuItem
        Me.MenuItem154 = New System.Windows.Forms.MenuItem
        Me.MnuTools = New System.Windows.Forms.MenuItem
        Me.MnuChangeCurrentDate = New System.Windows.Forms.MenuItem
        Me.MnuFinancialYear = New System.Windows.Forms.MenuItem
        Me.MnuTempNodeId = New System.Windows.Forms.MenuItem
        Me.MnuConversion = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.MnuBackUp = New System.Windows.Forms.MenuItem
        Me.MnuClear = New System.Windows.Forms.MenuItem
        Me.MnuSetup = New System.Windows.Forms.MenuItem
        Me.MnuDatabaseTransfer = New System.Windows.Forms.MenuItem
        Me.MnuImportMasters = New System.Windows.Forms.MenuItem
        Me.MnuImportTransactions = New System.Windows.Forms.MenuItem
        Me.MnuDeleteTransactions = New System.Windows.Forms.MenuItem
        Me.MnuInOutTransactions = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.MnuAuthentication = New System.Windows.Forms.MenuItem
        Me.MnuOperatorLogRelease = New System.Windows.Forms.MenuItem
        Me.MnuLogReport = New System.Windows.Forms.MenuItem
        Me.MnuRelease = New System.Windows.Forms.MenuItem
        Me.MnuOfflineUpDate = New System.Windows.Forms.MenuItem
        Me.MnuOnlineUpDate = New System.Windows.Forms.MenuItem
        Me.MenuItem56 = New System.Windows.Forms.MenuItem
        Me.MnuLogin = New System.Windows.Forms.MenuItem
        Me.MenuItem183 = New System.Windows.Forms.MenuItem
        Me.MnuWindows = New System.Windows.Forms.MenuItem
        Me.MnuEXIT = New System.Windows.Forms.MenuItem
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel4 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel5 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel6 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel7 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel8 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel9 = New System.Windows.Forms.StatusBarPanel
        Me.SKBotMenu = New System.Windows.Forms.StatusBar
        Me.TblTop = New System.Windows.Forms.TableLayoutPanel
        Me.LblBranchName = New System.Windows.Forms.Label
        Me.LblUserName1 = New System.Windows.Forms.Label
        Me.LblDateTime1 = New System.Windows.Forms.Label
        Me.LblLincense1 = New System.Windows.Forms.Label
        Me.TblBottom = New System.Windows.Forms.TableLayoutPanel
        Me.LblRelease = New System.Windows.Forms.Label
        Me.LblProcess = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel
        Me.TblLeft = New System.Windows.Forms.TableLayoutPanel
        Me.TblLcmd1 = New System.Windows.Forms.Button
        Me.TblLcmd2 = New System.Windows.Forms.Button
        Me.TblLcmd3 = New System.Windows.Forms.Button
        Me.TblLcmd4 = New System.Windows.Forms.Button
        Me.TblLcmd5 = New System.Windows.Forms.Button
        Me.TblLcmd6 = New System.Windows.Forms.Button
        Me.TblLcmd7 = New System.Windows.Forms.Button
        Me.TblLcmd8 = New System.Windows.Forms.Button
        Me.TblLcmd9 = New System.Windows.Forms.Button
        Me.TblLcmd10 = New System.Windows.Forms.Button
        Me.TblLcmd11 = New System.Windows.Forms.Button
        Me.TblLcmd12 = New System.Windows.Forms.Button
        Me.TblLcmd13 = New System.Windows.Forms.Button
        Me.TblLcmd14 = New System.Windows.Forms.Button
        Me.TblLcmd15 = New System.Windows.Forms.Button
        Me.TblRight = New System.Windows.Forms.TableLayoutPanel
        Me.TblRcmd1 = New System.Windows.Forms.Button
        Me.TblRcmd2 = New System.Windows.Forms.Button
        Me.TblRcmd3 = New System.Windows.Forms.Button
        Me.TblRcmd4 = New System.Windows.Forms.Button
        Me.TblRcmd5 = New System.Windows.Forms.Button
        Me.TblRcmd6 = New System.Windows.Forms.Button
        Me.TblRcmd7 = New System.Windows.Forms.Button
        Me.TblRcmd8 = New System.Windows.Forms.Button
        Me.TblRcmd9 = New System.Windows.Forms.Button
        Me.TblRcmd10 = New System.Windows.Forms.Button
        Me.TblRcmd11 = New System.Windows.Forms.Button
        Me.TblRcmd12 = New System.Windows.Forms.Button
        Me.TblRcmd13 = New System.Windows.Forms.Button
        Me.TblRcmd14 = New System.Windows.Forms.Button
        Me.TblRcmd15 = New System.Windows.Forms.Button
        Me.Picture1 = New System.Windows.Forms.Panel
        Me.imgFish = New System.Windows.Forms.PictureBox
        Me.lblUserCode = New System.Windows.Forms.Label
        Me.lblUserName = New System.Windows.Forms.Label
        Me.lblDateTime = New System.Windows.Forms.Label
        Me.lbllicense = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.DtpServerDate = New System.Windows.Forms.DateTimePicker
        Me.DtpFinancialYearFrDate = New System.Windows.Forms.DateTimePicker
        Me.DtpFinancialYearToDate = New System.Windows.Forms.DateTimePicker
        Me.CboDatabase = New System.Windows.Forms.ListView
        Me.TxtFile = New System.Windows.Forms.TextBox
        Me.ButNormal = New System.Windows.Forms.Button
        Me.ButFocus = New System.Windows.Forms.Button
        Me.ButFocus1 = New System.Windows.Forms.Button
        Me.ButFocus2 = New System.Windows.Forms.Button
        Me.ButImage = New System.Windows.Forms.Button
        Me.MsfTaged = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.LANVALIOMessages = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.SRRMessages = New System.Windows.Forms.NotifyIcon(Me.components)
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfTaged, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgFish, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TblTop.SuspendLayout()
        Me.TblBottom.SuspendLayout()
        Me.TblLeft.SuspendLayout()
        Me.TblRight.SuspendLayout()
        Me.Picture1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SKMainMenu
        '
        Me.SKMainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuTransaction, Me.MnuInventory, Me.MnuOrder, Me.MnuRepair, Me.MnuSavingsTran, Me.MnuCustomer, Me.MnuReport, Me.MnuGeneralMaster, Me.MnuTools, Me.MnuWindows, Me.MnuEXIT})
        '
        'MnuTransaction
        '
        Me.MnuTransaction.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuSales, Me.MnuEstimate, Me.MnuCashSales, Me.MnuDeliveryChallan, Me.MnuOtherIssue, Me.MnuDeleteEstimate, Me.MenuItem1, Me.MnuApprovalIssue, Me.MnuApprovalReceipt, Me.MnuComplementory, Me.MenuItem2, Me.MnuPurchase, Me.MnuOrnamentMetalEntry, Me.MnuPurchaseOrder, Me.MenuItem3, Me.MnuOldItem, Me.MnuMelting, Me.MnuTesting, Me.MnuSeperating, Me.MnuAssembling, Me.MnuExchanging, Me.MnuWornOutInWard, Me.MenuItem4, Me.MnuCashReceiptsPayments, Me.MnuBankReceiptsPayments, Me.MnuJournal, Me.MnuJournalAccounts, Me.MnuGSTJournal, Me.MnuContra, Me.MnuCashTransfer, Me.MnuCashDenomination, Me.MnuAdvance, Me.MnuCreditNote, Me.MnuDebitNote, Me.MenuItem5, Me.MnuOutstandingGeneral, Me.MnuOutstandingPayment, Me.MnuOutStandingTransferIssue, Me.MnuOutStandingTransferReceived, Me.MnuOutStandingInternalTransfer, Me.MenuItem57, Me.MenuItem185})
        Me.MnuTransaction.Index = 0
        Me.MnuTransaction.Tag = "MnuTransaction"
        Me.MnuTransaction.Text = "Transaction"
        '
        'MnuSales
        '
        Me.MnuSales.Index = 0
        Me.MnuSales.Tag = "MnuSales"
        Me.MnuSales.Text = "Sales"
        '
        'MnuEstimate
        '
        Me.MnuEstimate.Index = 1
        Me.MnuEstimate.Tag = "MnuEstimate"
        Me.MnuEstimate.Text = "Estimate"
        '
        'MnuCashSales
        '
        Me.MnuCashSales.Index = 2
        Me.MnuCashSales.Tag = "MnuCashSales"
        Me.MnuCashSales.Text = "Cash Sales"
        '
        'MnuDeliveryChallan
        '
        Me.MnuDeliveryChallan.Index = 3
        Me.MnuDeliveryChallan.Tag = "MnuDeliveryChallan"
        Me.MnuDeliveryChallan.Text = "Delivery Challan"
        '
        'MnuOtherIssue
        '
        Me.MnuOtherIssue.Index = 4
        Me.MnuOtherIssue.Tag = "MnuOtherIssue"
        Me.MnuOtherIssue.Text = "Other Issue"
        '
        'MnuDeleteEstimate
        '
        Me.MnuDeleteEstimate.Index = 5
        Me.MnuDeleteEstimate.Tag = "MnuDeleteEstimate"
        Me.MnuDeleteEstimate.Text = "Delete Estimate"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 6
        Me.MenuItem1.Tag = "MenuItem1"
        Me.MenuItem1.Text = "-"
        '
        'MnuApprovalIssue
        '
        Me.MnuApprovalIssue.Index = 7
        Me.MnuApprovalIssue.Tag = "MnuApprovalIssue"
        Me.MnuApprovalIssue.Text = "Approval Issue"
        '
        'MnuApprovalReceipt
        '
        Me.MnuApprovalReceipt.Index = 8
        Me.MnuApprovalReceipt.Tag = "MnuApprovalReceipt"
        Me.MnuApprovalReceipt.Text = "Approval Receipt"
        '
        'MnuComplementory
        '
        Me.MnuComplementory.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuComplementoryIssue, Me.MnuComplementoryReceipt, Me.MnuComplementoryReport})
        Me.MnuComplementory.Index = 9
        Me.MnuComplementory.Tag = "MnuComplementory"
        Me.MnuComplementory.Text = "Complementory"
        '
        'MnuComplementoryIssue
        '
        Me.MnuComplementoryIssue.Index = 0
        Me.MnuComplementoryIssue.Tag = "MnuComplementoryIssue"
        Me.MnuComplementoryIssue.Text = "Complementory Issue"
        '
        'MnuComplementoryReceipt
        '
        Me.MnuComplementoryReceipt.Index = 1
        Me.MnuComplementoryReceipt.Tag = "MnuComplementoryReceipt"
        Me.MnuComplementoryReceipt.Text = "Complementory Receipt"
        '
        'MnuComplementoryReport
        '
        Me.MnuComplementoryReport.Index = 2
        Me.MnuComplementoryReport.Tag = "MnuComplementoryReport"
        Me.MnuComplementoryReport.Text = "Complementory Report"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 10
        Me.MenuItem2.Tag = "MenuItem2"
        Me.MenuItem2.Text = "-"
        '
        'MnuPurchase
        '
        Me.MnuPurchase.Index = 11
        Me.MnuPurchase.Tag = "MnuPurchase"
        Me.MnuPurchase.Text = "Purchase"
        '
        'MnuOrnamentMetalEntry
        '
        Me.MnuOrnamentMetalEntry.Index = 12
        Me.MnuOrnamentMetalEntry.Tag = "MnuOrnamentMetalEntry"
        Me.MnuOrnamentMetalEntry.Text = "Ornament Metal Entry"
        '
        'MnuPurchaseOrder
        '
        Me.MnuPurchaseOrder.Index = 13
        Me.MnuPurchaseOrder.Tag = "MnuPurchaseOrder"
        Me.MnuPurchaseOrder.Text = "Purchase Order"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 14
        Me.MenuItem3.Tag = "MenuItem3"
        Me.MenuItem3.Text = "-"
        '
        'MnuOldItem
        '
        Me.MnuOldItem.Index = 15
        Me.MnuOldItem.Tag = "MnuOldItem"
        Me.MnuOldItem.Text = "Old Item"
        '
        'MnuMelting
        '
        Me.MnuMelting.Index = 16
        Me.MnuMelting.Tag = "MnuMelting"
        Me.MnuMelting.Text = "Melting"
        '
        'MnuTesting
        '
        Me.MnuTesting.Index = 17
        Me.MnuTesting.Tag = "MnuTesting"
        Me.MnuTesting.Text = "Testing"
        '
        'MnuSeperating
        '
        Me.MnuSeperating.Index = 18
        Me.MnuSeperating.Tag = "MnuSeperating"
        Me.MnuSeperating.Text = "Seperating"
        '
        'MnuAssembling
        '
        Me.MnuAssembling.Index = 19
        Me.MnuAssembling.Tag = "MnuAssembling"
        Me.MnuAssembling.Text = "Assembling"
        '
        'MnuExchanging
        '
        Me.MnuExchanging.Index = 20
        Me.MnuExchanging.Tag = "MnuExchanging"
        Me.MnuExchanging.Text = "Exchanging"
        '
        'MnuWornOutInWard
        '
        Me.MnuWornOutInWard.Index = 21
        Me.MnuWornOutInWard.Tag = "MnuWornOutInWard"
        Me.MnuWornOutInWard.Text = "Worn Out In Ward"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 22
        Me.MenuItem4.Tag = "MenuItem4"
        Me.MenuItem4.Text = "-"
        '
        'MnuCashReceiptsPayments
        '
        Me.MnuCashReceiptsPayments.Index = 23
        Me.MnuCashReceiptsPayments.Tag = "MnuCashReceiptsPayments"
        Me.MnuCashReceiptsPayments.Text = "Cash Receipts Payments"
        '
        'MnuBankReceiptsPayments
        '
        Me.MnuBankReceiptsPayments.Index = 24
        Me.MnuBankReceiptsPayments.Tag = "MnuBankReceiptsPayments"
        Me.MnuBankReceiptsPayments.Text = "Bank Receipts Payments"
        '
        'MnuJournal
        '
        Me.MnuJournal.Index = 25
        Me.MnuJournal.Tag = "MnuJournal"
        Me.MnuJournal.Text = "Journal"
        '
        'MnuJournalAccounts
        '
        Me.MnuJournalAccounts.Index = 26
        Me.MnuJournalAccounts.Tag = "MnuJournalAccounts"
        Me.MnuJournalAccounts.Text = "Journal Accounts"
        '
        'MnuGSTJournal
        '
        Me.MnuGSTJournal.Index = 27
        Me.MnuGSTJournal.Tag = "MnuGSTJournal"
        Me.MnuGSTJournal.Text = "GST Journal"
        '
        'MnuContra
        '
        Me.MnuContra.Index = 28
        Me.MnuContra.Tag = "MnuContra"
        Me.MnuContra.Text = "Contra"
        '
        'MnuCashTransfer
        '
        Me.MnuCashTransfer.Index = 29
        Me.MnuCashTransfer.Tag = "MnuCashTransfer"
        Me.MnuCashTransfer.Text = "Cash Transfer"
        '
        'MnuCashDenomination
        '
        Me.MnuCashDenomination.Index = 30
        Me.MnuCashDenomination.Tag = "MnuCashDenomination"
        Me.MnuCashDenomination.Text = "Cash Denomination"
        '
        'MnuAdvance
        '
        Me.MnuAdvance.Index = 31
        Me.MnuAdvance.Tag = "MnuAdvance"
        Me.MnuAdvance.Text = "Advance"
        '
        'MnuCreditNote
        '
        Me.MnuCreditNote.Index = 32
        Me.MnuCreditNote.Tag = "MnuCreditNote"
        Me.MnuCreditNote.Text = "Credit Note"
        '
        'MnuDebitNote
        '
        Me.MnuDebitNote.Index = 33
        Me.MnuDebitNote.Tag = "MnuDebitNote"
        Me.MnuDebitNote.Text = "Debit Note"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 34
        Me.MenuItem5.Tag = "MenuItem5"
        Me.MenuItem5.Text = "-"
        '
        'MnuOutstandingGeneral
        '
        Me.MnuOutstandingGeneral.Index = 35
        Me.MnuOutstandingGeneral.Tag = "MnuOutstandingGeneral"
        Me.MnuOutstandingGeneral.Text = "Outstanding General"
        '
        'MnuOutstandingPayment
        '
        Me.MnuOutstandingPayment.Index = 36
        Me.MnuOutstandingPayment.Tag = "MnuOutstandingPayment"
        Me.MnuOutstandingPayment.Text = "Outstanding Payment"
        '
        'MnuOutStandingTransferIssue
        '
        Me.MnuOutStandingTransferIssue.Index = 37
        Me.MnuOutStandingTransferIssue.Tag = "MnuOutStandingTransferIssue"
        Me.MnuOutStandingTransferIssue.Text = "Out Standing Transfer Issue"
        '
        'MnuOutStandingTransferReceived
        '
        Me.MnuOutStandingTransferReceived.Index = 38
        Me.MnuOutStandingTransferReceived.Tag = "MnuOutStandingTransferReceived"
        Me.MnuOutStandingTransferReceived.Text = "Out Standing Transfer Received"
        '
        'MnuOutStandingInternalTransfer
        '
        Me.MnuOutStandingInternalTransfer.Index = 39
        Me.MnuOutStandingInternalTransfer.Tag = "MnuOutStandingInternalTransfer"
        Me.MnuOutStandingInternalTransfer.Text = "Out Standing Internal Transfer"
        '
        'MenuItem57
        '
        Me.MenuItem57.Index = 40
        Me.MenuItem57.Tag = "MenuItem57"
        Me.MenuItem57.Text = "-"
        '
        'MenuItem185
        '
        Me.MenuItem185.Index = 41
        Me.MenuItem185.Tag = "MenuItem185"
        Me.MenuItem185.Text = "-"
        '
        'MnuInventory
        '
        Me.MnuInventory.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuLotCreation, Me.MnuBarcodeGeneration, Me.MnuLotClosing, Me.MnuBarcodeSplit, Me.MnuBarcodeInternalTransfer, Me.MnuTagPurchaseCost, Me.MnuStockUpDate, Me.MnuRackPrint, Me.MnuStockCheck, Me.MnuOpeningStock, Me.MenuItem6, Me.MnuBranchIssue, Me.MnuBranchReceipt, Me.MnuBranchMark, Me.MenuItem7, Me.MnuSmithIssueBalanceReceipt, Me.MnuSmithReceipt, Me.MnuSmithReturn, Me.MnuSmithBalanceConversion, Me.MnuSmithJournal, Me.MnuOpeningStockSmith, Me.MenuItem58})
        Me.MnuInventory.Index = 1
        Me.MnuInventory.Tag = "MnuInventory"
        Me.MnuInventory.Text = "Inventory"
        '
        'MnuLotCreation
        '
        Me.MnuLotCreation.Index = 0
        Me.MnuLotCreation.Tag = "MnuLotCreation"
        Me.MnuLotCreation.Text = "Lot Creation"
        '
        'MnuBarcodeGeneration
        '
        Me.MnuBarcodeGeneration.Index = 1
        Me.MnuBarcodeGeneration.Tag = "MnuBarcodeGeneration"
        Me.MnuBarcodeGeneration.Text = "Barcode Generation"
        '
        'MnuLotClosing
        '
        Me.MnuLotClosing.Index = 2
        Me.MnuLotClosing.Tag = "MnuLotClosing"
        Me.MnuLotClosing.Text = "Lot Closing"
        '
        'MnuBarcodeSplit
        '
        Me.MnuBarcodeSplit.Index = 3
        Me.MnuBarcodeSplit.Tag = "MnuBarcodeSplit"
        Me.MnuBarcodeSplit.Text = "Barcode Split"
        '
        'MnuBarcodeInternalTransfer
        '
        Me.MnuBarcodeInternalTransfer.Index = 4
        Me.MnuBarcodeInternalTransfer.Tag = "MnuBarcodeInternalTransfer"
        Me.MnuBarcodeInternalTransfer.Text = "Barcode Internal Transfer"
        '
        'MnuTagPurchaseCost
        '
        Me.MnuTagPurchaseCost.Index = 5
        Me.MnuTagPurchaseCost.Tag = "MnuTagPurchaseCost"
        Me.MnuTagPurchaseCost.Text = "Tag Purchase Cost"
        '
        'MnuStockUpDate
        '
        Me.MnuStockUpDate.Index = 6
        Me.MnuStockUpDate.Tag = "MnuStockUpDate"
        Me.MnuStockUpDate.Text = "Stock Up Date"
        '
        'MnuRackPrint
        '
        Me.MnuRackPrint.Index = 7
        Me.MnuRackPrint.Tag = "MnuRackPrint"
        Me.MnuRackPrint.Text = "Rack Print"
        '
        'MnuStockCheck
        '
        Me.MnuStockCheck.Index = 8
        Me.MnuStockCheck.Tag = "MnuStockCheck"
        Me.MnuStockCheck.Text = "Stock Check"
        '
        'MnuOpeningStock
        '
        Me.MnuOpeningStock.Index = 9
        Me.MnuOpeningStock.Tag = "MnuOpeningStock"
        Me.MnuOpeningStock.Text = "Opening Stock"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 10
        Me.MenuItem6.Tag = "MenuItem6"
        Me.MenuItem6.Text = "-"
        '
        'MnuBranchIssue
        '
        Me.MnuBranchIssue.Index = 11
        Me.MnuBranchIssue.Tag = "MnuBranchIssue"
        Me.MnuBranchIssue.Text = "Branch Issue"
        '
        'MnuBranchReceipt
        '
        Me.MnuBranchReceipt.Index = 12
        Me.MnuBranchReceipt.Tag = "MnuBranchReceipt"
        Me.MnuBranchReceipt.Text = "Branch Receipt"
        '
        'MnuBranchMark
        '
        Me.MnuBranchMark.Index = 13
        Me.MnuBranchMark.Tag = "MnuBranchMark"
        Me.MnuBranchMark.Text = "Branch Mark"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 14
        Me.MenuItem7.Tag = "MenuItem7"
        Me.MenuItem7.Text = "-"
        '
        'MnuSmithIssueBalanceReceipt
        '
        Me.MnuSmithIssueBalanceReceipt.Index = 15
        Me.MnuSmithIssueBalanceReceipt.Tag = "MnuSmithIssueBalanceReceipt"
        Me.MnuSmithIssueBalanceReceipt.Text = "Smith Issue Balance Receipt"
        '
        'MnuSmithReceipt
        '
        Me.MnuSmithReceipt.Index = 16
        Me.MnuSmithReceipt.Tag = "MnuSmithReceipt"
        Me.MnuSmithReceipt.Text = "Smith Receipt"
        '
        'MnuSmithReturn
        '
        Me.MnuSmithReturn.Index = 17
        Me.MnuSmithReturn.Tag = "MnuSmithReturn"
        Me.MnuSmithReturn.Text = "Smith Return"
        '
        'MnuSmithBalanceConversion
        '
        Me.MnuSmithBalanceConversion.Index = 18
        Me.MnuSmithBalanceConversion.Tag = "MnuSmithBalanceConversion"
        Me.MnuSmithBalanceConversion.Text = "Smith Balance Conversion"
        '
        'MnuSmithJournal
        '
        Me.MnuSmithJournal.Index = 19
        Me.MnuSmithJournal.Tag = "MnuSmithJournal"
        Me.MnuSmithJournal.Text = "Smith Journal"
        '
        'MnuOpeningStockSmith
        '
        Me.MnuOpeningStockSmith.Index = 20
        Me.MnuOpeningStockSmith.Tag = "MnuOpeningStockSmith"
        Me.MnuOpeningStockSmith.Text = "Opening Stock Smith"
        '
        'MenuItem58
        '
        Me.MenuItem58.Index = 21
        Me.MenuItem58.Tag = "MenuItem58"
        Me.MenuItem58.Text = "-"
        '
        'MnuOrder
        '
        Me.MnuOrder.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuOrderEstimate, Me.MnuOrderBooking, Me.MnuOrderAdvance, Me.MnuOrderIssue, Me.MnuOrderReceipt, Me.MnuOrderDelivery, Me.MenuItem8, Me.MnuOrderReport, Me.MnuOrderBookingReport, Me.MnuOrderDeliveredReport, Me.MenuItem93})
        Me.MnuOrder.Index = 2
        Me.MnuOrder.Tag = "MnuOrder"
        Me.MnuOrder.Text = "Order"
        '
        'MnuOrderEstimate
        '
        Me.MnuOrderEstimate.Index = 0
        Me.MnuOrderEstimate.Tag = "MnuOrderEstimate"
        Me.MnuOrderEstimate.Text = "Order Estimate"
        '
        'MnuOrderBooking
        '
        Me.MnuOrderBooking.Index = 1
        Me.MnuOrderBooking.Tag = "MnuOrderBooking"
        Me.MnuOrderBooking.Text = "Order Booking"
        '
        'MnuOrderAdvance
        '
        Me.MnuOrderAdvance.Index = 2
        Me.MnuOrderAdvance.Tag = "MnuOrderAdvance"
        Me.MnuOrderAdvance.Text = "Order Advance"
        '
        'MnuOrderIssue
        '
        Me.MnuOrderIssue.Index = 3
        Me.MnuOrderIssue.Tag = "MnuOrderIssue"
        Me.MnuOrderIssue.Text = "Order Issue"
        '
        'MnuOrderReceipt
        '
        Me.MnuOrderReceipt.Index = 4
        Me.MnuOrderReceipt.Tag = "MnuOrderReceipt"
        Me.MnuOrderReceipt.Text = "Order Receipt"
        '
        'MnuOrderDelivery
        '
        Me.MnuOrderDelivery.Index = 5
        Me.MnuOrderDelivery.Tag = "MnuOrderDelivery"
        Me.MnuOrderDelivery.Text = "Order Delivery"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 6
        Me.MenuItem8.Tag = "MenuItem8"
        Me.MenuItem8.Text = "-"
        '
        'MnuOrderReport
        '
        Me.MnuOrderReport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuOrderReportAll, Me.MnuOrderReportWODelivered})
        Me.MnuOrderReport.Index = 7
        Me.MnuOrderReport.Tag = "MnuOrderReport"
        Me.MnuOrderReport.Text = "Order Report"
        '
        'MnuOrderReportAll
        '
        Me.MnuOrderReportAll.Index = 0
        Me.MnuOrderReportAll.Tag = "MnuOrderReportAll"
        Me.MnuOrderReportAll.Text = "Order Report All"
        '
        'MnuOrderReportWODelivered
        '
        Me.MnuOrderReportWODelivered.Index = 1
        Me.MnuOrderReportWODelivered.Tag = "MnuOrderReportWODelivered"
        Me.MnuOrderReportWODelivered.Text = "Order Report WO Delivered"
        '
        'MnuOrderBookingReport
        '
        Me.MnuOrderBookingReport.Index = 8
        Me.MnuOrderBookingReport.Tag = "MnuOrderBookingReport"
        Me.MnuOrderBookingReport.Text = "Order Booking Report"
        '
        'MnuOrderDeliveredReport
        '
        Me.MnuOrderDeliveredReport.Index = 9
        Me.MnuOrderDeliveredReport.Tag = "MnuOrderDeliveredReport"
        Me.MnuOrderDeliveredReport.Text = "Order Delivered Report"
        '
        'MenuItem93
        '
        Me.MenuItem93.Index = 10
        Me.MenuItem93.Tag = "MenuItem93"
        Me.MenuItem93.Text = "-"
        '
        'MnuRepair
        '
        Me.MnuRepair.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuRepairEstimate, Me.MnuRepairBooking, Me.MnuRepairIssue, Me.MnuRepairReIssue, Me.MnuRepairReceipt, Me.MnuRepairDelivery, Me.MnuShopRepair, Me.MenuItem9, Me.MnuRepairReport, Me.MnuRepairSmithReceiptReport, Me.MenuItem94})
        Me.MnuRepair.Index = 3
        Me.MnuRepair.Tag = "MnuRepair"
        Me.MnuRepair.Text = "Repair"
        '
        'MnuRepairEstimate
        '
        Me.MnuRepairEstimate.Index = 0
        Me.MnuRepairEstimate.Tag = "MnuRepairEstimate"
        Me.MnuRepairEstimate.Text = "Repair Estimate"
        '
        'MnuRepairBooking
        '
        Me.MnuRepairBooking.Index = 1
        Me.MnuRepairBooking.Tag = "MnuRepairBooking"
        Me.MnuRepairBooking.Text = "Repair Booking"
        '
        'MnuRepairIssue
        '
        Me.MnuRepairIssue.Index = 2
        Me.MnuRepairIssue.Tag = "MnuRepairIssue"
        Me.MnuRepairIssue.Text = "Repair Issue"
        '
        'MnuRepairReIssue
        '
        Me.MnuRepairReIssue.Index = 3
        Me.MnuRepairReIssue.Tag = "MnuRepairReIssue"
        Me.MnuRepairReIssue.Text = "Repair Re Issue"
        '
        'MnuRepairReceipt
        '
        Me.MnuRepairReceipt.Index = 4
        Me.MnuRepairReceipt.Tag = "MnuRepairReceipt"
        Me.MnuRepairReceipt.Text = "Repair Receipt"
        '
        'MnuRepairDelivery
        '
        Me.MnuRepairDelivery.Index = 5
        Me.MnuRepairDelivery.Tag = "MnuRepairDelivery"
        Me.MnuRepairDelivery.Text = "Repair Delivery"
        '
        'MnuShopRepair
        '
        Me.MnuShopRepair.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuShopRepairIssue, Me.MnuShopRepairReceipt})
        Me.MnuShopRepair.Index = 6
        Me.MnuShopRepair.Tag = "MnuShopRepair"
        Me.MnuShopRepair.Text = "Shop Repair"
        '
        'MnuShopRepairIssue
        '
        Me.MnuShopRepairIssue.Index = 0
        Me.MnuShopRepairIssue.Tag = "MnuShopRepairIssue"
        Me.MnuShopRepairIssue.Text = "Shop Repair Issue"
        '
        'MnuShopRepairReceipt
        '
        Me.MnuShopRepairReceipt.Index = 1
        Me.MnuShopRepairReceipt.Tag = "MnuShopRepairReceipt"
        Me.MnuShopRepairReceipt.Text = "Shop Repair Receipt"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 7
        Me.MenuItem9.Tag = "MenuItem9"
        Me.MenuItem9.Text = "-"
        '
        'MnuRepairReport
        '
        Me.MnuRepairReport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuRepairReportAll, Me.MnuRepairReportWODelivered})
        Me.MnuRepairReport.Index = 8
        Me.MnuRepairReport.Tag = "MnuRepairReport"
        Me.MnuRepairReport.Text = "Repair Report"
        '
        'MnuRepairReportAll
        '
        Me.MnuRepairReportAll.Index = 0
        Me.MnuRepairReportAll.Tag = "MnuRepairReportAll"
        Me.MnuRepairReportAll.Text = "Repair Report All"
        '
        'MnuRepairReportWODelivered
        '
        Me.MnuRepairReportWODelivered.Index = 1
        Me.MnuRepairReportWODelivered.Tag = "MnuRepairReportWODelivered"
        Me.MnuRepairReportWODelivered.Text = "Repair Report WO Delivered"
        '
        'MnuRepairSmithReceiptReport
        '
        Me.MnuRepairSmithReceiptReport.Index = 9
        Me.MnuRepairSmithReceiptReport.Tag = "MnuRepairSmithReceiptReport"
        Me.MnuRepairSmithReceiptReport.Text = "Repair Smith Receipt Report"
        '
        'MenuItem94
        '
        Me.MenuItem94.Index = 10
        Me.MenuItem94.Tag = "MenuItem94"
        Me.MenuItem94.Text = "-"
        '
        'MnuSavingsTran
        '
        Me.MnuSavingsTran.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuSavings, Me.MnuNewSavings, Me.MnuSavingsTransaction, Me.MnuSavTransactionEdit, Me.MnuSavingsDailyTransaction, Me.MnuSavingsOnlineAccept, Me.MnuSavingsClosing, Me.MnuEstSavClosing, Me.MnuDrawDenomination, Me.MenuItem10, Me.MnuGiftIssues, Me.MnuGiftIssueNew, Me.MnuScheme, Me.MnuFixedSchemeBonusMaster, Me.MnuGiftFixMaster, Me.MenuItem11, Me.mnuSavingsReport, Me.MenuItem123})
        Me.MnuSavingsTran.Index = 4
        Me.MnuSavingsTran.Tag = "MnuSavingsTran"
        Me.MnuSavingsTran.Text = "Savings Tran"
        '
        'MnuSavings
        '
        Me.MnuSavings.Index = 0
        Me.MnuSavings.Tag = "MnuSavings"
        Me.MnuSavings.Text = "Savings"
        '
        'MnuNewSavings
        '
        Me.MnuNewSavings.Index = 1
        Me.MnuNewSavings.Tag = "MnuNewSavings"
        Me.MnuNewSavings.Text = "New Savings"
        '
        'MnuSavingsTransaction
        '
        Me.MnuSavingsTransaction.Index = 2
        Me.MnuSavingsTransaction.Tag = "MnuSavingsTransaction"
        Me.MnuSavingsTransaction.Text = "Savings Transaction"
        '
        'MnuSavTransactionEdit
        '
        Me.MnuSavTransactionEdit.Index = 3
        Me.MnuSavTransactionEdit.Tag = "MnuSavTransactionEdit"
        Me.MnuSavTransactionEdit.Text = "Sav Transaction Edit"
        '
        'MnuSavingsDailyTransaction
        '
        Me.MnuSavingsDailyTransaction.Index = 4
        Me.MnuSavingsDailyTransaction.Tag = "MnuSavingsDailyTransaction"
        Me.MnuSavingsDailyTransaction.Text = "Savings Daily Transaction"
        '
        'MnuSavingsOnlineAccept
        '
        Me.MnuSavingsOnlineAccept.Index = 5
        Me.MnuSavingsOnlineAccept.Tag = "MnuSavingsOnlineAccept"
        Me.MnuSavingsOnlineAccept.Text = "Savings Online Accept"
        '
        'MnuSavingsClosing
        '
        Me.MnuSavingsClosing.Index = 6
        Me.MnuSavingsClosing.Tag = "MnuSavingsClosing"
        Me.MnuSavingsClosing.Text = "Savings Closing"
        '
        'MnuEstSavClosing
        '
        Me.MnuEstSavClosing.Index = 7
        Me.MnuEstSavClosing.Tag = "MnuEstSavClosing"
        Me.MnuEstSavClosing.Text = "Est Sav Closing"
        '
        'MnuDrawDenomination
        '
        Me.MnuDrawDenomination.Index = 8
        Me.MnuDrawDenomination.Tag = "MnuDrawDenomination"
        Me.MnuDrawDenomination.Text = "Draw Denomination"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 9
        Me.MenuItem10.Tag = "MenuItem10"
        Me.MenuItem10.Text = "-"
        '
        'MnuGiftIssues
        '
        Me.MnuGiftIssues.Index = 10
        Me.MnuGiftIssues.Tag = "MnuGiftIssues"
        Me.MnuGiftIssues.Text = "Gift Issues"
        '
        'MnuGiftIssueNew
        '
        Me.MnuGiftIssueNew.Index = 11
        Me.MnuGiftIssueNew.Tag = "MnuGiftIssueNew"
        Me.MnuGiftIssueNew.Text = "Gift Issue New"
        '
        'MnuScheme
        '
        Me.MnuScheme.Index = 12
        Me.MnuScheme.Tag = "MnuScheme"
        Me.MnuScheme.Text = "Scheme"
        '
        'MnuFixedSchemeBonusMaster
        '
        Me.MnuFixedSchemeBonusMaster.Index = 13
        Me.MnuFixedSchemeBonusMaster.Tag = "MnuFixedSchemeBonusMaster"
        Me.MnuFixedSchemeBonusMaster.Text = "Fixed Scheme Bonus Master"
        '
        'MnuGiftFixMaster
        '
        Me.MnuGiftFixMaster.Index = 14
        Me.MnuGiftFixMaster.Tag = "MnuGiftFixMaster"
        Me.MnuGiftFixMaster.Text = "Gift Fix Master"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 15
        Me.MenuItem11.Tag = "MenuItem11"
        Me.MenuItem11.Text = "-"
        '
        'mnuSavingsReport
        '
        Me.mnuSavingsReport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuSavingsClosed, Me.MnuAbstructReport, Me.MnuSavingsCustomerLedger, Me.MnuSavingsNameWiseReport, Me.MnuSavingsPendingDueReport, Me.MnuSavingsPendingGiftIssue, Me.MnuSavingsPurchaseWeightReport, Me.MnuChitCollectorIDReport})
        Me.mnuSavingsReport.Index = 16
        Me.mnuSavingsReport.Tag = "mnuSavingsReport"
        Me.mnuSavingsReport.Text = "Savings Report"
        '
        'MnuSavingsClosed
        '
        Me.MnuSavingsClosed.Index = 0
        Me.MnuSavingsClosed.Tag = "MnuSavingsClosed"
        Me.MnuSavingsClosed.Text = "Savings Closed"
        '
        'MnuAbstructReport
        '
        Me.MnuAbstructReport.Index = 1
        Me.MnuAbstructReport.Tag = "MnuAbstructReport"
        Me.MnuAbstructReport.Text = "Abstruct Report"
        '
        'MnuSavingsCustomerLedger
        '
        Me.MnuSavingsCustomerLedger.Index = 2
        Me.MnuSavingsCustomerLedger.Tag = "MnuSavingsCustomerLedger"
        Me.MnuSavingsCustomerLedger.Text = "Savings Customer Ledger"
        '
        'MnuSavingsNameWiseReport
        '
        Me.MnuSavingsNameWiseReport.Index = 3
        Me.MnuSavingsNameWiseReport.Tag = "MnuSavingsNameWiseReport"
        Me.MnuSavingsNameWiseReport.Text = "Savings Name Wise Report"
        '
        'MnuSavingsPendingDueReport
        '
        Me.MnuSavingsPendingDueReport.Index = 4
        Me.MnuSavingsPendingDueReport.Tag = "MnuSavingsPendingDueReport"
        Me.MnuSavingsPendingDueReport.Text = "Savings Pending Due Report"
        '
        'MnuSavingsPendingGiftIssue
        '
        Me.MnuSavingsPendingGiftIssue.Index = 5
        Me.MnuSavingsPendingGiftIssue.Tag = "MnuSavingsPendingGiftIssue"
        Me.MnuSavingsPendingGiftIssue.Text = "Savings Pending Gift Issue"
        '
        'MnuSavingsPurchaseWeightReport
        '
        Me.MnuSavingsPurchaseWeightReport.Index = 6
        Me.MnuSavingsPurchaseWeightReport.Tag = "MnuSavingsPurchaseWeightReport"
        Me.MnuSavingsPurchaseWeightReport.Text = "Savings Purchase Weight Report"
        '
        'MnuChitCollectorIDReport
        '
        Me.MnuChitCollectorIDReport.Index = 7
        Me.MnuChitCollectorIDReport.Tag = "MnuChitCollectorIDReport"
        Me.MnuChitCollectorIDReport.Text = "Chit Collector ID Report"
        '
        'MenuItem123
        '
        Me.MenuItem123.Index = 17
        Me.MenuItem123.Tag = "MenuItem123"
        Me.MenuItem123.Text = "-"
        '
        'MnuCustomer
        '
        Me.MnuCustomer.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuCustomerDetailsMaster, Me.MnuKYCForm, Me.MnuCustomerIDProof, Me.MnuPersonalDetails, Me.MnuCustomerFollowUp, Me.MnuWalkInRegister, Me.MnuNonConversation, Me.MnuPointsTransaction, Me.MnuGeneralSMS, Me.MenuItem152})
        Me.MnuCustomer.Index = 5
        Me.MnuCustomer.Tag = "MnuCustomer"
        Me.MnuCustomer.Text = "Customer"
        '
        'MnuCustomerDetailsMaster
        '
        Me.MnuCustomerDetailsMaster.Index = 0
        Me.MnuCustomerDetailsMaster.Tag = "MnuCustomerDetailsMaster"
        Me.MnuCustomerDetailsMaster.Text = "Customer Details Master"
        '
        'MnuKYCForm
        '
        Me.MnuKYCForm.Index = 1
        Me.MnuKYCForm.Tag = "MnuKYCForm"
        Me.MnuKYCForm.Text = "KYC Form"
        '
        'MnuCustomerIDProof
        '
        Me.MnuCustomerIDProof.Index = 2
        Me.MnuCustomerIDProof.Tag = "MnuCustomerIDProof"
        Me.MnuCustomerIDProof.Text = "Customer ID Proof"
        '
        'MnuPersonalDetails
        '
        Me.MnuPersonalDetails.Index = 3
        Me.MnuPersonalDetails.Tag = "MnuPersonalDetails"
        Me.MnuPersonalDetails.Text = "Personal Details"
        '
        'MnuCustomerFollowUp
        '
        Me.MnuCustomerFollowUp.Index = 4
        Me.MnuCustomerFollowUp.Tag = "MnuCustomerFollowUp"
        Me.MnuCustomerFollowUp.Text = "Customer Follow Up"
        '
        'MnuWalkInRegister
        '
        Me.MnuWalkInRegister.Index = 5
        Me.MnuWalkInRegister.Tag = "MnuWalkInRegister"
        Me.MnuWalkInRegister.Text = "Walk In Register"
        '
        'MnuNonConversation
        '
        Me.MnuNonConversation.Index = 6
        Me.MnuNonConversation.Tag = "MnuNonConversation"
        Me.MnuNonConversation.Text = "Non Conversation"
        '
        'MnuPointsTransaction
        '
        Me.MnuPointsTransaction.Index = 7
        Me.MnuPointsTransaction.Tag = "MnuPointsTransaction"
        Me.MnuPointsTransaction.Text = "Points Transaction"
        '
        'MnuGeneralSMS
        '
        Me.MnuGeneralSMS.Index = 8
        Me.MnuGeneralSMS.Tag = "MnuGeneralSMS"
        Me.MnuGeneralSMS.Text = "General SMS"
        '
        'MenuItem152
        '
        Me.MenuItem152.Index = 9
        Me.MenuItem152.Tag = "MenuItem152"
        Me.MenuItem152.Text = "-"
        '
        'MnuReport
        '
        Me.MnuReport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuSalesReports, Me.MnuPurchaseReports, Me.MnuInventoryReports, Me.MnuCustomerReports, Me.MnuStaffReports, Me.MnuGSTReports, Me.MenuItem13, Me.MnuDayBook, Me.MnuLedgerReport, Me.MnuAccountsReport, Me.MnuCashCounterSummary, Me.MnuCashCounterDetail, Me.MnuDayAbstruct, Me.MnuReceiptReport, Me.MnuPaymentReport, Me.MnuCardCollectionReport, Me.MnuOutStandingReports, Me.MnuOutStandingReceipts, Me.MnuToBeReceipts, Me.MnuToBeReport, Me.MnuDailyTransaction, Me.MenuItem14, Me.MnuTrialBalanceNormal, Me.MnuTrialBalanceGroup, Me.MnuFinalAccount, Me.MenuItem15, Me.MnuSmithSummary, Me.MnuSmithDetail, Me.MnuSmithLedger, Me.MnuSmithReceiptBalanceReceipt, Me.MnuMeltingReport, Me.MnuOldItemSummary, Me.MnuOldItemDetail, Me.MenuItem16, Me.MnuMainReport, Me.MnuDashBoard, Me.MnuTreeViewReports, Me.MnuMarketRateHistory, Me.MenuItem153})
        Me.MnuReport.Index = 6
        Me.MnuReport.Tag = "MnuReport"
        Me.MnuReport.Text = "Report"
        '
        'MnuSalesReports
        '
        Me.MnuSalesReports.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuSalesReport, Me.MnuSalesReportss, Me.MnuSalesReportsNew, Me.MnuSalesSummary, Me.MnuSalesByTimeSummary, Me.MnuSalesSectionWise, Me.MnuSalesSectionWiseSummary, Me.MnuSalesReportMonthWise, Me.MnuSalesReportSalesManDivision, Me.MnuSalesReportWeightRangeWise, Me.MnuSalesReportWithStock, Me.MnuSalesGPReport, Me.MnuSalesPurchasePL, Me.MnuSalesReturnDetails, Me.MnuPartlySalesReport, Me.MnuDiscountReport, Me.MnuDeletedReportS, Me.MnuSpecialReport, Me.MnuHomeMinusReport, Me.MnuApprovalReport, Me.MnuEstimateReport, Me.MnuOtherIssueReport, Me.MnuGiftCouponReport})
        Me.MnuSalesReports.Index = 0
        Me.MnuSalesReports.Tag = "MnuSalesReports"
        Me.MnuSalesReports.Text = "Sales Reports"
        '
        'MnuSalesReport
        '
        Me.MnuSalesReport.Index = 0
        Me.MnuSalesReport.Tag = "MnuSalesReport"
        Me.MnuSalesReport.Text = "Sales Report"
        '
        'MnuSalesReportss
        '
        Me.MnuSalesReportss.Index = 1
        Me.MnuSalesReportss.Tag = "MnuSalesReportss"
        Me.MnuSalesReportss.Text = "Sales Reportss"
        '
        'MnuSalesReportsNew
        '
        Me.MnuSalesReportsNew.Index = 2
        Me.MnuSalesReportsNew.Tag = "MnuSalesReportsNew"
        Me.MnuSalesReportsNew.Text = "Sales Reports New"
        '
        'MnuSalesSummary
        '
        Me.MnuSalesSummary.Index = 3
        Me.MnuSalesSummary.Tag = "MnuSalesSummary"
        Me.MnuSalesSummary.Text = "Sales Summary"
        '
        'MnuSalesByTimeSummary
        '
        Me.MnuSalesByTimeSummary.Index = 4
        Me.MnuSalesByTimeSummary.Tag = "MnuSalesByTimeSummary"
        Me.MnuSalesByTimeSummary.Text = "Sales By Time Summary"
        '
        'MnuSalesSectionWise
        '
        Me.MnuSalesSectionWise.Index = 5
        Me.MnuSalesSectionWise.Tag = "MnuSalesSectionWise"
        Me.MnuSalesSectionWise.Text = "Sales Section Wise"
        '
        'MnuSalesSectionWiseSummary
        '
        Me.MnuSalesSectionWiseSummary.Index = 6
        Me.MnuSalesSectionWiseSummary.Tag = "MnuSalesSectionWiseSummary"
        Me.MnuSalesSectionWiseSummary.Text = "Sales Section Wise Summary"
        '
        'MnuSalesReportMonthWise
        '
        Me.MnuSalesReportMonthWise.Index = 7
        Me.MnuSalesReportMonthWise.Tag = "MnuSalesReportMonthWise"
        Me.MnuSalesReportMonthWise.Text = "Sales Report Month Wise"
        '
        'MnuSalesReportSalesManDivision
        '
        Me.MnuSalesReportSalesManDivision.Index = 8
        Me.MnuSalesReportSalesManDivision.Tag = "MnuSalesReportSalesManDivision"
        Me.MnuSalesReportSalesManDivision.Text = "Sales Report Sales Man Division"
        '
        'MnuSalesReportWeightRangeWise
        '
        Me.MnuSalesReportWeightRangeWise.Index = 9
        Me.MnuSalesReportWeightRangeWise.Tag = "MnuSalesReportWeightRangeWise"
        Me.MnuSalesReportWeightRangeWise.Text = "Sales Report Weight Range Wise"
        '
        'MnuSalesReportWithStock
        '
        Me.MnuSalesReportWithStock.Index = 10
        Me.MnuSalesReportWithStock.Tag = "MnuSalesReportWithStock"
        Me.MnuSalesReportWithStock.Text = "Sales Report With Stock"
        '
        'MnuSalesGPReport
        '
        Me.MnuSalesGPReport.Index = 11
        Me.MnuSalesGPReport.Tag = "MnuSalesGPReport"
        Me.MnuSalesGPReport.Text = "Sales GP Report"
        '
        'MnuSalesPurchasePL
        '
        Me.MnuSalesPurchasePL.Index = 12
        Me.MnuSalesPurchasePL.Tag = "MnuSalesPurchasePL"
        Me.MnuSalesPurchasePL.Text = "Sales Purchase PL"
        '
        'MnuSalesReturnDetails
        '
        Me.MnuSalesReturnDetails.Index = 13
        Me.MnuSalesReturnDetails.Tag = "MnuSalesReturnDetails"
        Me.MnuSalesReturnDetails.Text = "Sales Return Details"
        '
        'MnuPartlySalesReport
        '
        Me.MnuPartlySalesReport.Index = 14
        Me.MnuPartlySalesReport.Tag = "MnuPartlySalesReport"
        Me.MnuPartlySalesReport.Text = "Partly Sales Report"
        '
        'MnuDiscountReport
        '
        Me.MnuDiscountReport.Index = 15
        Me.MnuDiscountReport.Tag = "MnuDiscountReport"
        Me.MnuDiscountReport.Text = "Discount Report"
        '
        'MnuDeletedReportS
        '
        Me.MnuDeletedReportS.Index = 16
        Me.MnuDeletedReportS.Tag = "MnuDeletedReportS"
        Me.MnuDeletedReportS.Text = "Deleted Report S"
        '
        'MnuSpecialReport
        '
        Me.MnuSpecialReport.Index = 17
        Me.MnuSpecialReport.Tag = "MnuSpecialReport"
        Me.MnuSpecialReport.Text = "Special Report"
        '
        'MnuHomeMinusReport
        '
        Me.MnuHomeMinusReport.Index = 18
        Me.MnuHomeMinusReport.Tag = "MnuHomeMinusReport"
        Me.MnuHomeMinusReport.Text = "Home Minus Report"
        '
        'MnuApprovalReport
        '
        Me.MnuApprovalReport.Index = 19
        Me.MnuApprovalReport.Tag = "MnuApprovalReport"
        Me.MnuApprovalReport.Text = "Approval Report"
        '
        'MnuEstimateReport
        '
        Me.MnuEstimateReport.Index = 20
        Me.MnuEstimateReport.Tag = "MnuEstimateReport"
        Me.MnuEstimateReport.Text = "Estimate Report"
        '
        'MnuOtherIssueReport
        '
        Me.MnuOtherIssueReport.Index = 21
        Me.MnuOtherIssueReport.Tag = "MnuOtherIssueReport"
        Me.MnuOtherIssueReport.Text = "Other Issue Report"
        '
        'MnuGiftCouponReport
        '
        Me.MnuGiftCouponReport.Index = 22
        Me.MnuGiftCouponReport.Tag = "MnuGiftCouponReport"
        Me.MnuGiftCouponReport.Text = "Gift Coupon Report"
        '
        'MnuPurchaseReports
        '
        Me.MnuPurchaseReports.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuPurchaseDetails, Me.MnuOrnamentMetalEntryReport, Me.MnuCategoryWisePurchaseReport, Me.MnuPurSalCompareReport, Me.MnuPurchasePlusMinus})
        Me.MnuPurchaseReports.Index = 1
        Me.MnuPurchaseReports.Tag = "MnuPurchaseReports"
        Me.MnuPurchaseReports.Text = "Purchase Reports"
        '
        'MnuPurchaseDetails
        '
        Me.MnuPurchaseDetails.Index = 0
        Me.MnuPurchaseDetails.Tag = "MnuPurchaseDetails"
        Me.MnuPurchaseDetails.Text = "Purchase Details"
        '
        'MnuOrnamentMetalEntryReport
        '
        Me.MnuOrnamentMetalEntryReport.Index = 1
        Me.MnuOrnamentMetalEntryReport.Tag = "MnuOrnamentMetalEntryReport"
        Me.MnuOrnamentMetalEntryReport.Text = "Ornament Metal Entry Report"
        '
        'MnuCategoryWisePurchaseReport
        '
        Me.MnuCategoryWisePurchaseReport.Index = 2
        Me.MnuCategoryWisePurchaseReport.Tag = "MnuCategoryWisePurchaseReport"
        Me.MnuCategoryWisePurchaseReport.Text = "Category Wise Purchase Report"
        '
        'MnuPurSalCompareReport
        '
        Me.MnuPurSalCompareReport.Index = 3
        Me.MnuPurSalCompareReport.Tag = "MnuPurSalCompareReport"
        Me.MnuPurSalCompareReport.Text = "Pur Sal Compare Report"
        '
        'MnuPurchasePlusMinus
        '
        Me.MnuPurchasePlusMinus.Index = 4
        Me.MnuPurchasePlusMinus.Tag = "MnuPurchasePlusMinus"
        Me.MnuPurchasePlusMinus.Text = "Purchase Plus Minus"
        '
        'MnuInventoryReports
        '
        Me.MnuInventoryReports.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuStockSummary, Me.MnuSectionWiseStockSummary, Me.MnuSectionWiseStockQtySummary, Me.MnuStockDetail, Me.MnuStockStatement, Me.MnuStockCategoryReport, Me.MnuTagReport, Me.MnuBarcodeHistroy, Me.MnuStockPlusReport, Me.MnuStockMinusReport, Me.MnuStockInWardReport, Me.MnuStockOutWardReport, Me.MnuLotCompareReport, Me.MnuROL, Me.MnuCheckList})
        Me.MnuInventoryReports.Index = 2
        Me.MnuInventoryReports.Tag = "MnuInventoryReports"
        Me.MnuInventoryReports.Text = "Inventory Reports"
        '
        'MnuStockSummary
        '
        Me.MnuStockSummary.Index = 0
        Me.MnuStockSummary.Tag = "MnuStockSummary"
        Me.MnuStockSummary.Text = "Stock Summary"
        '
        'MnuSectionWiseStockSummary
        '
        Me.MnuSectionWiseStockSummary.Index = 1
        Me.MnuSectionWiseStockSummary.Tag = "MnuSectionWiseStockSummary"
        Me.MnuSectionWiseStockSummary.Text = "Section Wise Stock Summary"
        '
        'MnuSectionWiseStockQtySummary
        '
        Me.MnuSectionWiseStockQtySummary.Index = 2
        Me.MnuSectionWiseStockQtySummary.Tag = "MnuSectionWiseStockQtySummary"
        Me.MnuSectionWiseStockQtySummary.Text = "Section Wise Stock Qty Summary"
        '
        'MnuStockDetail
        '
        Me.MnuStockDetail.Index = 3
        Me.MnuStockDetail.Tag = "MnuStockDetail"
        Me.MnuStockDetail.Text = "Stock Detail"
        '
        'MnuStockStatement
        '
        Me.MnuStockStatement.Index = 4
        Me.MnuStockStatement.Tag = "MnuStockStatement"
        Me.MnuStockStatement.Text = "Stock Statement"
        '
        'MnuStockCategoryReport
        '
        Me.MnuStockCategoryReport.Index = 5
        Me.MnuStockCategoryReport.Tag = "MnuStockCategoryReport"
        Me.MnuStockCategoryReport.Text = "Stock Category Report"
        '
        'MnuTagReport
        '
        Me.MnuTagReport.Index = 6
        Me.MnuTagReport.Tag = "MnuTagReport"
        Me.MnuTagReport.Text = "Tag Report"
        '
        'MnuBarcodeHistroy
        '
        Me.MnuBarcodeHistroy.Index = 7
        Me.MnuBarcodeHistroy.Tag = "MnuBarcodeHistroy"
        Me.MnuBarcodeHistroy.Text = "Barcode Histroy"
        '
        'MnuStockPlusReport
        '
        Me.MnuStockPlusReport.Index = 8
        Me.MnuStockPlusReport.Tag = "MnuStockPlusReport"
        Me.MnuStockPlusReport.Text = "Stock Plus Report"
        '
        'MnuStockMinusReport
        '
        Me.MnuStockMinusReport.Index = 9
        Me.MnuStockMinusReport.Tag = "MnuStockMinusReport"
        Me.MnuStockMinusReport.Text = "Stock Minus Report"
        '
        'MnuStockInWardReport
        '
        Me.MnuStockInWardReport.Index = 10
        Me.MnuStockInWardReport.Tag = "MnuStockInWardReport"
        Me.MnuStockInWardReport.Text = "Stock In Ward Report"
        '
        'MnuStockOutWardReport
        '
        Me.MnuStockOutWardReport.Index = 11
        Me.MnuStockOutWardReport.Tag = "MnuStockOutWardReport"
        Me.MnuStockOutWardReport.Text = "Stock Out Ward Report"
        '
        'MnuLotCompareReport
        '
        Me.MnuLotCompareReport.Index = 12
        Me.MnuLotCompareReport.Tag = "MnuLotCompareReport"
        Me.MnuLotCompareReport.Text = "Lot Compare Report"
        '
        'MnuROL
        '
        Me.MnuROL.Index = 13
        Me.MnuROL.Tag = "MnuROL"
        Me.MnuROL.Text = "ROL"
        '
        'MnuCheckList
        '
        Me.MnuCheckList.Index = 14
        Me.MnuCheckList.Tag = "MnuCheckList"
        Me.MnuCheckList.Text = "Check List"
        '
        'MnuCustomerReports
        '
        Me.MnuCustomerReports.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuCustomerSummary, Me.MnuCustomerDetail, Me.MnuCustomerTransaction, Me.MnuCustomerTurnOverSummary, Me.MnuCustomerTurnOverDetail, Me.MnuCustomerVisitReport, Me.MnuCustomerFollowUps, Me.MnuAgeWiseReport, Me.MnuWedBirthReport, Me.MnuAddress})
        Me.MnuCustomerReports.Index = 3
        Me.MnuCustomerReports.Tag = "MnuCustomerReports"
        Me.MnuCustomerReports.Text = "Customer Reports"
        '
        'MnuCustomerSummary
        '
        Me.MnuCustomerSummary.Index = 0
        Me.MnuCustomerSummary.Tag = "MnuCustomerSummary"
        Me.MnuCustomerSummary.Text = "Customer Summary"
        '
        'MnuCustomerDetail
        '
        Me.MnuCustomerDetail.Index = 1
        Me.MnuCustomerDetail.Tag = "MnuCustomerDetail"
        Me.MnuCustomerDetail.Text = "Customer Detail"
        '
        'MnuCustomerTransaction
        '
        Me.MnuCustomerTransaction.Index = 2
        Me.MnuCustomerTransaction.Tag = "MnuCustomerTransaction"
        Me.MnuCustomerTransaction.Text = "Customer Transaction"
        '
        'MnuCustomerTurnOverSummary
        '
        Me.MnuCustomerTurnOverSummary.Index = 3
        Me.MnuCustomerTurnOverSummary.Tag = "MnuCustomerTurnOverSummary"
        Me.MnuCustomerTurnOverSummary.Text = "Customer Turn Over Summary"
        '
        'MnuCustomerTurnOverDetail
        '
        Me.MnuCustomerTurnOverDetail.Index = 4
        Me.MnuCustomerTurnOverDetail.Tag = "MnuCustomerTurnOverDetail"
        Me.MnuCustomerTurnOverDetail.Text = "Customer Turn Over Detail"
        '
        'MnuCustomerVisitReport
        '
        Me.MnuCustomerVisitReport.Index = 5
        Me.MnuCustomerVisitReport.Tag = "MnuCustomerVisitReport"
        Me.MnuCustomerVisitReport.Text = "Customer Visit Report"
        '
        'MnuCustomerFollowUps
        '
        Me.MnuCustomerFollowUps.Index = 6
        Me.MnuCustomerFollowUps.Tag = "MnuCustomerFollowUps"
        Me.MnuCustomerFollowUps.Text = "Customer Follow Ups"
        '
        'MnuAgeWiseReport
        '
        Me.MnuAgeWiseReport.Index = 7
        Me.MnuAgeWiseReport.Tag = "MnuAgeWiseReport"
        Me.MnuAgeWiseReport.Text = "Age Wise Report"
        '
        'MnuWedBirthReport
        '
        Me.MnuWedBirthReport.Index = 8
        Me.MnuWedBirthReport.Tag = "MnuWedBirthReport"
        Me.MnuWedBirthReport.Text = "Wed Birth Report"
        '
        'MnuAddress
        '
        Me.MnuAddress.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuNameWise, Me.MnuSofWise, Me.MnuCofWise, Me.MnuDoorNoWise, Me.MnuAddress1Wise, Me.MnuAddress2Wise, Me.MnuAddress3Wise, Me.MnuAreaWise, Me.MnuCityWise, Me.MnuPhoneNoWise, Me.MnuCellNoWise, Me.MnuBirthDateWise, Me.MnuWeddingDateWise, Me.MnuCategoryWise, Me.MnuOccupationWise, Me.MnuBloodGroupWise, Me.MnuReligionWise})
        Me.MnuAddress.Index = 9
        Me.MnuAddress.Tag = "MnuAddress"
        Me.MnuAddress.Text = "Address"
        '
        'MnuNameWise
        '
        Me.MnuNameWise.Index = 0
        Me.MnuNameWise.Tag = "MnuNameWise"
        Me.MnuNameWise.Text = "Name Wise"
        '
        'MnuSofWise
        '
        Me.MnuSofWise.Index = 1
        Me.MnuSofWise.Tag = "MnuSofWise"
        Me.MnuSofWise.Text = "Sof Wise"
        '
        'MnuCofWise
        '
        Me.MnuCofWise.Index = 2
        Me.MnuCofWise.Tag = "MnuCofWise"
        Me.MnuCofWise.Text = "Cof Wise"
        '
        'MnuDoorNoWise
        '
        Me.MnuDoorNoWise.Index = 3
        Me.MnuDoorNoWise.Tag = "MnuDoorNoWise"
        Me.MnuDoorNoWise.Text = "Door No Wise"
        '
        'MnuAddress1Wise
        '
        Me.MnuAddress1Wise.Index = 4
        Me.MnuAddress1Wise.Tag = "MnuAddress1Wise"
        Me.MnuAddress1Wise.Text = "Address1 Wise"
        '
        'MnuAddress2Wise
        '
        Me.MnuAddress2Wise.Index = 5
        Me.MnuAddress2Wise.Tag = "MnuAddress2Wise"
        Me.MnuAddress2Wise.Text = "Address2 Wise"
        '
        'MnuAddress3Wise
        '
        Me.MnuAddress3Wise.Index = 6
        Me.MnuAddress3Wise.Tag = "MnuAddress3Wise"
        Me.MnuAddress3Wise.Text = "Address3 Wise"
        '
        'MnuAreaWise
        '
        Me.MnuAreaWise.Index = 7
        Me.MnuAreaWise.Tag = "MnuAreaWise"
        Me.MnuAreaWise.Text = "Area Wise"
        '
        'MnuCityWise
        '
        Me.MnuCityWise.Index = 8
        Me.MnuCityWise.Tag = "MnuCityWise"
        Me.MnuCityWise.Text = "City Wise"
        '
        'MnuPhoneNoWise
        '
        Me.MnuPhoneNoWise.Index = 9
        Me.MnuPhoneNoWise.Tag = "MnuPhoneNoWise"
        Me.MnuPhoneNoWise.Text = "Phone No Wise"
        '
        'MnuCellNoWise
        '
        Me.MnuCellNoWise.Index = 10
        Me.MnuCellNoWise.Tag = "MnuCellNoWise"
        Me.MnuCellNoWise.Text = "Cell No Wise"
        '
        'MnuBirthDateWise
        '
        Me.MnuBirthDateWise.Index = 11
        Me.MnuBirthDateWise.Tag = "MnuBirthDateWise"
        Me.MnuBirthDateWise.Text = "Birth Date Wise"
        '
        'MnuWeddingDateWise
        '
        Me.MnuWeddingDateWise.Index = 12
        Me.MnuWeddingDateWise.Tag = "MnuWeddingDateWise"
        Me.MnuWeddingDateWise.Text = "Wedding Date Wise"
        '
        'MnuCategoryWise
        '
        Me.MnuCategoryWise.Index = 13
        Me.MnuCategoryWise.Tag = "MnuCategoryWise"
        Me.MnuCategoryWise.Text = "Category Wise"
        '
        'MnuOccupationWise
        '
        Me.MnuOccupationWise.Index = 14
        Me.MnuOccupationWise.Tag = "MnuOccupationWise"
        Me.MnuOccupationWise.Text = "Occupation Wise"
        '
        'MnuBloodGroupWise
        '
        Me.MnuBloodGroupWise.Index = 15
        Me.MnuBloodGroupWise.Tag = "MnuBloodGroupWise"
        Me.MnuBloodGroupWise.Text = "Blood Group Wise"
        '
        'MnuReligionWise
        '
        Me.MnuReligionWise.Index = 16
        Me.MnuReligionWise.Tag = "MnuReligionWise"
        Me.MnuReligionWise.Text = "Religion Wise"
        '
        'MnuStaffReports
        '
        Me.MnuStaffReports.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuStaffSummary, Me.MnuStaffDetail, Me.MnuStaffTransaction, Me.MnuStaffTurnOverSummary, Me.MnuStaffTurnOverDetail})
        Me.MnuStaffReports.Index = 4
        Me.MnuStaffReports.Tag = "MnuStaffReports"
        Me.MnuStaffReports.Text = "Staff Reports"
        '
        'MnuStaffSummary
        '
        Me.MnuStaffSummary.Index = 0
        Me.MnuStaffSummary.Tag = "MnuStaffSummary"
        Me.MnuStaffSummary.Text = "Staff Summary"
        '
        'MnuStaffDetail
        '
        Me.MnuStaffDetail.Index = 1
        Me.MnuStaffDetail.Tag = "MnuStaffDetail"
        Me.MnuStaffDetail.Text = "Staff Detail"
        '
        'MnuStaffTransaction
        '
        Me.MnuStaffTransaction.Index = 2
        Me.MnuStaffTransaction.Tag = "MnuStaffTransaction"
        Me.MnuStaffTransaction.Text = "Staff Transaction"
        '
        'MnuStaffTurnOverSummary
        '
        Me.MnuStaffTurnOverSummary.Index = 3
        Me.MnuStaffTurnOverSummary.Tag = "MnuStaffTurnOverSummary"
        Me.MnuStaffTurnOverSummary.Text = "Staff Turn Over Summary"
        '
        'MnuStaffTurnOverDetail
        '
        Me.MnuStaffTurnOverDetail.Index = 4
        Me.MnuStaffTurnOverDetail.Tag = "MnuStaffTurnOverDetail"
        Me.MnuStaffTurnOverDetail.Text = "Staff Turn Over Detail"
        '
        'MnuGSTReports
        '
        Me.MnuGSTReports.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuGSTR1, Me.MnuGSTR2, Me.MnuGSTR3, Me.MnuHSNSummary, Me.MnuSalesTaxWise})
        Me.MnuGSTReports.Index = 5
        Me.MnuGSTReports.Tag = "MnuGSTReports"
        Me.MnuGSTReports.Text = "GST Reports"
        '
        'MnuGSTR1
        '
        Me.MnuGSTR1.Index = 0
        Me.MnuGSTR1.Tag = "MnuGSTR1"
        Me.MnuGSTR1.Text = "GSTR1"
        '
        'MnuGSTR2
        '
        Me.MnuGSTR2.Index = 1
        Me.MnuGSTR2.Tag = "MnuGSTR2"
        Me.MnuGSTR2.Text = "GSTR2"
        '
        'MnuGSTR3
        '
        Me.MnuGSTR3.Index = 2
        Me.MnuGSTR3.Tag = "MnuGSTR3"
        Me.MnuGSTR3.Text = "GSTR3"
        '
        'MnuHSNSummary
        '
        Me.MnuHSNSummary.Index = 3
        Me.MnuHSNSummary.Tag = "MnuHSNSummary"
        Me.MnuHSNSummary.Text = "HSN Summary"
        '
        'MnuSalesTaxWise
        '
        Me.MnuSalesTaxWise.Index = 4
        Me.MnuSalesTaxWise.Tag = "MnuSalesTaxWise"
        Me.MnuSalesTaxWise.Text = "Sales Tax Wise"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 6
        Me.MenuItem13.Tag = "MenuItem13"
        Me.MenuItem13.Text = "-"
        '
        'MnuDayBook
        '
        Me.MnuDayBook.Index = 7
        Me.MnuDayBook.Tag = "MnuDayBook"
        Me.MnuDayBook.Text = "Day Book"
        '
        'MnuLedgerReport
        '
        Me.MnuLedgerReport.Index = 8
        Me.MnuLedgerReport.Tag = "MnuLedgerReport"
        Me.MnuLedgerReport.Text = "Ledger Report"
        '
        'MnuAccountsReport
        '
        Me.MnuAccountsReport.Index = 9
        Me.MnuAccountsReport.Tag = "MnuAccountsReport"
        Me.MnuAccountsReport.Text = "Accounts Report"
        '
        'MnuCashCounterSummary
        '
        Me.MnuCashCounterSummary.Index = 10
        Me.MnuCashCounterSummary.Tag = "MnuCashCounterSummary"
        Me.MnuCashCounterSummary.Text = "Cash Counter Summary"
        '
        'MnuCashCounterDetail
        '
        Me.MnuCashCounterDetail.Index = 11
        Me.MnuCashCounterDetail.Tag = "MnuCashCounterDetail"
        Me.MnuCashCounterDetail.Text = "Cash Counter Detail"
        '
        'MnuDayAbstruct
        '
        Me.MnuDayAbstruct.Index = 12
        Me.MnuDayAbstruct.Tag = "MnuDayAbstruct"
        Me.MnuDayAbstruct.Text = "Day Abstruct"
        '
        'MnuReceiptReport
        '
        Me.MnuReceiptReport.Index = 13
        Me.MnuReceiptReport.Tag = "MnuReceiptReport"
        Me.MnuReceiptReport.Text = "Receipt Report"
        '
        'MnuPaymentReport
        '
        Me.MnuPaymentReport.Index = 14
        Me.MnuPaymentReport.Tag = "MnuPaymentReport"
        Me.MnuPaymentReport.Text = "Payment Report"
        '
        'MnuCardCollectionReport
        '
        Me.MnuCardCollectionReport.Index = 15
        Me.MnuCardCollectionReport.Tag = "MnuCardCollectionReport"
        Me.MnuCardCollectionReport.Text = "Card Collection Report"
        '
        'MnuOutStandingReports
        '
        Me.MnuOutStandingReports.Index = 16
        Me.MnuOutStandingReports.Tag = "MnuOutStandingReports"
        Me.MnuOutStandingReports.Text = "Out Standing Reports"
        '
        'MnuOutStandingReceipts
        '
        Me.MnuOutStandingReceipts.Index = 17
        Me.MnuOutStandingReceipts.Tag = "MnuOutStandingReceipts"
        Me.MnuOutStandingReceipts.Text = "Out Standing Receipts"
        '
        'MnuToBeReceipts
        '
        Me.MnuToBeReceipts.Index = 18
        Me.MnuToBeReceipts.Tag = "MnuToBeReceipts"
        Me.MnuToBeReceipts.Text = "To Be Receipts"
        '
        'MnuToBeReport
        '
        Me.MnuToBeReport.Index = 19
        Me.MnuToBeReport.Tag = "MnuToBeReport"
        Me.MnuToBeReport.Text = "To Be Report"
        '
        'MnuDailyTransaction
        '
        Me.MnuDailyTransaction.Index = 20
        Me.MnuDailyTransaction.Tag = "MnuDailyTransaction"
        Me.MnuDailyTransaction.Text = "Daily Transaction"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 21
        Me.MenuItem14.Tag = "MenuItem14"
        Me.MenuItem14.Text = "-"
        '
        'MnuTrialBalanceNormal
        '
        Me.MnuTrialBalanceNormal.Index = 22
        Me.MnuTrialBalanceNormal.Tag = "MnuTrialBalanceNormal"
        Me.MnuTrialBalanceNormal.Text = "Trial Balance Normal"
        '
        'MnuTrialBalanceGroup
        '
        Me.MnuTrialBalanceGroup.Index = 23
        Me.MnuTrialBalanceGroup.Tag = "MnuTrialBalanceGroup"
        Me.MnuTrialBalanceGroup.Text = "Trial Balance Group"
        '
        'MnuFinalAccount
        '
        Me.MnuFinalAccount.Index = 24
        Me.MnuFinalAccount.Tag = "MnuFinalAccount"
        Me.MnuFinalAccount.Text = "Final Account"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 25
        Me.MenuItem15.Tag = "MenuItem15"
        Me.MenuItem15.Text = "-"
        '
        'MnuSmithSummary
        '
        Me.MnuSmithSummary.Index = 26
        Me.MnuSmithSummary.Tag = "MnuSmithSummary"
        Me.MnuSmithSummary.Text = "Smith Summary"
        '
        'MnuSmithDetail
        '
        Me.MnuSmithDetail.Index = 27
        Me.MnuSmithDetail.Tag = "MnuSmithDetail"
        Me.MnuSmithDetail.Text = "Smith Detail"
        '
        'MnuSmithLedger
        '
        Me.MnuSmithLedger.Index = 28
        Me.MnuSmithLedger.Tag = "MnuSmithLedger"
        Me.MnuSmithLedger.Text = "Smith Ledger"
        '
        'MnuSmithReceiptBalanceReceipt
        '
        Me.MnuSmithReceiptBalanceReceipt.Index = 29
        Me.MnuSmithReceiptBalanceReceipt.Tag = "MnuSmithReceiptBalanceReceipt"
        Me.MnuSmithReceiptBalanceReceipt.Text = "Smith Receipt Balance Receipt"
        '
        'MnuMeltingReport
        '
        Me.MnuMeltingReport.Index = 30
        Me.MnuMeltingReport.Tag = "MnuMeltingReport"
        Me.MnuMeltingReport.Text = "Melting Report"
        '
        'MnuOldItemSummary
        '
        Me.MnuOldItemSummary.Index = 31
        Me.MnuOldItemSummary.Tag = "MnuOldItemSummary"
        Me.MnuOldItemSummary.Text = "Old Item Summary"
        '
        'MnuOldItemDetail
        '
        Me.MnuOldItemDetail.Index = 32
        Me.MnuOldItemDetail.Tag = "MnuOldItemDetail"
        Me.MnuOldItemDetail.Text = "Old Item Detail"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 33
        Me.MenuItem16.Tag = "MenuItem16"
        Me.MenuItem16.Text = "-"
        '
        'MnuMainReport
        '
        Me.MnuMainReport.Index = 34
        Me.MnuMainReport.Tag = "MnuMainReport"
        Me.MnuMainReport.Text = "Main Report"
        '
        'MnuDashBoard
        '
        Me.MnuDashBoard.Index = 35
        Me.MnuDashBoard.Tag = "MnuDashBoard"
        Me.MnuDashBoard.Text = "Dash Board"
        '
        'MnuTreeViewReports
        '
        Me.MnuTreeViewReports.Index = 36
        Me.MnuTreeViewReports.Tag = "MnuTreeViewReports"
        Me.MnuTreeViewReports.Text = "Tree View Reports"
        '
        'MnuMarketRateHistory
        '
        Me.MnuMarketRateHistory.Index = 37
        Me.MnuMarketRateHistory.Tag = "MnuMarketRateHistory"
        Me.MnuMarketRateHistory.Text = "Market Rate History"
        '
        'MenuItem153
        '
        Me.MenuItem153.Index = 38
        Me.MenuItem153.Tag = "MenuItem153"
        Me.MenuItem153.Text = "-"
        '
        'MnuGeneralMaster
        '
        Me.MnuGeneralMaster.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuInventoryMaster, Me.MnuCustomerMaster, Me.MnuVendorMaster, Me.MnuSmith, Me.MnuLedger, Me.MnuLab, Me.MnuExchanger, Me.MnuAgentMaster, Me.MnuLineMaster, Me.MnuCreditCard, Me.MnuCashCounter, Me.MnuBranch, Me.MnuDepartment, Me.MnuDesignation, Me.MnuOperatorStaff, Me.MnuSectionIncentiveMaster, Me.MnuIncentiveMaster, Me.MenuItem17, Me.MnuMarketRateSettings, Me.MnuWastageMaster, Me.MnuWastageMasterMinMax, Me.MnuSmithWastage, Me.MnuDiscountMaster, Me.MnuGiftCouponMaster, Me.MnuGiftVoucherMaster, Me.MnuRange, Me.MenuItem18, Me.MnuAddressMaster, Me.MnuArea, Me.MnuCity, Me.MnuCategory, Me.MnuOccupation, Me.MnuReligion, Me.MnuBloodGroup, Me.MnuMember, Me.MenuItem19, Me.MnuSettings, Me.MnuUserAuthorization, Me.MnuUserMenu, Me.MenuItem154})
        Me.MnuGeneralMaster.Index = 7
        Me.MnuGeneralMaster.Tag = "MnuGeneralMaster"
        Me.MnuGeneralMaster.Text = "General Master"
        '
        'MnuInventoryMaster
        '
        Me.MnuInventoryMaster.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuMetal, Me.MnuKarat, Me.MnuStockType, Me.MnuStockGroup, Me.MnuProductGroup, Me.MnuProductSubGroup, Me.MnuProduct, Me.MnuListOfInventory, Me.MnuSize, Me.MnuProductSize, Me.MnuDiamondStoneRateMaster, Me.MnuStockTypeSetting, Me.MnuTagType, Me.MnuStyleMaster, Me.MnuCounter, Me.MnuTax})
        Me.MnuInventoryMaster.Index = 0
        Me.MnuInventoryMaster.Tag = "MnuInventoryMaster"
        Me.MnuInventoryMaster.Text = "Inventory Master"
        '
        'MnuMetal
        '
        Me.MnuMetal.Index = 0
        Me.MnuMetal.Tag = "MnuMetal"
        Me.MnuMetal.Text = "Metal"
        '
        'MnuKarat
        '
        Me.MnuKarat.Index = 1
        Me.MnuKarat.Tag = "MnuKarat"
        Me.MnuKarat.Text = "Karat"
        '
        'MnuStockType
        '
        Me.MnuStockType.Index = 2
        Me.MnuStockType.Tag = "MnuStockType"
        Me.MnuStockType.Text = "Stock Type"
        '
        'MnuStockGroup
        '
        Me.MnuStockGroup.Index = 3
        Me.MnuStockGroup.Tag = "MnuStockGroup"
        Me.MnuStockGroup.Text = "Stock Group"
        '
        'MnuProductGroup
        '
        Me.MnuProductGroup.Index = 4
        Me.MnuProductGroup.Tag = "MnuProductGroup"
        Me.MnuProductGroup.Text = "Product Group"
        '
        'MnuProductSubGroup
        '
        Me.MnuProductSubGroup.Index = 5
        Me.MnuProductSubGroup.Tag = "MnuProductSubGroup"
        Me.MnuProductSubGroup.Text = "Product Sub Group"
        '
        'MnuProduct
        '
        Me.MnuProduct.Index = 6
        Me.MnuProduct.Tag = "MnuProduct"
        Me.MnuProduct.Text = "Product"
        '
        'MnuListOfInventory
        '
        Me.MnuListOfInventory.Index = 7
        Me.MnuListOfInventory.Tag = "MnuListOfInventory"
        Me.MnuListOfInventory.Text = "List Of Inventory"
        '
        'MnuSize
        '
        Me.MnuSize.Index = 8
        Me.MnuSize.Tag = "MnuSize"
        Me.MnuSize.Text = "Size"
        '
        'MnuProductSize
        '
        Me.MnuProductSize.Index = 9
        Me.MnuProductSize.Tag = "MnuProductSize"
        Me.MnuProductSize.Text = "Product Size"
        '
        'MnuDiamondStoneRateMaster
        '
        Me.MnuDiamondStoneRateMaster.Index = 10
        Me.MnuDiamondStoneRateMaster.Tag = "MnuDiamondStoneRateMaster"
        Me.MnuDiamondStoneRateMaster.Text = "Diamond Stone Rate Master"
        '
        'MnuStockTypeSetting
        '
        Me.MnuStockTypeSetting.Index = 11
        Me.MnuStockTypeSetting.Tag = "MnuStockTypeSetting"
        Me.MnuStockTypeSetting.Text = "Stock Type Setting"
        '
        'MnuTagType
        '
        Me.MnuTagType.Index = 12
        Me.MnuTagType.Tag = "MnuTagType"
        Me.MnuTagType.Text = "Tag Type"
        '
        'MnuStyleMaster
        '
        Me.MnuStyleMaster.Index = 13
        Me.MnuStyleMaster.Tag = "MnuStyleMaster"
        Me.MnuStyleMaster.Text = "Style Master"
        '
        'MnuCounter
        '
        Me.MnuCounter.Index = 14
        Me.MnuCounter.Tag = "MnuCounter"
        Me.MnuCounter.Text = "Counter"
        '
        'MnuTax
        '
        Me.MnuTax.Index = 15
        Me.MnuTax.Tag = "MnuTax"
        Me.MnuTax.Text = "Tax"
        '
        'MnuCustomerMaster
        '
        Me.MnuCustomerMaster.Index = 1
        Me.MnuCustomerMaster.Tag = "MnuCustomerMaster"
        Me.MnuCustomerMaster.Text = "Customer Master"
        '
        'MnuVendorMaster
        '
        Me.MnuVendorMaster.Index = 2
        Me.MnuVendorMaster.Tag = "MnuVendorMaster"
        Me.MnuVendorMaster.Text = "Vendor Master"
        '
        'MnuSmith
        '
        Me.MnuSmith.Index = 3
        Me.MnuSmith.Tag = "MnuSmith"
        Me.MnuSmith.Text = "Smith"
        '
        'MnuLedger
        '
        Me.MnuLedger.Index = 4
        Me.MnuLedger.Tag = "MnuLedger"
        Me.MnuLedger.Text = "Ledger"
        '
        'MnuLab
        '
        Me.MnuLab.Index = 5
        Me.MnuLab.Tag = "MnuLab"
        Me.MnuLab.Text = "Lab"
        '
        'MnuExchanger
        '
        Me.MnuExchanger.Index = 6
        Me.MnuExchanger.Tag = "MnuExchanger"
        Me.MnuExchanger.Text = "Exchanger"
        '
        'MnuAgentMaster
        '
        Me.MnuAgentMaster.Index = 7
        Me.MnuAgentMaster.Tag = "MnuAgentMaster"
        Me.MnuAgentMaster.Text = "Agent Master"
        '
        'MnuLineMaster
        '
        Me.MnuLineMaster.Index = 8
        Me.MnuLineMaster.Tag = "MnuLineMaster"
        Me.MnuLineMaster.Text = "Line Master"
        '
        'MnuCreditCard
        '
        Me.MnuCreditCard.Index = 9
        Me.MnuCreditCard.Tag = "MnuCreditCard"
        Me.MnuCreditCard.Text = "Credit Card"
        '
        'MnuCashCounter
        '
        Me.MnuCashCounter.Index = 10
        Me.MnuCashCounter.Tag = "MnuCashCounter"
        Me.MnuCashCounter.Text = "Cash Counter"
        '
        'MnuBranch
        '
        Me.MnuBranch.Index = 11
        Me.MnuBranch.Tag = "MnuBranch"
        Me.MnuBranch.Text = "Branch"
        '
        'MnuDepartment
        '
        Me.MnuDepartment.Index = 12
        Me.MnuDepartment.Tag = "MnuDepartment"
        Me.MnuDepartment.Text = "Department"
        '
        'MnuDesignation
        '
        Me.MnuDesignation.Index = 13
        Me.MnuDesignation.Tag = "MnuDesignation"
        Me.MnuDesignation.Text = "Designation"
        '
        'MnuOperatorStaff
        '
        Me.MnuOperatorStaff.Index = 14
        Me.MnuOperatorStaff.Tag = "MnuOperatorStaff"
        Me.MnuOperatorStaff.Text = "Operator Staff"
        '
        'MnuSectionIncentiveMaster
        '
        Me.MnuSectionIncentiveMaster.Index = 15
        Me.MnuSectionIncentiveMaster.Tag = "MnuSectionIncentiveMaster"
        Me.MnuSectionIncentiveMaster.Text = "Section Incentive Master"
        '
        'MnuIncentiveMaster
        '
        Me.MnuIncentiveMaster.Index = 16
        Me.MnuIncentiveMaster.Tag = "MnuIncentiveMaster"
        Me.MnuIncentiveMaster.Text = "Incentive Master"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 17
        Me.MenuItem17.Tag = "MenuItem17"
        Me.MenuItem17.Text = "-"
        '
        'MnuMarketRateSettings
        '
        Me.MnuMarketRateSettings.Index = 18
        Me.MnuMarketRateSettings.Tag = "MnuMarketRateSettings"
        Me.MnuMarketRateSettings.Text = "Market Rate Settings"
        '
        'MnuWastageMaster
        '
        Me.MnuWastageMaster.Index = 19
        Me.MnuWastageMaster.Tag = "MnuWastageMaster"
        Me.MnuWastageMaster.Text = "Wastage Master"
        '
        'MnuWastageMasterMinMax
        '
        Me.MnuWastageMasterMinMax.Index = 20
        Me.MnuWastageMasterMinMax.Tag = "MnuWastageMasterMinMax"
        Me.MnuWastageMasterMinMax.Text = "Wastage Master Min Max"
        '
        'MnuSmithWastage
        '
        Me.MnuSmithWastage.Index = 21
        Me.MnuSmithWastage.Tag = "MnuSmithWastage"
        Me.MnuSmithWastage.Text = "Smith Wastage"
        '
        'MnuDiscountMaster
        '
        Me.MnuDiscountMaster.Index = 22
        Me.MnuDiscountMaster.Tag = "MnuDiscountMaster"
        Me.MnuDiscountMaster.Text = "Discount Master"
        '
        'MnuGiftCouponMaster
        '
        Me.MnuGiftCouponMaster.Index = 23
        Me.MnuGiftCouponMaster.Tag = "MnuGiftCouponMaster"
        Me.MnuGiftCouponMaster.Text = "Gift Coupon Master"
        '
        'MnuGiftVoucherMaster
        '
        Me.MnuGiftVoucherMaster.Index = 24
        Me.MnuGiftVoucherMaster.Tag = "MnuGiftVoucherMaster"
        Me.MnuGiftVoucherMaster.Text = "Gift Voucher Master"
        '
        'MnuRange
        '
        Me.MnuRange.Index = 25
        Me.MnuRange.Tag = "MnuRange"
        Me.MnuRange.Text = "Range"
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 26
        Me.MenuItem18.Tag = "MenuItem18"
        Me.MenuItem18.Text = "-"
        '
        'MnuAddressMaster
        '
        Me.MnuAddressMaster.Index = 27
        Me.MnuAddressMaster.Tag = "MnuAddressMaster"
        Me.MnuAddressMaster.Text = "Address Master"
        '
        'MnuArea
        '
        Me.MnuArea.Index = 28
        Me.MnuArea.Tag = "MnuArea"
        Me.MnuArea.Text = "Area"
        '
        'MnuCity
        '
        Me.MnuCity.Index = 29
        Me.MnuCity.Tag = "MnuCity"
        Me.MnuCity.Text = "City"
        '
        'MnuCategory
        '
        Me.MnuCategory.Index = 30
        Me.MnuCategory.Tag = "MnuCategory"
        Me.MnuCategory.Text = "Category"
        '
        'MnuOccupation
        '
        Me.MnuOccupation.Index = 31
        Me.MnuOccupation.Tag = "MnuOccupation"
        Me.MnuOccupation.Text = "Occupation"
        '
        'MnuReligion
        '
        Me.MnuReligion.Index = 32
        Me.MnuReligion.Tag = "MnuReligion"
        Me.MnuReligion.Text = "Religion"
        '
        'MnuBloodGroup
        '
        Me.MnuBloodGroup.Index = 33
        Me.MnuBloodGroup.Tag = "MnuBloodGroup"
        Me.MnuBloodGroup.Text = "Blood Group"
        '
        'MnuMember
        '
        Me.MnuMember.Index = 34
        Me.MnuMember.Tag = "MnuMember"
        Me.MnuMember.Text = "Member"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 35
        Me.MenuItem19.Tag = "MenuItem19"
        Me.MenuItem19.Text = "-"
        '
        'MnuSettings
        '
        Me.MnuSettings.Index = 36
        Me.MnuSettings.Tag = "MnuSettings"
        Me.MnuSettings.Text = "Settings"
        '
        'MnuUserAuthorization
        '
        Me.MnuUserAuthorization.Index = 37
        Me.MnuUserAuthorization.Tag = "MnuUserAuthorization"
        Me.MnuUserAuthorization.Text = "User Authorization"
        '
        'MnuUserMenu
        '
        Me.MnuUserMenu.Index = 38
        Me.MnuUserMenu.Tag = "MnuUserMenu"
        Me.MnuUserMenu.Text = "User Menu"
        '
        'MenuItem154
        '
        Me.MenuItem154.Index = 39
        Me.MenuItem154.Tag = "MenuItem154"
        Me.MenuItem154.Text = "-"
        '
        'MnuTools
        '
        Me.MnuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuChangeCurrentDate, Me.MnuFinancialYear, Me.MnuTempNodeId, Me.MnuConversion, Me.MenuItem22, Me.MnuBackUp, Me.MnuClear, Me.MnuSetup, Me.MnuDatabaseTransfer, Me.MnuImportMasters, Me.MnuImportTransactions, Me.MnuDeleteTransactions, Me.MnuInOutTransactions, Me.MenuItem24, Me.MnuAuthentication, Me.MnuOperatorLogRelease, Me.MnuLogReport, Me.MnuRelease, Me.MnuOfflineUpDate, Me.MnuOnlineUpDate, Me.MenuItem56, Me.MnuLogin, Me.MenuItem183})
        Me.MnuTools.Index = 8
        Me.MnuTools.Tag = "MnuTools"
        Me.MnuTools.Text = "Tools"
        '
        'MnuChangeCurrentDate
        '
        Me.MnuChangeCurrentDate.Index = 0
        Me.MnuChangeCurrentDate.Tag = "MnuChangeCurrentDate"
        Me.MnuChangeCurrentDate.Text = "Change Current Date"
        '
        'MnuFinancialYear
        '
        Me.MnuFinancialYear.Index = 1
        Me.MnuFinancialYear.Tag = "MnuFinancialYear"
        Me.MnuFinancialYear.Text = "Financial Year"
        '
        'MnuTempNodeId
        '
        Me.MnuTempNodeId.Index = 2
        Me.MnuTempNodeId.Tag = "MnuTempNodeId"
        Me.MnuTempNodeId.Text = "Temp Node Id"
        '
        'MnuConversion
        '
        Me.MnuConversion.Index = 3
        Me.MnuConversion.Tag = "MnuConversion"
        Me.MnuConversion.Text = "Conversion"
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = 4
        Me.MenuItem22.Tag = "MenuItem22"
        Me.MenuItem22.Text = "-"
        '
        'MnuBackUp
        '
        Me.MnuBackUp.Index = 5
        Me.MnuBackUp.Tag = "MnuBackUp"
        Me.MnuBackUp.Text = "Back Up"
        '
        'MnuClear
        '
        Me.MnuClear.Index = 6
        Me.MnuClear.Tag = "MnuClear"
        Me.MnuClear.Text = "Clear"
        '
        'MnuSetup
        '
        Me.MnuSetup.Index = 7
        Me.MnuSetup.Tag = "MnuSetup"
        Me.MnuSetup.Text = "Setup"
        '
        'MnuDatabaseTransfer
        '
        Me.MnuDatabaseTransfer.Index = 8
        Me.MnuDatabaseTransfer.Tag = "MnuDatabaseTransfer"
        Me.MnuDatabaseTransfer.Text = "Database Transfer"
        '
        'MnuImportMasters
        '
        Me.MnuImportMasters.Index = 9
        Me.MnuImportMasters.Tag = "MnuImportMasters"
        Me.MnuImportMasters.Text = "Import Masters"
        '
        'MnuImportTransactions
        '
        Me.MnuImportTransactions.Index = 10
        Me.MnuImportTransactions.Tag = "MnuImportTransactions"
        Me.MnuImportTransactions.Text = "Import Transactions"
        '
        'MnuDeleteTransactions
        '
        Me.MnuDeleteTransactions.Index = 11
        Me.MnuDeleteTransactions.Tag = "MnuDeleteTransactions"
        Me.MnuDeleteTransactions.Text = "Delete Transactions"
        '
        'MnuInOutTransactions
        '
        Me.MnuInOutTransactions.Index = 12
        Me.MnuInOutTransactions.Tag = "MnuInOutTransactions"
        Me.MnuInOutTransactions.Text = "In Out Transactions"
        '
        'MenuItem24
        '
        Me.MenuItem24.Index = 13
        Me.MenuItem24.Tag = "MenuItem24"
        Me.MenuItem24.Text = "-"
        '
        'MnuAuthentication
        '
        Me.MnuAuthentication.Index = 14
        Me.MnuAuthentication.Tag = "MnuAuthentication"
        Me.MnuAuthentication.Text = "Authentication"
        '
        'MnuOperatorLogRelease
        '
        Me.MnuOperatorLogRelease.Index = 15
        Me.MnuOperatorLogRelease.Tag = "MnuOperatorLogRelease"
        Me.MnuOperatorLogRelease.Text = "Operator Log Release"
        '
        'MnuLogReport
        '
        Me.MnuLogReport.Index = 16
        Me.MnuLogReport.Tag = "MnuLogReport"
        Me.MnuLogReport.Text = "Log Report"
        '
        'MnuRelease
        '
        Me.MnuRelease.Index = 17
        Me.MnuRelease.Tag = "MnuRelease"
        Me.MnuRelease.Text = "Release"
        '
        'MnuOfflineUpDate
        '
        Me.MnuOfflineUpDate.Index = 18
        Me.MnuOfflineUpDate.Tag = "MnuOfflineUpDate"
        Me.MnuOfflineUpDate.Text = "Offline Up Date"
        '
        'MnuOnlineUpDate
        '
        Me.MnuOnlineUpDate.Index = 19
        Me.MnuOnlineUpDate.Tag = "MnuOnlineUpDate"
        Me.MnuOnlineUpDate.Text = "Online Up Date"
        '
        'MenuItem56
        '
        Me.MenuItem56.Index = 20
        Me.MenuItem56.Tag = "MenuItem56"
        Me.MenuItem56.Text = "-"
        '
        'MnuLogin
        '
        Me.MnuLogin.Index = 21
        Me.MnuLogin.Tag = "MnuLogin"
        Me.MnuLogin.Text = "Login"
        '
        'MenuItem183
        '
        Me.MenuItem183.Index = 22
        Me.MenuItem183.Tag = "MenuItem183"
        Me.MenuItem183.Text = "-"
        '
        'MnuWindows
        '
        Me.MnuWindows.Index = 9
        Me.MnuWindows.MdiList = True
        Me.MnuWindows.Tag = "MnuWindows"
        Me.MnuWindows.Text = "Windows"
        '
        'MnuEXIT
        '
        Me.MnuEXIT.Index = 10
        Me.MnuEXIT.Tag = "MnuEXIT"
        Me.MnuEXIT.Text = "Exit"
        '
        'SKBotMenu
        '
        Me.SKBotMenu.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SKBotMenu.Location = New System.Drawing.Point(0, 706)
        Me.SKBotMenu.Name = "SKBotMenu"
        Me.SKBotMenu.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2, Me.StatusBarPanel3, Me.StatusBarPanel4, Me.StatusBarPanel5, Me.StatusBarPanel6, Me.StatusBarPanel7, Me.StatusBarPanel8, Me.StatusBarPanel9})
        Me.SKBotMenu.ShowPanels = True
        Me.SKBotMenu.Size = New System.Drawing.Size(1284, 24)
        Me.SKBotMenu.TabIndex = 0
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.Name = "StatusBarPanel1"
        Me.StatusBarPanel1.Width = 150
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.Name = "StatusBarPanel2"
        Me.StatusBarPanel2.Width = 150
        '
        'StatusBarPanel3
        '
        Me.StatusBarPanel3.Name = "StatusBarPanel3"
        Me.StatusBarPanel3.Width = 175
        '
        'StatusBarPanel4
        '
        Me.StatusBarPanel4.Name = "StatusBarPanel4"
        Me.StatusBarPanel4.Width = 110
        '
        'StatusBarPanel5
        '
        Me.StatusBarPanel5.Name = "StatusBarPanel5"
        Me.StatusBarPanel5.Width = 110
        '
        'StatusBarPanel6
        '
        Me.StatusBarPanel6.Name = "StatusBarPanel6"
        Me.StatusBarPanel6.Width = 115
        '
        'StatusBarPanel7
        '
        Me.StatusBarPanel7.Name = "StatusBarPanel7"
        Me.StatusBarPanel7.Width = 200
        '
        'StatusBarPanel8
        '
        Me.StatusBarPanel8.Name = "StatusBarPanel8"
        Me.StatusBarPanel8.Width = 175
        '
        'StatusBarPanel9
        '
        Me.StatusBarPanel9.Name = "StatusBarPanel9"
        Me.StatusBarPanel9.Width = 75
        '
        'TblTop
        '
        Me.TblTop.ColumnCount = 4
        Me.TblTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TblTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TblTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TblTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TblTop.Controls.Add(Me.LblBranchName, 0, 0)
        Me.TblTop.Controls.Add(Me.LblUserName1, 1, 0)
        Me.TblTop.Controls.Add(Me.LblDateTime1, 2, 0)
        Me.TblTop.Controls.Add(Me.LblLincense1, 3, 0)
        Me.TblTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.TblTop.Location = New System.Drawing.Point(0, 0)
        Me.TblTop.Name = "TblTop"
        Me.TblTop.RowCount = 1
        Me.TblTop.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.00!))
        Me.TblTop.Size = New System.Drawing.Size(1284, 28)
        Me.TblTop.TabIndex = 1
        '
        'LblBranchName
        '
        Me.LblBranchName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblBranchName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LblBranchName.Name = "LblBranchName"
        Me.LblBranchName.TabIndex = 0
        Me.LblBranchName.Text = ""
        Me.LblBranchName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblUserName1
        '
        Me.LblUserName1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblUserName1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LblUserName1.Name = "LblUserName1"
        Me.LblUserName1.TabIndex = 1
        Me.LblUserName1.Text = ""
        Me.LblUserName1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblDateTime1
        '
        Me.LblDateTime1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblDateTime1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LblDateTime1.Name = "LblDateTime1"
        Me.LblDateTime1.TabIndex = 2
        Me.LblDateTime1.Text = ""
        Me.LblDateTime1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblLincense1
        '
        Me.LblLincense1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblLincense1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LblLincense1.Name = "LblLincense1"
        Me.LblLincense1.TabIndex = 3
        Me.LblLincense1.Text = ""
        Me.LblLincense1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TblBottom
        '
        Me.TblBottom.ColumnCount = 6
        Me.TblBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TblBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TblBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TblBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TblBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TblBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TblBottom.Controls.Add(Me.LblRelease, 0, 0)
        Me.TblBottom.Controls.Add(Me.LblProcess, 1, 0)
        Me.TblBottom.Controls.Add(Me.LinkLabel1, 2, 0)
        Me.TblBottom.Controls.Add(Me.LinkLabel2, 3, 0)
        Me.TblBottom.Controls.Add(Me.LinkLabel3, 4, 0)
        Me.TblBottom.Controls.Add(Me.LinkLabel4, 5, 0)
        Me.TblBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TblBottom.Location = New System.Drawing.Point(0, 678)
        Me.TblBottom.Name = "TblBottom"
        Me.TblBottom.RowCount = 1
        Me.TblBottom.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.00!))
        Me.TblBottom.Size = New System.Drawing.Size(1284, 28)
        Me.TblBottom.TabIndex = 2
        '
        'LblRelease
        '
        Me.LblRelease.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblRelease.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LblRelease.Name = "LblRelease"
        Me.LblRelease.TabIndex = 0
        Me.LblRelease.Text = ""
        Me.LblRelease.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblProcess
        '
        Me.LblProcess.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblProcess.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LblProcess.Name = "LblProcess"
        Me.LblProcess.TabIndex = 1
        Me.LblProcess.Text = ""
        Me.LblProcess.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LblProcess.ForeColor = System.Drawing.Color.Red
        Me.LblProcess.Visible = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.TabIndex = 2
        Me.LinkLabel1.Text = "Update"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LinkLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.TabIndex = 3
        Me.LinkLabel2.Text = "Download Update"
        Me.LinkLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel3
        '
        Me.LinkLabel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LinkLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.TabIndex = 4
        Me.LinkLabel3.Text = "Offline Update"
        Me.LinkLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel4
        '
        Me.LinkLabel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LinkLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.TabIndex = 5
        Me.LinkLabel4.Text = "Online Update"
        Me.LinkLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TblLeft
        '
        Me.TblLeft.ColumnCount = 1
        Me.TblLeft.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TblLeft.Controls.Add(Me.TblLcmd1, 0, 0)
        Me.TblLeft.Controls.Add(Me.TblLcmd2, 0, 1)
        Me.TblLeft.Controls.Add(Me.TblLcmd3, 0, 2)
        Me.TblLeft.Controls.Add(Me.TblLcmd4, 0, 3)
        Me.TblLeft.Controls.Add(Me.TblLcmd5, 0, 4)
        Me.TblLeft.Controls.Add(Me.TblLcmd6, 0, 5)
        Me.TblLeft.Controls.Add(Me.TblLcmd7, 0, 6)
        Me.TblLeft.Controls.Add(Me.TblLcmd8, 0, 7)
        Me.TblLeft.Controls.Add(Me.TblLcmd9, 0, 8)
        Me.TblLeft.Controls.Add(Me.TblLcmd10, 0, 9)
        Me.TblLeft.Controls.Add(Me.TblLcmd11, 0, 10)
        Me.TblLeft.Controls.Add(Me.TblLcmd12, 0, 11)
        Me.TblLeft.Controls.Add(Me.TblLcmd13, 0, 12)
        Me.TblLeft.Controls.Add(Me.TblLcmd14, 0, 13)
        Me.TblLeft.Controls.Add(Me.TblLcmd15, 0, 14)
        Me.TblLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.TblLeft.Location = New System.Drawing.Point(0, 28)
        Me.TblLeft.Name = "TblLeft"
        Me.TblLeft.RowCount = 15
        Me.TblLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblLeft.Size = New System.Drawing.Size(150, 650)
        Me.TblLeft.TabIndex = 3
        '
        'TblRight
        '
        Me.TblRight.ColumnCount = 1
        Me.TblRight.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TblRight.Controls.Add(Me.TblRcmd1, 0, 0)
        Me.TblRight.Controls.Add(Me.TblRcmd2, 0, 1)
        Me.TblRight.Controls.Add(Me.TblRcmd3, 0, 2)
        Me.TblRight.Controls.Add(Me.TblRcmd4, 0, 3)
        Me.TblRight.Controls.Add(Me.TblRcmd5, 0, 4)
        Me.TblRight.Controls.Add(Me.TblRcmd6, 0, 5)
        Me.TblRight.Controls.Add(Me.TblRcmd7, 0, 6)
        Me.TblRight.Controls.Add(Me.TblRcmd8, 0, 7)
        Me.TblRight.Controls.Add(Me.TblRcmd9, 0, 8)
        Me.TblRight.Controls.Add(Me.TblRcmd10, 0, 9)
        Me.TblRight.Controls.Add(Me.TblRcmd11, 0, 10)
        Me.TblRight.Controls.Add(Me.TblRcmd12, 0, 11)
        Me.TblRight.Controls.Add(Me.TblRcmd13, 0, 12)
        Me.TblRight.Controls.Add(Me.TblRcmd14, 0, 13)
        Me.TblRight.Controls.Add(Me.TblRcmd15, 0, 14)
        Me.TblRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.TblRight.Location = New System.Drawing.Point(1134, 28)
        Me.TblRight.Name = "TblRight"
        Me.TblRight.RowCount = 15
        Me.TblRight.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblRight.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblRight.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblRight.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblRight.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblRight.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblRight.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblRight.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblRight.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblRight.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblRight.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblRight.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblRight.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblRight.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblRight.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 6.67!))
        Me.TblRight.Size = New System.Drawing.Size(150, 650)
        Me.TblRight.TabIndex = 4
        '
        'TblLcmd1
        '
        Me.TblLcmd1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblLcmd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblLcmd1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblLcmd1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblLcmd1.Name = "TblLcmd1"
        Me.TblLcmd1.TabIndex = 0
        Me.TblLcmd1.TabStop = False
        Me.TblLcmd1.UseVisualStyleBackColor = False
        '
        'TblLcmd2
        '
        Me.TblLcmd2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblLcmd2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblLcmd2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblLcmd2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblLcmd2.Name = "TblLcmd2"
        Me.TblLcmd2.TabIndex = 1
        Me.TblLcmd2.TabStop = False
        Me.TblLcmd2.UseVisualStyleBackColor = False
        '
        'TblLcmd3
        '
        Me.TblLcmd3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblLcmd3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblLcmd3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblLcmd3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblLcmd3.Name = "TblLcmd3"
        Me.TblLcmd3.TabIndex = 2
        Me.TblLcmd3.TabStop = False
        Me.TblLcmd3.UseVisualStyleBackColor = False
        '
        'TblLcmd4
        '
        Me.TblLcmd4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblLcmd4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblLcmd4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblLcmd4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblLcmd4.Name = "TblLcmd4"
        Me.TblLcmd4.TabIndex = 3
        Me.TblLcmd4.TabStop = False
        Me.TblLcmd4.UseVisualStyleBackColor = False
        '
        'TblLcmd5
        '
        Me.TblLcmd5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblLcmd5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblLcmd5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblLcmd5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblLcmd5.Name = "TblLcmd5"
        Me.TblLcmd5.TabIndex = 4
        Me.TblLcmd5.TabStop = False
        Me.TblLcmd5.UseVisualStyleBackColor = False
        '
        'TblLcmd6
        '
        Me.TblLcmd6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblLcmd6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblLcmd6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblLcmd6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblLcmd6.Name = "TblLcmd6"
        Me.TblLcmd6.TabIndex = 5
        Me.TblLcmd6.TabStop = False
        Me.TblLcmd6.UseVisualStyleBackColor = False
        '
        'TblLcmd7
        '
        Me.TblLcmd7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblLcmd7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblLcmd7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblLcmd7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblLcmd7.Name = "TblLcmd7"
        Me.TblLcmd7.TabIndex = 6
        Me.TblLcmd7.TabStop = False
        Me.TblLcmd7.UseVisualStyleBackColor = False
        '
        'TblLcmd8
        '
        Me.TblLcmd8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblLcmd8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblLcmd8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblLcmd8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblLcmd8.Name = "TblLcmd8"
        Me.TblLcmd8.TabIndex = 7
        Me.TblLcmd8.TabStop = False
        Me.TblLcmd8.UseVisualStyleBackColor = False
        '
        'TblLcmd9
        '
        Me.TblLcmd9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblLcmd9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblLcmd9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblLcmd9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblLcmd9.Name = "TblLcmd9"
        Me.TblLcmd9.TabIndex = 8
        Me.TblLcmd9.TabStop = False
        Me.TblLcmd9.UseVisualStyleBackColor = False
        '
        'TblLcmd10
        '
        Me.TblLcmd10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblLcmd10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblLcmd10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblLcmd10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblLcmd10.Name = "TblLcmd10"
        Me.TblLcmd10.TabIndex = 9
        Me.TblLcmd10.TabStop = False
        Me.TblLcmd10.UseVisualStyleBackColor = False
        '
        'TblLcmd11
        '
        Me.TblLcmd11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblLcmd11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblLcmd11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblLcmd11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblLcmd11.Name = "TblLcmd11"
        Me.TblLcmd11.TabIndex = 10
        Me.TblLcmd11.TabStop = False
        Me.TblLcmd11.UseVisualStyleBackColor = False
        '
        'TblLcmd12
        '
        Me.TblLcmd12.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblLcmd12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblLcmd12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblLcmd12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblLcmd12.Name = "TblLcmd12"
        Me.TblLcmd12.TabIndex = 11
        Me.TblLcmd12.TabStop = False
        Me.TblLcmd12.UseVisualStyleBackColor = False
        '
        'TblLcmd13
        '
        Me.TblLcmd13.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblLcmd13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblLcmd13.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblLcmd13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblLcmd13.Name = "TblLcmd13"
        Me.TblLcmd13.TabIndex = 12
        Me.TblLcmd13.TabStop = False
        Me.TblLcmd13.UseVisualStyleBackColor = False
        '
        'TblLcmd14
        '
        Me.TblLcmd14.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblLcmd14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblLcmd14.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblLcmd14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblLcmd14.Name = "TblLcmd14"
        Me.TblLcmd14.TabIndex = 13
        Me.TblLcmd14.TabStop = False
        Me.TblLcmd14.UseVisualStyleBackColor = False
        '
        'TblLcmd15
        '
        Me.TblLcmd15.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblLcmd15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblLcmd15.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblLcmd15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblLcmd15.Name = "TblLcmd15"
        Me.TblLcmd15.TabIndex = 14
        Me.TblLcmd15.TabStop = False
        Me.TblLcmd15.UseVisualStyleBackColor = False
        '
        'TblRcmd1
        '
        Me.TblRcmd1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblRcmd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblRcmd1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblRcmd1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblRcmd1.Name = "TblRcmd1"
        Me.TblRcmd1.TabIndex = 0
        Me.TblRcmd1.TabStop = False
        Me.TblRcmd1.UseVisualStyleBackColor = False
        '
        'TblRcmd2
        '
        Me.TblRcmd2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblRcmd2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblRcmd2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblRcmd2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblRcmd2.Name = "TblRcmd2"
        Me.TblRcmd2.TabIndex = 1
        Me.TblRcmd2.TabStop = False
        Me.TblRcmd2.UseVisualStyleBackColor = False
        '
        'TblRcmd3
        '
        Me.TblRcmd3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblRcmd3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblRcmd3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblRcmd3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblRcmd3.Name = "TblRcmd3"
        Me.TblRcmd3.TabIndex = 2
        Me.TblRcmd3.TabStop = False
        Me.TblRcmd3.UseVisualStyleBackColor = False
        '
        'TblRcmd4
        '
        Me.TblRcmd4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblRcmd4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblRcmd4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblRcmd4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblRcmd4.Name = "TblRcmd4"
        Me.TblRcmd4.TabIndex = 3
        Me.TblRcmd4.TabStop = False
        Me.TblRcmd4.UseVisualStyleBackColor = False
        '
        'TblRcmd5
        '
        Me.TblRcmd5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblRcmd5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblRcmd5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblRcmd5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblRcmd5.Name = "TblRcmd5"
        Me.TblRcmd5.TabIndex = 4
        Me.TblRcmd5.TabStop = False
        Me.TblRcmd5.UseVisualStyleBackColor = False
        '
        'TblRcmd6
        '
        Me.TblRcmd6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblRcmd6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblRcmd6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblRcmd6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblRcmd6.Name = "TblRcmd6"
        Me.TblRcmd6.TabIndex = 5
        Me.TblRcmd6.TabStop = False
        Me.TblRcmd6.UseVisualStyleBackColor = False
        '
        'TblRcmd7
        '
        Me.TblRcmd7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblRcmd7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblRcmd7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblRcmd7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblRcmd7.Name = "TblRcmd7"
        Me.TblRcmd7.TabIndex = 6
        Me.TblRcmd7.TabStop = False
        Me.TblRcmd7.UseVisualStyleBackColor = False
        '
        'TblRcmd8
        '
        Me.TblRcmd8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblRcmd8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblRcmd8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblRcmd8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblRcmd8.Name = "TblRcmd8"
        Me.TblRcmd8.TabIndex = 7
        Me.TblRcmd8.TabStop = False
        Me.TblRcmd8.UseVisualStyleBackColor = False
        '
        'TblRcmd9
        '
        Me.TblRcmd9.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblRcmd9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblRcmd9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblRcmd9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblRcmd9.Name = "TblRcmd9"
        Me.TblRcmd9.TabIndex = 8
        Me.TblRcmd9.TabStop = False
        Me.TblRcmd9.UseVisualStyleBackColor = False
        '
        'TblRcmd10
        '
        Me.TblRcmd10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblRcmd10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblRcmd10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblRcmd10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblRcmd10.Name = "TblRcmd10"
        Me.TblRcmd10.TabIndex = 9
        Me.TblRcmd10.TabStop = False
        Me.TblRcmd10.UseVisualStyleBackColor = False
        '
        'TblRcmd11
        '
        Me.TblRcmd11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblRcmd11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblRcmd11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblRcmd11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblRcmd11.Name = "TblRcmd11"
        Me.TblRcmd11.TabIndex = 10
        Me.TblRcmd11.TabStop = False
        Me.TblRcmd11.UseVisualStyleBackColor = False
        '
        'TblRcmd12
        '
        Me.TblRcmd12.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblRcmd12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblRcmd12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblRcmd12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblRcmd12.Name = "TblRcmd12"
        Me.TblRcmd12.TabIndex = 11
        Me.TblRcmd12.TabStop = False
        Me.TblRcmd12.UseVisualStyleBackColor = False
        '
        'TblRcmd13
        '
        Me.TblRcmd13.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblRcmd13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblRcmd13.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblRcmd13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblRcmd13.Name = "TblRcmd13"
        Me.TblRcmd13.TabIndex = 12
        Me.TblRcmd13.TabStop = False
        Me.TblRcmd13.UseVisualStyleBackColor = False
        '
        'TblRcmd14
        '
        Me.TblRcmd14.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblRcmd14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblRcmd14.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblRcmd14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblRcmd14.Name = "TblRcmd14"
        Me.TblRcmd14.TabIndex = 13
        Me.TblRcmd14.TabStop = False
        Me.TblRcmd14.UseVisualStyleBackColor = False
        '
        'TblRcmd15
        '
        Me.TblRcmd15.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TblRcmd15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TblRcmd15.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.TblRcmd15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Me.TblRcmd15.Name = "TblRcmd15"
        Me.TblRcmd15.TabIndex = 14
        Me.TblRcmd15.TabStop = False
        Me.TblRcmd15.UseVisualStyleBackColor = False
        '
        'Picture1
        '
        Me.Picture1.Controls.Add(Me.imgFish)
        Me.Picture1.Controls.Add(Me.lblUserCode)
        Me.Picture1.Controls.Add(Me.lblUserName)
        Me.Picture1.Controls.Add(Me.lblDateTime)
        Me.Picture1.Controls.Add(Me.lbllicense)
        Me.Picture1.Controls.Add(Me.Label6)
        Me.Picture1.Controls.Add(Me.Label1)
        Me.Picture1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Picture1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Picture1.Location = New System.Drawing.Point(150, 28)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(984, 650)
        Me.Picture1.TabIndex = 5
        '
        'imgFish
        '
        Me.imgFish.Location = New System.Drawing.Point(442, 260)
        Me.imgFish.Name = "imgFish"
        Me.imgFish.Size = New System.Drawing.Size(100, 100)
        Me.imgFish.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgFish.TabIndex = 0
        Me.imgFish.TabStop = False
        '
        'lblUserCode
        '
        Me.lblUserCode.AutoSize = True
        Me.lblUserCode.BackColor = System.Drawing.Color.Transparent
        Me.lblUserCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblUserCode.Location = New System.Drawing.Point(10, 10)
        Me.lblUserCode.Name = "lblUserCode"
        Me.lblUserCode.TabIndex = 1
        Me.lblUserCode.Visible = False
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.BackColor = System.Drawing.Color.Transparent
        Me.lblUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblUserName.Location = New System.Drawing.Point(60, 10)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.TabIndex = 2
        '
        'lblDateTime
        '
        Me.lblDateTime.AutoSize = True
        Me.lblDateTime.BackColor = System.Drawing.Color.Transparent
        Me.lblDateTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblDateTime.Location = New System.Drawing.Point(300, 10)
        Me.lblDateTime.Name = "lblDateTime"
        Me.lblDateTime.TabIndex = 3
        '
        'lbllicense
        '
        Me.lbllicense.AutoSize = True
        Me.lbllicense.BackColor = System.Drawing.Color.Transparent
        Me.lbllicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lbllicense.Location = New System.Drawing.Point(600, 10)
        Me.lbllicense.Name = "lbllicense"
        Me.lbllicense.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(10, 120)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 5
        Me.Label6.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(10, 140)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 6
        Me.Label1.Visible = False
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(160, 40)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(105, 20)
        Me.DtpFrDate.TabIndex = 10
        Me.DtpFrDate.Visible = False
        '
        'DtpToDate
        '
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(270, 40)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(105, 20)
        Me.DtpToDate.TabIndex = 11
        Me.DtpToDate.Visible = False
        '
        'DtpServerDate
        '
        Me.DtpServerDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpServerDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpServerDate.Location = New System.Drawing.Point(380, 40)
        Me.DtpServerDate.Name = "DtpServerDate"
        Me.DtpServerDate.Size = New System.Drawing.Size(105, 20)
        Me.DtpServerDate.TabIndex = 12
        Me.DtpServerDate.Visible = False
        '
        'DtpFinancialYearFrDate
        '
        Me.DtpFinancialYearFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFinancialYearFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFinancialYearFrDate.Location = New System.Drawing.Point(490, 40)
        Me.DtpFinancialYearFrDate.Name = "DtpFinancialYearFrDate"
        Me.DtpFinancialYearFrDate.Size = New System.Drawing.Size(105, 20)
        Me.DtpFinancialYearFrDate.TabIndex = 13
        Me.DtpFinancialYearFrDate.Visible = False
        '
        'DtpFinancialYearToDate
        '
        Me.DtpFinancialYearToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFinancialYearToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFinancialYearToDate.Location = New System.Drawing.Point(600, 40)
        Me.DtpFinancialYearToDate.Name = "DtpFinancialYearToDate"
        Me.DtpFinancialYearToDate.Size = New System.Drawing.Size(105, 20)
        Me.DtpFinancialYearToDate.TabIndex = 14
        Me.DtpFinancialYearToDate.Visible = False
        '
        'CboDatabase
        '
        Me.CboDatabase.CheckBoxes = True
        Me.CboDatabase.Columns.Add("DataBase", 200)
        Me.CboDatabase.Location = New System.Drawing.Point(160, 70)
        Me.CboDatabase.Name = "CboDatabase"
        Me.CboDatabase.Size = New System.Drawing.Size(220, 120)
        Me.CboDatabase.TabIndex = 15
        Me.CboDatabase.UseCompatibleStateImageBehavior = False
        Me.CboDatabase.View = System.Windows.Forms.View.Details
        Me.CboDatabase.Visible = False
        '
        'TxtFile
        '
        Me.TxtFile.Location = New System.Drawing.Point(390, 70)
        Me.TxtFile.Name = "TxtFile"
        Me.TxtFile.Size = New System.Drawing.Size(220, 20)
        Me.TxtFile.TabIndex = 16
        Me.TxtFile.Visible = False
        '
        'MsfTaged
        '
        Me.MsfTaged.Location = New System.Drawing.Point(620, 70)
        Me.MsfTaged.Name = "MsfTaged"
        Me.MsfTaged.Size = New System.Drawing.Size(220, 120)
        Me.MsfTaged.TabIndex = 17
        Me.MsfTaged.Visible = False
        '
        'ButNormal
        '
        Me.ButNormal.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ButNormal.Location = New System.Drawing.Point(160, 200)
        Me.ButNormal.Name = "ButNormal"
        Me.ButNormal.Size = New System.Drawing.Size(75, 23)
        Me.ButNormal.TabIndex = 18
        Me.ButNormal.Visible = False
        '
        'ButFocus
        '
        Me.ButFocus.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ButFocus.Location = New System.Drawing.Point(240, 200)
        Me.ButFocus.Name = "ButFocus"
        Me.ButFocus.Size = New System.Drawing.Size(75, 23)
        Me.ButFocus.TabIndex = 19
        Me.ButFocus.Visible = False
        '
        'ButFocus1
        '
        Me.ButFocus1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ButFocus1.Location = New System.Drawing.Point(320, 200)
        Me.ButFocus1.Name = "ButFocus1"
        Me.ButFocus1.Size = New System.Drawing.Size(75, 23)
        Me.ButFocus1.TabIndex = 20
        Me.ButFocus1.Visible = False
        '
        'ButFocus2
        '
        Me.ButFocus2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ButFocus2.Location = New System.Drawing.Point(400, 200)
        Me.ButFocus2.Name = "ButFocus2"
        Me.ButFocus2.Size = New System.Drawing.Size(75, 23)
        Me.ButFocus2.TabIndex = 21
        Me.ButFocus2.Visible = False
        '
        'ButImage
        '
        Me.ButImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ButImage.Location = New System.Drawing.Point(480, 200)
        Me.ButImage.Name = "ButImage"
        Me.ButImage.Size = New System.Drawing.Size(75, 23)
        Me.ButImage.TabIndex = 22
        Me.ButImage.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 6000
        '
        'LANVALIOMessages
        '
        Me.LANVALIOMessages.Text = "LANVALIO SOFTWARE MESSAGE"
        '
        'SRRMessages
        '
        Me.SRRMessages.Text = "SRRMessages"
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1284, 730)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.DtpFrDate)
        Me.Controls.Add(Me.DtpToDate)
        Me.Controls.Add(Me.DtpServerDate)
        Me.Controls.Add(Me.DtpFinancialYearFrDate)
        Me.Controls.Add(Me.DtpFinancialYearToDate)
        Me.Controls.Add(Me.CboDatabase)
        Me.Controls.Add(Me.TxtFile)
        Me.Controls.Add(Me.MsfTaged)
        Me.Controls.Add(Me.ButNormal)
        Me.Controls.Add(Me.ButFocus)
        Me.Controls.Add(Me.ButFocus1)
        Me.Controls.Add(Me.ButFocus2)
        Me.Controls.Add(Me.ButImage)
        Me.Controls.Add(Me.TblLeft)
        Me.Controls.Add(Me.TblRight)
        Me.Controls.Add(Me.TblTop)
        Me.Controls.Add(Me.TblBottom)
        Me.Controls.Add(Me.SKBotMenu)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Menu = Me.SKMainMenu
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "mainform"
        Me.Text = "OBVITO"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfTaged, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgFish, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TblTop.ResumeLayout(False)
        Me.TblBottom.ResumeLayout(False)
        Me.TblLeft.ResumeLayout(False)
        Me.TblRight.ResumeLayout(False)
        Me.Picture1.ResumeLayout(False)
        Me.Picture1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MnuMetal As System.Windows.Forms.MenuItem
    Friend WithEvents MnuKarat As System.Windows.Forms.MenuItem
    Friend WithEvents MnuStockType As System.Windows.Forms.MenuItem
    Friend WithEvents MnuStockGroup As System.Windows.Forms.MenuItem
    Friend WithEvents MnuProductGroup As System.Windows.Forms.MenuItem
    Friend WithEvents MnuProductSubGroup As System.Windows.Forms.MenuItem
    Friend WithEvents MnuProduct As System.Windows.Forms.MenuItem
    Friend WithEvents MnuListOfInventory As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSize As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDiamondStoneRateMaster As System.Windows.Forms.MenuItem
    Friend WithEvents MnuStockTypeSetting As System.Windows.Forms.MenuItem
    Friend WithEvents MnuOldItem As System.Windows.Forms.MenuItem
    Friend WithEvents MnuROL As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSmithWastage As System.Windows.Forms.MenuItem
    Friend WithEvents MnuOpeningStock As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuEXIT As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSalesSummary As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSalesByTimeSummary As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSalesSectionWise As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSalesSectionWiseSummary As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSalesReturnDetails As System.Windows.Forms.MenuItem
    Friend WithEvents MnuPurchaseDetails As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCustomerFollowUps As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCustomerTransaction As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCustomerSummary As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCustomerDetail As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCustomerTurnOverSummary As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCustomerTurnOverDetail As System.Windows.Forms.MenuItem
    Friend WithEvents MnuStaffSummary As System.Windows.Forms.MenuItem
    Friend WithEvents MnuStaffDetail As System.Windows.Forms.MenuItem
    Friend WithEvents MnuStaffTurnOverSummary As System.Windows.Forms.MenuItem
    Friend WithEvents MnuStaffTurnOverDetail As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem123 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDayBook As System.Windows.Forms.MenuItem
    Friend WithEvents MnuLedgerReport As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCashCounterSummary As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCashCounterDetail As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem93 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem94 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuOpeningStockSmith As System.Windows.Forms.MenuItem
    Friend WithEvents MnuInventoryReports As System.Windows.Forms.MenuItem
    Friend WithEvents MnuStockSummary As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSectionWiseStockSummary As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSectionWiseStockQtySummary As System.Windows.Forms.MenuItem
    Friend WithEvents MnuStockDetail As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem152 As System.Windows.Forms.MenuItem
End Class
