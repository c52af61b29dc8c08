' Holds the program's shared state as public module members: a set of SqlConnection objects plus
' one ADODB connection, the database names and connection strings that go with them, company and
' user details, filter and return strings, and a long run of Boolean flags. A VB module's members
' are shared, so all code in the project reads and writes one single copy; a value set in one
' place is still there when the next piece of code looks, and nothing here resets it. The
' connections are created with no connection string, so one must be assigned before any of them is
' opened. Near the end come the Win32 video-capture message numbers and two API imports, which let
' a capture window be created and then driven by sending messages to its handle. A few private
' helpers (an adapter, command builder and table) are reused by the module's own code rather than
' created per call.
Imports System.Data
Imports System.Data.DataTable
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Partial Module conset
    ''' <summary>
    ''' Both objects are built once, when the module is first touched, and the same instances are
    ''' then shared by every user; delay or style settings changed on StrToolTip affect every
    ''' control it has been attached to.
    ''' </summary>
    Public SKPer As New BRALAVIO.BRALAVIOFORMAT, StrToolTip As New System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Each SqlConnection starts with an empty ConnectionString, and calling Open before one is
    ''' assigned throws InvalidOperationException. They are separate connections, so a
    ''' SqlTransaction begun on one cannot be used by commands built on another.
    ''' </summary>
    Public MainCon As New SqlConnection, TranCon As New SqlConnection, RepTranCon As New SqlConnection, BackCon As New SqlConnection, HeadMainCon As New SqlConnection, HeadTranCon As New SqlConnection, HeadBackCon As New SqlConnection
    ''' <summary>
    ''' This COM-based ADO connection has its own connection string and open state, independent of
    ''' MainCon and the other SqlClient connections above.
    ''' </summary>
    Public ADOMainCon As New ADODB.Connection
    ''' <summary>
    ''' SqlTimeOut starts at 0; if it is copied unchanged into a SqlCommand's CommandTimeout,
    ''' commands wait with no time limit. TmpStrConnectionString starts as Nothing.
    ''' </summary>
    Public TmpStrConnectionString As String, SqlTimeOut As Integer
    ''' <summary>
    ''' cmd1, ada1 and rs1 are single private instances reused by this module's code, so uses of
    ''' them must not overlap. A SqlCommandBuilder generates insert, update and delete commands only
    ''' after its DataAdapter property is set; it is created here without one.
    ''' </summary>
    Private cmd1 As New SqlCommandBuilder
    Private ada1 As New SqlDataAdapter
    ''' <summary>
    ''' rs1 keeps its columns and rows between uses; a Fill into it without clearing first adds rows
    ''' to what is already there (or merges them by primary key when one is set).
    ''' </summary>
    Private rs1 As New DataTable
    ''' <summary>
    ''' FrmEnableForm is Nothing until assigned, so reading any of its members before then raises
    ''' NullReferenceException.
    ''' </summary>
    Public FrmEnableForm As Form
    Public ap As String
    Public MAINDB As String
    Public pass As String
    Public email As String
    Public city As String
    Public add2 As String
    Public prnport As String
    Public pat As String
    Public compcode As String
    Public dirr As String
    Public COM As String
    Public spat As String
    Public add1 As String
    Public area As String
    Public phone As String
    Public server As String
    Public shortname As String
    ''' <summary>
    ''' UserCode, like the other codes below, is held as a Double; whole numbers are exact up to
    ''' 2^53, so equality tests on such codes stay reliable in that range.
    ''' </summary>
    Public UserCode As Double
    Public DefaultBranchName As String
    Public TRANDB As String
    Public BACKDB As String
    Public PYTranDB As String
    Public PYBackDB As String
    ''' <summary>
    ''' These Boolean members start False until some code sets them.
    ''' </summary>
    Public RunOpt As Boolean
    Public SchemeSelect As Boolean
    Public DbAttach As Boolean
    Public ReturnSet As String ''' For GetSelected Option
    Public SKCurDir As String
    Public ReturnSet1 As String ''' For GetSelected Option
    Public ReturnSet2 As String ''' For GetSelected Option
    Public ReturnSet3 As String ''' For GetSelected Option
    Public ReturnSet4 As String ''' For GetSelected Option
    Public TimeCaption As String
    Public PortNo As String ''For SKTime
    Public SMSPortNo As String ''For SMS Port
    Public DispSet As String
    Public PICTPATH As String
    Public LOANJEWELSPICTPATH As String
    ''' <summary>
    ''' ServerTime is a String, while ServerDate further down is a Date; the two are separate and
    ''' nothing here keeps them in step.
    ''' </summary>
    Public ServerTime As String

    Public ProductionReportFilter As String
    Public BranchIssueFilter As String
    Public MainVisible As Boolean
    Public upstaff As String
    Public Node_ID As String
    Public ComputerID As String
    Public ComputerName As String
    Public ComputerIP As String
    Public SKCompID As String
    Public SKFileCloseMessage As String
    Public SKFileCloseAccess As String
    Public PawnBrokHead As String
    ''' <summary>
    ''' Starts False; the identifier must be referenced with this exact spelling.
    ''' </summary>
    Public DublicateCusNameAllow As Boolean

