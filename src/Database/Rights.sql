-- The rights of the first user (Oper_Code 1). load.sh runs this script on the MAIN database
-- after Rows.sql. MenuVisible hides every menu item whose Tag (the item's name) has no
-- SecurityMast row with visible='Y' for the signed-in user; here every item of MainForm's
-- menu is visible, active and open to the first user. A row is added only when it is missing.

-- The login sends the password as the approval screens send operpass: in upper case, each
-- character shifted (digits by 186, others by 138). The first user's password admin is kept
-- in that form.
update Operator set operpass=N'ËÎ×ÓØ' where Oper_Code=1 and operpass='admin'
GO

if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuTransaction')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuTransaction',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSales')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSales',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuEstimate')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuEstimate',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCashSales')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCashSales',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuDeliveryChallan')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuDeliveryChallan',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOtherIssue')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOtherIssue',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuDeleteEstimate')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuDeleteEstimate',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem1')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem1',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuApprovalIssue')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuApprovalIssue',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuApprovalReceipt')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuApprovalReceipt',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuComplementory')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuComplementory',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuComplementoryIssue')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuComplementoryIssue',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuComplementoryReceipt')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuComplementoryReceipt',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuComplementoryReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuComplementoryReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem2')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem2',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuPurchase')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuPurchase',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOrnamentMetalEntry')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOrnamentMetalEntry',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuPurchaseOrder')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuPurchaseOrder',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem3')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem3',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOldItem')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOldItem',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuMelting')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuMelting',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuTesting')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuTesting',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSeperating')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSeperating',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuAssembling')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuAssembling',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuExchanging')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuExchanging',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuWornOutInWard')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuWornOutInWard',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem4')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem4',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCashReceiptsPayments')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCashReceiptsPayments',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuBankReceiptsPayments')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuBankReceiptsPayments',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuJournal')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuJournal',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuJournalAccounts')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuJournalAccounts',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuGSTJournal')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuGSTJournal',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuContra')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuContra',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCashTransfer')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCashTransfer',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCashDenomination')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCashDenomination',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuAdvance')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuAdvance',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCreditNote')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCreditNote',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuDebitNote')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuDebitNote',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem5')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem5',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOutstandingGeneral')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOutstandingGeneral',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOutstandingPayment')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOutstandingPayment',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOutStandingTransferIssue')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOutStandingTransferIssue',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOutStandingTransferReceived')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOutStandingTransferReceived',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOutStandingInternalTransfer')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOutStandingInternalTransfer',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem57')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem57',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem185')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem185',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuInventory')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuInventory',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuLotCreation')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuLotCreation',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuBarcodeGeneration')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuBarcodeGeneration',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuLotClosing')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuLotClosing',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuBarcodeSplit')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuBarcodeSplit',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuBarcodeInternalTransfer')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuBarcodeInternalTransfer',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuTagPurchaseCost')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuTagPurchaseCost',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuStockUpDate')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuStockUpDate',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuRackPrint')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuRackPrint',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuStockCheck')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuStockCheck',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOpeningStock')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOpeningStock',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem6')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem6',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuBranchIssue')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuBranchIssue',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuBranchReceipt')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuBranchReceipt',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuBranchMark')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuBranchMark',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem7')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem7',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSmithIssueBalanceReceipt')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSmithIssueBalanceReceipt',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSmithReceipt')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSmithReceipt',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSmithReturn')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSmithReturn',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSmithBalanceConversion')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSmithBalanceConversion',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSmithJournal')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSmithJournal',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOpeningStockSmith')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOpeningStockSmith',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem58')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem58',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOrder')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOrder',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOrderEstimate')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOrderEstimate',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOrderBooking')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOrderBooking',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOrderAdvance')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOrderAdvance',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOrderIssue')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOrderIssue',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOrderReceipt')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOrderReceipt',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOrderDelivery')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOrderDelivery',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem8')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem8',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOrderReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOrderReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOrderReportAll')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOrderReportAll',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOrderReportWODelivered')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOrderReportWODelivered',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOrderBookingReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOrderBookingReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOrderDeliveredReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOrderDeliveredReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem93')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem93',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuRepair')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuRepair',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuRepairEstimate')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuRepairEstimate',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuRepairBooking')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuRepairBooking',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuRepairIssue')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuRepairIssue',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuRepairReIssue')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuRepairReIssue',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuRepairReceipt')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuRepairReceipt',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuRepairDelivery')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuRepairDelivery',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuShopRepair')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuShopRepair',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuShopRepairIssue')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuShopRepairIssue',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuShopRepairReceipt')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuShopRepairReceipt',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem9')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem9',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuRepairReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuRepairReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuRepairReportAll')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuRepairReportAll',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuRepairReportWODelivered')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuRepairReportWODelivered',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuRepairSmithReceiptReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuRepairSmithReceiptReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem94')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem94',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSavingsTran')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSavingsTran',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSavings')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSavings',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuNewSavings')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuNewSavings',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSavingsTransaction')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSavingsTransaction',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSavTransactionEdit')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSavTransactionEdit',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSavingsDailyTransaction')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSavingsDailyTransaction',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSavingsOnlineAccept')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSavingsOnlineAccept',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSavingsClosing')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSavingsClosing',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuEstSavClosing')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuEstSavClosing',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuDrawDenomination')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuDrawDenomination',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem10')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem10',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuGiftIssues')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuGiftIssues',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuGiftIssueNew')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuGiftIssueNew',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuScheme')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuScheme',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuFixedSchemeBonusMaster')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuFixedSchemeBonusMaster',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuGiftFixMaster')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuGiftFixMaster',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem11')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem11',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='mnuSavingsReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('mnuSavingsReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSavingsClosed')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSavingsClosed',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuAbstructReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuAbstructReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSavingsCustomerLedger')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSavingsCustomerLedger',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSavingsNameWiseReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSavingsNameWiseReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSavingsPendingDueReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSavingsPendingDueReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSavingsPendingGiftIssue')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSavingsPendingGiftIssue',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSavingsPurchaseWeightReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSavingsPurchaseWeightReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuChitCollectorIDReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuChitCollectorIDReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem123')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem123',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCustomer')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCustomer',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCustomerDetailsMaster')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCustomerDetailsMaster',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuKYCForm')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuKYCForm',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCustomerIDProof')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCustomerIDProof',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuPersonalDetails')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuPersonalDetails',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCustomerFollowUp')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCustomerFollowUp',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuWalkInRegister')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuWalkInRegister',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuNonConversation')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuNonConversation',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuPointsTransaction')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuPointsTransaction',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuGeneralSMS')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuGeneralSMS',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem152')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem152',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSalesReports')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSalesReports',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSalesReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSalesReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSalesReportss')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSalesReportss',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSalesReportsNew')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSalesReportsNew',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSalesSummary')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSalesSummary',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSalesByTimeSummary')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSalesByTimeSummary',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSalesSectionWise')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSalesSectionWise',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSalesSectionWiseSummary')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSalesSectionWiseSummary',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSalesReportMonthWise')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSalesReportMonthWise',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSalesReportSalesManDivision')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSalesReportSalesManDivision',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSalesReportWeightRangeWise')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSalesReportWeightRangeWise',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSalesReportWithStock')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSalesReportWithStock',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSalesGPReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSalesGPReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSalesPurchasePL')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSalesPurchasePL',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSalesReturnDetails')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSalesReturnDetails',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuPartlySalesReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuPartlySalesReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuDiscountReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuDiscountReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuDeletedReportS')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuDeletedReportS',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSpecialReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSpecialReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuHomeMinusReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuHomeMinusReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuApprovalReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuApprovalReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuEstimateReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuEstimateReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOtherIssueReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOtherIssueReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuGiftCouponReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuGiftCouponReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuPurchaseReports')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuPurchaseReports',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuPurchaseDetails')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuPurchaseDetails',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOrnamentMetalEntryReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOrnamentMetalEntryReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCategoryWisePurchaseReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCategoryWisePurchaseReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuPurSalCompareReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuPurSalCompareReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuPurchasePlusMinus')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuPurchasePlusMinus',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuInventoryReports')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuInventoryReports',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuStockSummary')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuStockSummary',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSectionWiseStockSummary')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSectionWiseStockSummary',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSectionWiseStockQtySummary')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSectionWiseStockQtySummary',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuStockDetail')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuStockDetail',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuStockStatement')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuStockStatement',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuStockCategoryReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuStockCategoryReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuTagReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuTagReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuBarcodeHistroy')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuBarcodeHistroy',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuStockPlusReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuStockPlusReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuStockMinusReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuStockMinusReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuStockInWardReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuStockInWardReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuStockOutWardReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuStockOutWardReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuLotCompareReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuLotCompareReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuROL')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuROL',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCheckList')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCheckList',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCustomerReports')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCustomerReports',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCustomerSummary')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCustomerSummary',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCustomerDetail')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCustomerDetail',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCustomerTransaction')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCustomerTransaction',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCustomerTurnOverSummary')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCustomerTurnOverSummary',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCustomerTurnOverDetail')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCustomerTurnOverDetail',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCustomerVisitReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCustomerVisitReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCustomerFollowUps')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCustomerFollowUps',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuAgeWiseReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuAgeWiseReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuWedBirthReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuWedBirthReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuAddress')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuAddress',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuNameWise')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuNameWise',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSofWise')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSofWise',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCofWise')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCofWise',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuDoorNoWise')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuDoorNoWise',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuAddress1Wise')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuAddress1Wise',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuAddress2Wise')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuAddress2Wise',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuAddress3Wise')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuAddress3Wise',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuAreaWise')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuAreaWise',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCityWise')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCityWise',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuPhoneNoWise')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuPhoneNoWise',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCellNoWise')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCellNoWise',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuBirthDateWise')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuBirthDateWise',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuWeddingDateWise')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuWeddingDateWise',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCategoryWise')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCategoryWise',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOccupationWise')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOccupationWise',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuBloodGroupWise')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuBloodGroupWise',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuReligionWise')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuReligionWise',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuStaffReports')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuStaffReports',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuStaffSummary')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuStaffSummary',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuStaffDetail')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuStaffDetail',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuStaffTransaction')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuStaffTransaction',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuStaffTurnOverSummary')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuStaffTurnOverSummary',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuStaffTurnOverDetail')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuStaffTurnOverDetail',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuGSTReports')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuGSTReports',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuGSTR1')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuGSTR1',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuGSTR2')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuGSTR2',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuGSTR3')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuGSTR3',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuHSNSummary')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuHSNSummary',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSalesTaxWise')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSalesTaxWise',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem13')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem13',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuDayBook')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuDayBook',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuLedgerReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuLedgerReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuAccountsReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuAccountsReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCashCounterSummary')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCashCounterSummary',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCashCounterDetail')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCashCounterDetail',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuDayAbstruct')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuDayAbstruct',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuReceiptReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuReceiptReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuPaymentReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuPaymentReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCardCollectionReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCardCollectionReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOutStandingReports')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOutStandingReports',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOutStandingReceipts')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOutStandingReceipts',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuToBeReceipts')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuToBeReceipts',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuToBeReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuToBeReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuDailyTransaction')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuDailyTransaction',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem14')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem14',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuTrialBalanceNormal')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuTrialBalanceNormal',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuTrialBalanceGroup')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuTrialBalanceGroup',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuFinalAccount')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuFinalAccount',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem15')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem15',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSmithSummary')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSmithSummary',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSmithDetail')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSmithDetail',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSmithLedger')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSmithLedger',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSmithReceiptBalanceReceipt')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSmithReceiptBalanceReceipt',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuMeltingReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuMeltingReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOldItemSummary')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOldItemSummary',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOldItemDetail')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOldItemDetail',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem16')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem16',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuMainReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuMainReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuDashBoard')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuDashBoard',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuTreeViewReports')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuTreeViewReports',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuMarketRateHistory')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuMarketRateHistory',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem153')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem153',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuGeneralMaster')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuGeneralMaster',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuInventoryMaster')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuInventoryMaster',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuMetal')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuMetal',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuKarat')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuKarat',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuStockType')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuStockType',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuStockGroup')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuStockGroup',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuProductGroup')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuProductGroup',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuProductSubGroup')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuProductSubGroup',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuProduct')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuProduct',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuListOfInventory')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuListOfInventory',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSize')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSize',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuProductSize')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuProductSize',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuDiamondStoneRateMaster')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuDiamondStoneRateMaster',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuStockTypeSetting')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuStockTypeSetting',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuTagType')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuTagType',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuStyleMaster')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuStyleMaster',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCounter')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCounter',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuTax')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuTax',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCustomerMaster')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCustomerMaster',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuVendorMaster')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuVendorMaster',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSmith')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSmith',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuLedger')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuLedger',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuLab')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuLab',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuExchanger')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuExchanger',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuAgentMaster')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuAgentMaster',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuLineMaster')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuLineMaster',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCreditCard')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCreditCard',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCashCounter')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCashCounter',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuBranch')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuBranch',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuDepartment')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuDepartment',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuDesignation')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuDesignation',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOperatorStaff')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOperatorStaff',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSectionIncentiveMaster')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSectionIncentiveMaster',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuIncentiveMaster')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuIncentiveMaster',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem17')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem17',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuMarketRateSettings')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuMarketRateSettings',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuWastageMaster')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuWastageMaster',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuWastageMasterMinMax')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuWastageMasterMinMax',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSmithWastage')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSmithWastage',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuDiscountMaster')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuDiscountMaster',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuGiftCouponMaster')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuGiftCouponMaster',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuGiftVoucherMaster')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuGiftVoucherMaster',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuRange')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuRange',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem18')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem18',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuAddressMaster')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuAddressMaster',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuArea')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuArea',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCity')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCity',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuCategory')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuCategory',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOccupation')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOccupation',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuReligion')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuReligion',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuBloodGroup')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuBloodGroup',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuMember')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuMember',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem19')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem19',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSettings')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSettings',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuUserAuthorization')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuUserAuthorization',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuUserMenu')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuUserMenu',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem154')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem154',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuTools')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuTools',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuChangeCurrentDate')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuChangeCurrentDate',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuFinancialYear')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuFinancialYear',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuTempNodeId')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuTempNodeId',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuConversion')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuConversion',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem22')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem22',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuBackUp')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuBackUp',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuClear')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuClear',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuSetup')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuSetup',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuDatabaseTransfer')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuDatabaseTransfer',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuImportMasters')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuImportMasters',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuImportTransactions')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuImportTransactions',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuDeleteTransactions')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuDeleteTransactions',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuInOutTransactions')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuInOutTransactions',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem24')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem24',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuAuthentication')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuAuthentication',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOperatorLogRelease')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOperatorLogRelease',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuLogReport')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuLogReport',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuRelease')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuRelease',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOfflineUpDate')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOfflineUpDate',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuOnlineUpDate')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuOnlineUpDate',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem56')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem56',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuLogin')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuLogin',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MenuItem183')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MenuItem183',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuWindows')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuWindows',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='MnuEXIT')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('MnuEXIT',1,'Y','Y','Y')
GO