#Region "Moved from Main File"
    ''' <summary>
    ''' All String members in this region start as Nothing. Concatenation treats Nothing as an empty
    ''' string, but calling a method such as Trim or Length on one before it is assigned throws
    ''' NullReferenceException.
    ''' </summary>
    Public CompID As String
    Public MainStr As String
    Public HeadOffice As Boolean
    ''' <summary>
    ''' DefaultBranch is numeric and DefaultBranchName is a separate String; they are not linked, so
    ''' setting one does not update the other.
    ''' </summary>
    Public DefaultBranch As Double
    ''' <summary>
    ''' The three Double values start at 0 until assigned.
    ''' </summary>
    Public ServerGRate As Double
    Public ServerSRate As Double
    Public ServerPRate As Double
    Public BootYN As Boolean ''for Billing
    Public StrSubProduct As String
    Public StrProduct As String
    Public HOServer As String
    Public HOCompCode As String
    Public HeadMainDB As String
    Public HeadTranDB As String
    Public HeadBackDB As String
    Public OFFLINESERVER As String
    Public STOCKDB As String
    Public RepTranDB As String
    ''' <summary>
    ''' These connection strings are plain text held apart from the SqlConnection objects; changing
    ''' one does not alter a connection whose ConnectionString was already set from it, and a
    ''' connection's ConnectionString cannot be changed while it is open.
    ''' </summary>
    Public HeadMainStr As String
    Public TranStr As String
    Public RepTranStr As String
    Public HeadTranStr As String
    Public BackStr As String
    Public HeadBackStr As String
    Public MastStr As String

    'General Setting For Station Close (5.02)
    Public DefaultYourTinCode As String ''(5.04)
    Public DefaultYourStateCode As String ''(5.07)
    Public HDD_Serial As String    '(5.03)
    Public HDD_Serial1 As String    '(5.03)
    Public MB_serial As String    '(5.03)
    Public CustSearch As String    '(5.03)
#End Region

#Region "Moved From Cons"
    ''' <summary>
    ''' ReturnText holds a number, not text, and starts at 0 like the other codes in this region.
    ''' </summary>
    Public ReturnText As Double
    Public SavCashCode As Double
    Public SavBankcode As Double
    Public SavTransferCode As Double
    Public LoanCode As Double
    Public LoanCashCode As Double
    Public LoanBankcode As Double
    Public LoanInterestcode As Double
    Public LoanCommissioncode As Double
    ''' <summary>
    ''' In VB.NET Long is 64-bit; converting strwidth or strheight with CInt for the Integer
    ''' parameters of the API declarations below throws OverflowException above Integer.MaxValue.
    ''' </summary>
    Public strwidth As Long
    Public strheight As Long
    Public DepartMentcode As Double
#End Region