-- The rights the code checks through SKAccess beside the menu items, all given to the first
-- user: among them the transaction types the sales bill offers (SK25 to SK36: SALES, PURCHASE,
-- SALES RETURN, ...), savings closing (SK7) and its cash payment (SAVCASHPAID).
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='SK25')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('SK25',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='SK26')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('SK26',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='SK27')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('SK27',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='SK2')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('SK2',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='SK6')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('SK6',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='SK7')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('SK7',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='SK8')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('SK8',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='SK13')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('SK13',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='SK16')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('SK16',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='SK17')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('SK17',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='SK20')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('SK20',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='SK24')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('SK24',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='SK28')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('SK28',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='SK29')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('SK29',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='SK30')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('SK30',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='SK31')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('SK31',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='SK32')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('SK32',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='SK33')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('SK33',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='SK34')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('SK34',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='SK35')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('SK35',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='SK36')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('SK36',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='REPHUIDSHOW')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('REPHUIDSHOW',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='SALESREPTOTAL')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('SALESREPTOTAL',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='SAVCASHPAID')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('SAVCASHPAID',1,'Y','Y','Y')
GO
if not exists (select * from SecurityMast where Oper_Code=1 and controlcode='SAVTRANCOLLTYPE')
insert into SecurityMast (controlcode,Oper_Code,active,Access,visible) values ('SAVTRANCOLLTYPE',1,'Y','Y','Y')
GO

-- The main window: the Add, Edit, Delete and View counts (SKAllowCnt) that the menu
-- handlers hand their screens; a screen refuses to add, edit, delete or view with a count of 0.
update SecurityMast set AddCnt=1,EditCnt=1,DeleteCnt=1,ViewCnt=1 where Oper_Code=1 and AddCnt is null
 and controlcode in ('MnuSales','MnuSmithReceipt','MnuSmithIssueBalanceReceipt','MnuBarcodeGeneration','MnuBarcodeSplit','MnuBarcodeInternalTransfer','MnuTagPurchaseCost')
GO