#Region "File Close Rights"
    ''' <summary>
    ''' Every flag in this region starts False; each is independent, and this module neither sets
    ''' nor reads any of them.
    ''' </summary>
    Public VCustomerform As Boolean
    Public VrmCustomerForm As Boolean
    Public VTransactionFrm As Boolean
    Public LicenseValid As Boolean
    Public VTransactionRecFrm As Boolean
    Public VFrmSavDayBook As Boolean
    Public VFrmSavClosing As Boolean
    Public VFrmEstLoanClosing As Boolean
    Public VFrmEstSavClosing As Boolean
    Public VFrmSalesPurchase As Boolean
    Public VCashBankFrm As Boolean
    Public VFrmReOrder As Boolean
    Public VFrmEstimate As Boolean
    Public VLedgerfrm As Boolean
    Public VFrmOperDepartMent As Boolean
    Public VfrmOperator As Boolean
    Public VFrmParamControl As Boolean
    Public VfrmBullion As Boolean
    Public VfrmHmcharges As Boolean
    Public VfrmProduct As Boolean
    Public VfrmSubProduct As Boolean
    Public VfrmTransactionfrmsodexo As Boolean
    Public VfrmLedgersodexo As Boolean
    Public VfrmCategory As Boolean
    Public VfrmLot As Boolean
    Public VfrmCashCounter As Boolean
    Public VfrmBranch As Boolean
    Public VfrmTaged As Boolean
    Public VfrmTagedPlusReport As Boolean
    Public VfrmTagedMinusReport As Boolean
    Public VFrmPDepartment As Boolean
    Public VFrmTagType As Boolean
    Public VfrmPCounter As Boolean
    Public VfrmAgentMaster As Boolean
    Public VfrmDSEMaster As Boolean
    Public VfrmCustomerForm As Boolean
    Public VfrmNewSavings As Boolean
    Public VFrmDepartMent As Boolean
    Public VFrmWorkScheduleTran As Boolean
    Public VfrmSavTransaction As Boolean
    Public VfrmLoanNew As Boolean
    Public VfrmLoanTransaction As Boolean
    Public VfrmLoanClosing As Boolean
    Public VfrmLoanNameWiseReport As Boolean
    Public VfrmLoanNameMetalWiseReport As Boolean
    Public VFrmSecurity As Boolean
    Public VfrmScheme As Boolean
    Public VfrmLoanScheme As Boolean
    Public VfrmSavBalanceSheet As Boolean
    Public VFrmHanmissionReport As Boolean
    Public VFrmCollectionReport As Boolean
    Public VFrmSavNameWiseReport As Boolean
    Public VFrmSavPenClosing As Boolean
    Public VFrmSavProfitLoss As Boolean
    Public VFrmSavTrialBalance As Boolean
    Public VFrmTrialBalance As Boolean
    Public VFrmSavingsAbstruct As Boolean
    Public VFrmLoanAbstruct As Boolean
    Public VFrmDataBaseUtilities As Boolean
    Public VFrmGeneralSms As Boolean
    Public VFrmSavOutStanding As Boolean
    Public VFrmOnline As Boolean
    Public VfrmYearEnd As Boolean
    Public VfrmSalary As Boolean
    Public VfrmSalaryMaster As Boolean
    Public VFrmCashBook As Boolean
    Public VFrmSavingsClosed As Boolean
    Public VFrmSalaryFile As Boolean

    ''' <summary>
    ''' The blank lines only group the declarations; the flags behave the same whichever group they
    ''' sit in.
    ''' </summary>
    Public VfrmStationaryTrans As Boolean
    Public VfrmHotelReceipts As Boolean
    Public VfrmHotelIssue As Boolean
    Public VfrmTeleRecIss As Boolean
    Public VfrmTeleIssue As Boolean
    Public VFrmCouponSales As Boolean
    Public VFrmEc As Boolean
    Public VFrmEcReceipt As Boolean
    Public VFrmRetailerActivationToCustomer As Boolean
    Public VFrmCellActivationReport As Boolean
    Public VFrmMotherReport As Boolean
    Public VFrmTeleStockReport As Boolean
    Public VfrmStationaryISS As Boolean
    Public VfrmStationaryBranch As Boolean
    Public VFrmStationaryStockReport As Boolean
    Public VFrmAttendance As Boolean

    Public VFrmCAFReceived As Boolean
    Public VFrmCAFRejected As Boolean

    Public VFrmLoanSelfClosed As Boolean
    Public VFrmLoanRemainder As Boolean
    Public VFrmCashCounterReport As Boolean

    Public VfrmSuperMarketProduct As Boolean
    Public VfrmSuperMarketSubProduct As Boolean
    Public VFrmHomeReport As Boolean
    Public VFrmVendorProduct As Boolean
    Public VFrmVendorVisit As Boolean
    Public VFrmRateMaster As Boolean
    Public VFrmbulkRate As Boolean
    Public VFrmSuperMarketSales As Boolean
    Public VFrmSuperMarketConversion As Boolean
    Public VFrmSuperMarketPurchase As Boolean
    Public VFrmEcRechargeTran As Boolean
    Public VFrmSuperMarketOutStanding As Boolean
    Public VFrmCashCounterTransactions As Boolean
    Public VFrmDailyTransactionReport As Boolean
    Public VFrmSuperMarketFreeMaster As Boolean
    Public VFrmSuperMarketSalesReturn As Boolean

    Public VFrmCashChequeReciptsPayments As Boolean
    Public VFrmDepositBook As Boolean
    Public VFrmDepositInterestPaid As Boolean
    Public VFrmDepositMaturity As Boolean
    Public VFrmDepositScheme As Boolean

    Public VFrmOutStandingPayment As Boolean
    Public VFrmOutStandingMulty As Boolean
    Public VFrmDueDateReport As Boolean
    Public VFrmBarcode As Boolean
    Public VFrmLoanDetails As Boolean
    Public VFrmSuperReOrder As Boolean

    Public VFrmVehicleExpenses As Boolean
    Public VFrmDepositAbstruct As Boolean
    Public VFrmDepositclosed As Boolean
    Public VFrmDepositNamewiseReport As Boolean
    Public VFrmDepositOutstanding As Boolean

    Public VFrmGiftIssue As Boolean
    Public VFrmPacking As Boolean
    Public VFrmSuperStockReport As Boolean
    Public VFrmItemMaster As Boolean
    Public VFrmOpeningStock As Boolean
    Public VFrmToBeReport As Boolean
    Public VFrmSuperOrder As Boolean
    Public VFrmDataTransfer As Boolean

    Public VFrmVehicleMaster As Boolean
    Public VFrmVehicleRateMaster As Boolean
    Public VFrmDriverMaster As Boolean
    Public VFrmSuperDeliveryNote As Boolean
    Public VFrmRejectionIn As Boolean
    Public VFrmOrderDelivery As Boolean
    Public VFrmSuperSales As Boolean
    Public VFrmCollectionMaster As Boolean
    Public VFrmBankMaster As Boolean
    Public VFrmSize As Boolean
    Public VFrmSuperTran As Boolean
    Public VFrmTravelsSlip As Boolean
    Public VFrmTravelsOrder As Boolean
    Public VFrmTravelsBill As Boolean
    Public VFrmSuperMarketRateDisc As Boolean
    Public VFrmSavCollectionRemainder As Boolean
    Public VFrmDeleteReport As Boolean
    Public VFrmDeleteReportWOSales As Boolean
    Public VFrmInventoryReport As Boolean

    Public VDieselOilExpenses As Boolean
    Public VFrmDivision As Boolean
    Public VFrmBadDebtsReport As Boolean
    Public VFrmPackageTour As Boolean
    Public VFrmSuperCommission As Boolean
    Public VFrmCustomerPointsTran As Boolean

    Public VFrmDriverOutStanding As Boolean
    Public VFrmDriverPayment As Boolean
    Public VFrmTravelsOffer As Boolean
    Public VFrmMaintain As Boolean
    Public VFrmStoneRecIss As Boolean
    Public VFrmMetalSplit As Boolean
    Public VFrmWeightCashConversion As Boolean
    Public VFrmDOPRateMaster As Boolean


#End Region

    ''' <summary>
    ''' LicenseValidDays is a 64-bit count that starts at 0.
    ''' </summary>
    Public LicenseValidDays As Long
    Public UserName As String
    Public StrMenuName As String

#Region "COMMON MESSAGE BOX FUNCTION"
    ''' <summary>
    ''' REPORTFILTER, StockFilter and ReportOrder start as Nothing, so code that appends to them
    ''' gets an empty string the first time.
    ''' </summary>
    Public REPORTFILTER As String
    Public StockFilter As String
    Public ReportOrder As String
    ''' <summary>
    ''' Every name in this list is a String: in VB.NET an As clause at the end of a comma-separated
    ''' list applies to all names in it, so MsgInput, MsgStyle and the rest hold text, not numbers.
    ''' </summary>
    Public MsgInput, MsgReturn, MsgShow, MsgFocus, MsgMessage, MsgTitle, MsgStyle As String

#End Region

    ''' <summary>
    ''' Starts at 0 until assigned.
    ''' </summary>
    Public SeleProjectCode As Integer

    ''' <summary>
    ''' Only 1 and 2 have a meaning; the default 0 matches neither, so a test against 1 or 2 takes
    ''' neither branch until PrintFormat is set.
    ''' </summary>
    Public PrintFormat As Integer '' 1- for Dot Matrix 2-Inkjet

    ''' <summary>
    ''' More independent flags, each starting False.
    ''' </summary>
    Public VFrmBranchReceipts As Boolean
    Public VFrmBarcodeText As Boolean
    Public VFrmVehicleRemainder As Boolean
    Public VFrmTravelsOfferRemainder As Boolean
    Public VFrmSuperBranchIssue As Boolean
    Public VFrmLoanValuation As Boolean
    Public VStoneDiaTaged As Boolean
    Public VFrmTaskManager As Boolean
    Public VFrmTagedReport As Boolean
    Public VFrmWorkHours As Boolean
    Public VFrmTagedScan As Boolean
    Public VFrmLoanStatus As Boolean
    Public VFrmSavingsStatus As Boolean
    Public VFrmVehicleProfitLoss As Boolean
    Public VFrmTravelsMissingKM As Boolean
    Public VFrmSuperComboOffer As Boolean
    Public VFrmProductEnquiry As Boolean
    Public VFrmDeletedReport As Boolean
    Public VFrmChitCollectorReport As Boolean
    Public VFrmOrderReport As Boolean
    Public VFrmCustomerSalesVisitReport As Boolean
    Public VFrmRestaurantSubProduct As Boolean
    Public VFrmRestaurantSales As Boolean
    Public VFrmRateMasterSpecial As Boolean
    Public VFrmVendorScheme As Boolean
    Public VFrmDataTransfers As Boolean
    Public VFrmTravelsMonthlyBill As Boolean
    Public VFrmVendorSchemeAdjt As Boolean
    Public VCheckList As Boolean
    Public VFrmCentRate As Boolean
    Public VFrmSubDivisionRateMaster As Boolean
    Public VFrmLedger As Boolean
    Public VFrmPackingSet As Boolean
    Public VFrmPackingTran As Boolean
    Public VFrmSalesReport As Boolean
    Public VFrmGiftTran As Boolean
    Public VFrmInspectionReport As Boolean
    Public VFrmSuperMarketSalesReport As Boolean
    Public VFrmPartlySalesReport As Boolean
    Public VFrmPurchaseReport As Boolean
    Public VFrmDataPosting As Boolean
    Public VFrmDataReceive As Boolean
    Public VFrmCamaraInvoice As Boolean
    Public VFrmGiftCouponMaster As Boolean

    ''' <summary>
    ''' The three branch connection strings start as Nothing, like the other strings here.
    ''' </summary>
    Public BranchMainStr As String
    Public BranchTranStr As String
    Public BranchBackStr As String
    Public LedReturnSet As String

    ''' <summary>
    ''' Further independent flags, each starting False.
    ''' </summary>
    Public VFrmGiftCouponTran As Boolean
    Public VFrmCashCounterReportJewellery As Boolean
    Public VFrmSMS As Boolean
    Public VFrmSavFixedSchemeBonus As Boolean
    Public VFrmSavPartlyCloseReport As Boolean
    Public VFrmGiftMaster As Boolean
    Public VFrmGiftPurchase As Boolean
    Public VFrmGiftIssued As Boolean
    Public VFrmStockCounterReport As Boolean
    Public VFrmStockCategoryReport As Boolean
    Public VFrmBudjet As Boolean
    Public VAreaMaster As Boolean
    Public VFrmAgentPointsTrans As Boolean
    Public VFrmSavSchemeGroup As Boolean
    Public VFrmFinanceNewChit As Boolean
    Public VFrmFinanceTran As Boolean
    Public VFrmDrawReport As Boolean
    Public VFrmSalesAnalizeCustomer As Boolean
    Public VFinanceNameWiseReport As Boolean
    Public VFrmFinanceDrawDenomination As Boolean
    Public VFrmFinanceCollectorReport As Boolean
    Public VFrmSuperMarketGiftMaster As Boolean
    Public VFrmBilling As Boolean
    Public VFrmFinanceClosing As Boolean
    Public VFrmColour As Boolean
    Public VFrmMasterImport As Boolean
    Public VFrmAnnexure1 As Boolean
    Public VFrmAnnexure1A As Boolean
    Public VFrmAnnexure2 As Boolean
    Public VFrmFunctionMaster As Boolean
    Public VFrmCamphorPurchase As Boolean
    Public VFrmCamphorPurchaseReturn As Boolean
    Public VFrmCamphorSales As Boolean
    Public VFrmCamphorSalesManIssue As Boolean
    Public VFrmCamphorCaseSlipEntry As Boolean
    Public VFrmCamphorOutDoorSales As Boolean
    Public VFrmCamphorSalesMemo As Boolean
    Public VFrmLabMaster As Boolean
    Public VFrmYarnCountMaster As Boolean
    Public VFrmTwistYarnCountMaster As Boolean
    Public VFrmMillMaster As Boolean
    Public VFrmMetricMaster As Boolean
    Public VFrmCurrencyMaster As Boolean
    Public VFrmDesignTypeMaster As Boolean
    Public VFrmWashingTypeMaster As Boolean
    Public VFrmWindingYarnCountMaster As Boolean
    Public VFrmTariffNoMaster As Boolean
    Public VFrmSupplierMaster As Boolean
    Public VFrmTwistiingUnitMaster As Boolean
    Public VFrmOpeningFabricStock As Boolean
    Public VFrmDarnerMaster As Boolean
    Public VFrmMendingType As Boolean
    Public VFrmDyeingUnitMaster As Boolean
    Public VFrmWarperMaster As Boolean
    Public VFrmWeaverMaster As Boolean
    Public VFrmWashingUnitMaster As Boolean
    Public VFrmWinderMaster As Boolean
    Public VFrmWeaverWageDay As Boolean
    Public VFrmOpeningYarnStock As Boolean
    Public VFrmReelingUnitMaster As Boolean
    Public VFrmWindingIssue As Boolean
    Public VFrmWindingReceipts As Boolean
    Public VFrmReelingIssue As Boolean
    Public VFrmReelingReceipts As Boolean
    Public VFrmWindingIssueReport As Boolean
    Public VFrmWindingPendingReport As Boolean
    Public VFrmWindingReceiptReport As Boolean
    Public VFrmWindingStatusReport As Boolean
    Public VFrmReelingIssueReport As Boolean
    Public VFrmReelingPendingReport As Boolean
    Public VFrmReelingStatusReport As Boolean
    Public VFrmReelingReceiptReport As Boolean
    Public VFrmAccountHead As Boolean
    Public VFrmDesignBook As Boolean
    Public VFrmYarnStockReport As Boolean
    Public VFrmPurchaseRegister As Boolean
    Public VFrmSalesRegister As Boolean
    Public VFrmWashingIssue As Boolean
    Public VFrmWashingIssueReport As Boolean
    Public VFrmWashingPendingReport As Boolean
    Public VFrmWashingReceipt As Boolean
    Public VFrmWashingReceiptReport As Boolean
    Public VFrmWashingStatusReport As Boolean
    Public VFrmInvoiceProforma As Boolean
    Public VFrmChequeReciptsPayments As Boolean
    Public VFrmYarnPO As Boolean
    Public VFrmYarnPurchase As Boolean
    Public VFrmDyeingOrder As Boolean
    Public VFrmDyeingIssue As Boolean
    Public VFrmDyeingReceipt As Boolean
    Public VFrmDyeingBill As Boolean
    Public VFrmCylinderRemarks As Boolean
    Public VFrmGasDC As Boolean
    Public VFrmGasDeposit As Boolean
    Public VFrmGasInvoice As Boolean
    Public VFrmBulkDC As Boolean
    Public VFrmBulkInvoice As Boolean
    Public VFrmCylinderHistroy As Boolean
    Public VFrmJournalTallyMethod As Boolean
    Public VFrmRentalCharges As Boolean
    Public VFrmRepairCharges As Boolean
    Public VFrmFinalAc As Boolean
    Public VFrmMetal As Boolean
    Public VFrmKarat As Boolean
    Public VFrmStockType As Boolean
    Public VFrmStockGroup As Boolean
    Public VFrmProductGroup As Boolean
    Public VFrmProductSubGroup As Boolean
    Public VFrmStone As Boolean
    Public VFrmExChangerMaster As Boolean
    Public VFrmStockPendingDownLoad As Boolean
    Public VFrmStockOutWard As Boolean
    Public VFrmPendingMessages As Boolean
    Public VFrmPurSalesCompareReport As Boolean
    Public VFrmDesignation As Boolean
    Public VFrmDayAbstruct As Boolean
    Public VFrmGSTR1 As Boolean
    Public VFrmGSTR2 As Boolean
    Public VFrmGSTR3 As Boolean
    Public VFrmHSNSummary As Boolean
    Public VFrmTrialBalances As Boolean
    Public VFrmSalesReportsT As Boolean    'Rev Sales Report 
    Public VFrmSmithLedger As Boolean
    Public VFrmStockInWardReport As Boolean
    Public VFrmStockOutWardReport As Boolean
    Public VFrmAdvanceReceipt As Boolean
    Public VFrmGiftVoucherMaster As Boolean
    Public VFrmClosingStockValidation As Boolean
    Public VFrmOrderAdvance As Boolean
    Public VFrmDrawDenomination As Boolean
    Public VFrmSavingsOnlineAccept As Boolean
    Public VFrmSavCustomerLedger As Boolean
    Public VFrmKYC As Boolean
    Public VFrmDeliveryChallan As Boolean

    ''' <summary>
    ''' WS_CHILD Or WS_VISIBLE gives &amp;H50000000, the style for a capture window that lives
    ''' inside its parent and is shown straight away.
    ''' </summary>
    Public Const WS_CHILD As Integer = &H40000000
    Public Const WS_VISIBLE As Integer = &H10000000
    Public Const WM_USER As Integer = &H400
    ''' <summary>
    ''' WM_CAP_START and WM_USER are both &amp;H400, so offsets from either fall in the same range:
    ''' WM_CAP_DRIVER_CONNECT is &amp;H400 + 10 = &amp;H40A (1034) and WM_CAP_SET_PREVIEW is
    ''' &amp;H400 + 50 = &amp;H432 (1074).
    ''' </summary>
    Public Const WM_CAP_START As Integer = &H400
    ''' <summary>
    ''' For WM_CAP_DRIVER_CONNECT the wParam is the capture driver's index, so 0 selects the first
    ''' installed driver; the driver must be connected before preview or save messages have any
    ''' effect.
    ''' </summary>
    Public Const WM_CAP_DRIVER_CONNECT As Integer = (WM_CAP_START + 10)
    Public Const WM_CAP_DRIVER_DISCONNECT As Integer = (WM_CAP_START + 11)
    ''' <summary>
    ''' WM_CAP_SET_PREVIEW takes 1 in wParam to start preview and 0 to stop it;
    ''' WM_CAP_SET_PREVIEWRATE takes the frame interval in milliseconds in wParam, so 66 gives about
    ''' 15 frames a second.
    ''' </summary>
    Public Const WM_CAP_SET_PREVIEW As Integer = (WM_USER + 50)
    Public Const WM_CAP_SET_PREVIEWRATE As Integer = (WM_USER + 52)
    Public Const WM_CAP_DLG_VIDEOFORMAT As Integer = (WM_USER + 41)
    ''' <summary>
    ''' WM_CAP_FILE_SAVEDIB works out to &amp;H400 + 25 = &amp;H419 (1049).
    ''' </summary>
    Public Const WM_CAP_FILE_SAVEDIB As Integer = (WM_CAP_START + 25)
    ''' <summary>
    ''' The A alias is the ANSI entry point, so lpszWindowName is marshaled as an ANSI string. The
    ''' call returns the new window's handle, or 0 on failure, and that handle is the hWnd later
    ''' passed to SendMessage.
    ''' </summary>
    Public Declare Function capCreateCaptureWindow Lib "avicap32.dll" Alias "capCreateCaptureWindowA" (ByVal lpszWindowName As String, ByVal dwStyle As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hwndParent As Integer, ByVal nID As Integer) As Integer
    ''' <summary>
    ''' Because lParam is ByRef, the address of the Integer variable is passed rather than its
    ''' value, so a variable, not a constant, must be supplied. wParam carries a plain value such as
    ''' a driver index or 1/0.
    ''' </summary>
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Integer) As Integer
#Region "For Common Usage Variable"
    ''' <summary>
    ''' FormCode and HoursTime are 64-bit Long values that start at 0.
    ''' </summary>
    Public FormCode As Long, HoursTime As Long     '' Print Format Headding Varibale
    Public RecordCount As Long
    Public BckTime As Long
    ''' <summary>
    ''' Dim at module level makes li private to this module, like r below; both keep their values
    ''' between calls instead of resetting.
    ''' </summary>
    Dim li As Double = 0
    Private r As Integer = 0
    Public ViewCode As Long     '' Print Format Defining Varibale
    ''' <summary>
    ''' An unassigned Date here equals Date.MinValue, which lies below the lowest value SQL Server's
    ''' datetime type accepts, so sending it unset to a datetime parameter fails.
    ''' </summary>
    Public chkdate As Date
    Public FindResult As String
    Public FindStr As String ''''For Find Record
    ''' <summary>
    ''' VisibleCon is private to this module and, like the public connections, has no connection
    ''' string until one is assigned.
    ''' </summary>
    Private VisibleCon As New SqlConnection
    Public FrDate As Date
    ''' <summary>
    ''' FrDate, ToDate and ServerDate start at Date.MinValue; a range check such as FrDate &lt;=
    ''' ToDate is True while both are unset.
    ''' </summary>
    Public ToDate As Date, ServerDate As Date
    ''' <summary>
    ''' E1 stands for the Enter key when a handler is called directly. SKClick is Nothing until
    ''' assigned.
    ''' </summary>
    Public E1 As EventArgs = New KeyEventArgs(Keys.Enter)
    ''' <summary>
    ''' E1 above is one shared KeyEventArgs, so a handler that sets its Handled or SuppressKeyPress
    ''' leaves that value set for every later direct call. SKClick is typed EventArgs and can hold
    ''' any argument object, so a handler should check its type before casting it.
    ''' </summary>
    Public SKClick As EventArgs
#End Region

End Module
