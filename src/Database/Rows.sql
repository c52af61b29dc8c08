-- The rows a new installation starts with. load.sh runs this script on the MAIN database
-- after Main.sql and Tran.sql, with $(COMPCODE), $(TRANDB), $(YEARCODE), $(FRDATE) and
-- $(NODEID) taken from the program's settings. A row is added only when it is missing.
-- The rights rows (SecurityMast, ButViews) are written by the start, not here.

-- Code is used as a one-row table (select getdate() ... from .dbo.Code); its columns are the
-- next-number counters for customers, KYC and subproducts.
if not exists (select * from Code)
insert into Code (cuscode,KYCNo,SubCode) values (0,0,0)
GO

-- The branch of this company code: MainForm.Load reads its name by compcode, and the screens
-- list the active branches and take DEFAULTBRANCHCODE as theirs.
if not exists (select * from Branch where compcode='$(COMPCODE)')
insert into Branch (BranchCode,Branch,compcode,active,BranchOrder) values (1,'MAIN BRANCH','$(COMPCODE)','Y',1)
GO

if not exists (select * from PARAMCONTROL where ParamCode='DEFAULTBRANCHCODE')
insert into PARAMCONTROL (ParamCode,ParamLong) values ('DEFAULTBRANCHCODE',1)
-- IGICHARGESSUBCODE: the tagging screens read it as a number on load; 0 = no IGI charge sub-product.
if not exists (select * from PARAMCONTROL where ParamCode='IGICHARGESSUBCODE')
insert into PARAMCONTROL (ParamCode,ParamLong) values ('IGICHARGESSUBCODE',0)
-- SAVINGSAMTRESTRICTVALUE: the savings instalment reads it as a number; 0 = no restriction.
if not exists (select * from PARAMCONTROL where ParamCode='SAVINGSAMTRESTRICTVALUE')
insert into PARAMCONTROL (ParamCode,ParamDouble) values ('SAVINGSAMTRESTRICTVALUE',0)
GO

-- The first user. The login asks only for the password: admin.
if not exists (select * from Operator where Oper_Code=1)
insert into Operator (Oper_Code,OperName,Oper_ShName,operpass,AUser,OperLevel,active) values (1,'ADMIN','ADMIN','admin','Y','Y','Y')
GO

-- Masters the screens fill their lists from and that no screen of the program adds to.
if not exists (select * from Metal)
insert into Metal (MetalCode,MetalName,Metal_Code,MetalOrder,Active) values ('G','GOLD',1,1,'Y')
GO
if not exists (select * from Metal where MetalCode='S')
insert into Metal (MetalCode,MetalName,Metal_Code,MetalOrder,Active) values ('S','SILVER',2,2,'Y')
GO

if not exists (select * from Category)
insert into Category (CategoryCode,CategoryName,Category,Tax,PTax,Active) values ('G','GOLD ORNAMENTS','GOLD ORNAMENTS',3,3,'Y')
GO
if not exists (select * from Category where CategoryCode='S')
insert into Category (CategoryCode,CategoryName,Category,Tax,PTax,Active) values ('S','SILVER ORNAMENTS','SILVER ORNAMENTS',3,3,'Y')
GO

-- The screens look up this workstation's cash counter by Node_ID (the last four characters of
-- the SKID environment variable) and close when there is none.
if not exists (select * from CashCounter where node_id='$(NODEID)')
insert into CashCounter (CashCounterCode,CashCounterName,Cashcounter,node_id,BranchCode,Active) values ('C1','COUNTER 1','COUNTER 1','$(NODEID)',1,'Y')
GO

if not exists (select * from PROJECT where ProjectCode=1)
insert into PROJECT (ProjectCode,ProjectName,Active) values (1,'GENERAL','Y')
GO
if not exists (select * from PROJECT where ProjectCode=4)
insert into PROJECT (ProjectCode,ProjectName,Active) values (4,'JEWELLERY','Y')
GO

-- The year's control row: not locked, every counter at zero. Saves wait for Lok<>'Y', then
-- take the next numbers from it; YearControl goes into the bill numbers.
if not exists (select * from $(TRANDB).dbo.BControl)
insert into $(TRANDB).dbo.BControl (Lok,YearControl,RefNo,LotNo,EstNo,SuspRecNo,SuspIssNo,SuspRetNo,SuspVendorRecNo,MeltingNo,
 OutStandIssueNo,OutStandReceiptNo,OutStandTransferIssueNo,OutStandTransferReceiptNo,RepairDeliveryEstNo,OrderDeliveryEstNo,
 SOrdIssNO,SOrdRecNo,SRepIssNO,SRepRecNo,DPurIssNo,DPurIssAPNo,DPurIssBRNo,DPurIssOTNo,DPurIssPUNo,DPurIssRENo,DPurIssSANo,
 DPurRecNo,DPurRecAPNo,DPurRecBRNo,DPurRecOTNo,DPurRecPRNo,DPurRecPUNo,DPurRecRENo,DPurRecSANo,DPurRetNo,GiftIssueNo,PoNo,
 SeperateNo,TranNo,BranchIssueNo,CreditorJournalNo,InternalStkIssNo,otherissueno,ReOrderNo,SalesNo,ExchangingNo,AssemblyNo,AdvanceNo,AdvanceRetNo)
values ('N','$(YEARCODE)',0,0,0,0,0,0,0,0,
 0,0,0,0,0,0,
 0,0,0,0,0,0,0,0,0,0,0,
 0,0,0,0,0,0,0,0,0,0,0,
 0,0,0,0,0,0,0,0,0,0,0,0)
GO

-- The business day the screens date their entries with (the latest CurDate per project):
-- the first day of the financial year.
if not exists (select * from $(TRANDB).dbo.DateSession where ProjectCode=4)
insert into $(TRANDB).dbo.DateSession (ProjectCode,CurDate) values (4,'$(FRDATE)')
GO
if not exists (select * from $(TRANDB).dbo.DateSession where ProjectCode=1)
insert into $(TRANDB).dbo.DateSession (ProjectCode,CurDate) values (1,'$(FRDATE)')
GO

-- The company's branch is served by this server; the savings closing
-- connects to the server its account's branch names.
update Branch set ServerName='$(SERVER)' where compcode='$(COMPCODE)' and isnull(ServerName,'')=''
GO

-- The passwords that the screens ask for before a guarded step (delete, edit, previous date,
-- year end, ...). A screen compares the word typed, case and outer spaces aside, with its
-- setting here; the settings screen (FrmParamControl) changes them.
if not exists (select * from PARAMCONTROL where ParamCode='SUPERVISORPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('SUPERVISORPASSWORD','VRUS2021')
if not exists (select * from PARAMCONTROL where ParamCode='SUPERVISORPASSWORD2')
insert into PARAMCONTROL (ParamCode,ParamText) values ('SUPERVISORPASSWORD2','SHAS*')
if not exists (select * from PARAMCONTROL where ParamCode='SUPERVISORPASSWORD3')
insert into PARAMCONTROL (ParamCode,ParamText) values ('SUPERVISORPASSWORD3','SVMJ')
if not exists (select * from PARAMCONTROL where ParamCode='SUPERVISORPASSWORD4')
insert into PARAMCONTROL (ParamCode,ParamText) values ('SUPERVISORPASSWORD4','1*2*3*')
if not exists (select * from PARAMCONTROL where ParamCode='EDITPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('EDITPASSWORD','123*')
if not exists (select * from PARAMCONTROL where ParamCode='PREVDATEPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('PREVDATEPASSWORD','HONEW')
if not exists (select * from PARAMCONTROL where ParamCode='PREVDATEDELETEPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('PREVDATEDELETEPASSWORD','<PREVIOUS_DATE_PASSWORD>')
if not exists (select * from PARAMCONTROL where ParamCode='YEARENDPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('YEARENDPASSWORD','SKYEAR')
if not exists (select * from PARAMCONTROL where ParamCode='SPECIALRATEPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('SPECIALRATEPASSWORD','SPL')
if not exists (select * from PARAMCONTROL where ParamCode='AUTHORISEPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('AUTHORISEPASSWORD','CHANGE_ME')
if not exists (select * from PARAMCONTROL where ParamCode='DUPLICATEPRINTPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('DUPLICATEPRINTPASSWORD','YOUR_PASSWORD')
if not exists (select * from PARAMCONTROL where ParamCode='OVERRIDEPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('OVERRIDEPASSWORD','PASSWORD_PLACEHOLDER')
GO

-- The passwords of the outstandings, the transaction delete, the daily report, the staff
-- turnover summary and the main window's release menu.
if not exists (select * from PARAMCONTROL where ParamCode='BULKDELETEPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('BULKDELETEPASSWORD','SKF3DEL')
if not exists (select * from PARAMCONTROL where ParamCode='RENUMBERPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('RENUMBERPASSWORD','SKF11RES')
if not exists (select * from PARAMCONTROL where ParamCode='TRANSFERAMOUNTEDITPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('TRANSFERAMOUNTEDITPASSWORD','<EDIT-PASSWORD>')
if not exists (select * from PARAMCONTROL where ParamCode='OUTSTANDINGEDITPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('OUTSTANDINGEDITPASSWORD','<EDIT_PASSWORD>')
if not exists (select * from PARAMCONTROL where ParamCode='OUTSTANDINGAMOUNTEDITPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('OUTSTANDINGAMOUNTEDITPASSWORD','<AMOUNT_EDIT_PASSWORD>')
if not exists (select * from PARAMCONTROL where ParamCode='OUTSTANDINGDELETEEDITPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('OUTSTANDINGDELETEEDITPASSWORD','<DELETE_EDIT_PASSWORD>')
if not exists (select * from PARAMCONTROL where ParamCode='OUTSTANDINGPREVDATEDELETEPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('OUTSTANDINGPREVDATEDELETEPASSWORD','<PREVIOUS_DATE_DELETE_PASSWORD>')
if not exists (select * from PARAMCONTROL where ParamCode='TURNOVERSALESRETURNPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('TURNOVERSALESRETURNPASSWORD','SRRSR')
if not exists (select * from PARAMCONTROL where ParamCode='RELEASEPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('RELEASEPASSWORD','UPDR')
if not exists (select * from PARAMCONTROL where ParamCode='RELEASEPASSWORD2')
insert into PARAMCONTROL (ParamCode,ParamText) values ('RELEASEPASSWORD2','SMVR2021')
GO

-- The passwords of the savings screens (new account, transaction, closing).
if not exists (select * from PARAMCONTROL where ParamCode='CUSTOMERPWDRESETPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('CUSTOMERPWDRESETPASSWORD','NEWBRANCH1382')
if not exists (select * from PARAMCONTROL where ParamCode='SAVTMPINSTALMENTPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('SAVTMPINSTALMENTPASSWORD','CONSAV')
if not exists (select * from PARAMCONTROL where ParamCode='SAVPREVYEAREDITPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('SAVPREVYEAREDITPASSWORD','EDITPRE')
if not exists (select * from PARAMCONTROL where ParamCode='SAVEDITPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('SAVEDITPASSWORD','EDITS')
if not exists (select * from PARAMCONTROL where ParamCode='SAVDELETEPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('SAVDELETEPASSWORD','SKDEL')
if not exists (select * from PARAMCONTROL where ParamCode='SAVCLOSEADJUSTPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('SAVCLOSEADJUSTPASSWORD','<PASSWORD>')
if not exists (select * from PARAMCONTROL where ParamCode='SAVBONUSPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('SAVBONUSPASSWORD','YOUR_SUPERVISOR_PASSWORD_A')
if not exists (select * from PARAMCONTROL where ParamCode='SAVBONUSPASSWORD2')
insert into PARAMCONTROL (ParamCode,ParamText) values ('SAVBONUSPASSWORD2','YOUR_SUPERVISOR_PASSWORD_B')
GO

-- The user and password of the remote chit database that the savings transaction's cell
-- database export writes to.
if not exists (select * from PARAMCONTROL where ParamCode='SAVCELLDBUSER')
insert into PARAMCONTROL (ParamCode,ParamText) values ('SAVCELLDBUSER','Solrera_chit')
if not exists (select * from PARAMCONTROL where ParamCode='SAVCELLDBPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('SAVCELLDBPASSWORD','CHIT_DB_PASSWORD')
GO

-- The passwords of goldsmith issue and receipt, repairs, purchases and melting.
if not exists (select * from PARAMCONTROL where ParamCode='MELTINGUPDATEPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('MELTINGUPDATEPASSWORD','SP')
if not exists (select * from PARAMCONTROL where ParamCode='REPAIRDELETEPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('REPAIRDELETEPASSWORD','DELETE_PASSWORD')
if not exists (select * from PARAMCONTROL where ParamCode='REPAIRBOOKINGPREVDATEPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('REPAIRBOOKINGPREVDATEPASSWORD','PREVIOUS_DATE_PASSWORD')
if not exists (select * from PARAMCONTROL where ParamCode='REPAIRDELIVERYPREVDATEPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('REPAIRDELIVERYPREVDATEPASSWORD','PREVDATE_DELETE_PASSWORD')
if not exists (select * from PARAMCONTROL where ParamCode='REPAIRSMITHISSUEPREVDATEPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('REPAIRSMITHISSUEPREVDATEPASSWORD','PREVDATE_PASSWORD')
if not exists (select * from PARAMCONTROL where ParamCode='SMITHISSUEPREVDATEPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('SMITHISSUEPREVDATEPASSWORD','SRRSH')
if not exists (select * from PARAMCONTROL where ParamCode='MELTINGYEARENDPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('MELTINGYEARENDPASSWORD','YEAR_END_PASSWORD')
if not exists (select * from PARAMCONTROL where ParamCode='SMITHBALANCEYEARENDPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('SMITHBALANCEYEARENDPASSWORD','<YEAR_END_PASSWORD>')
GO

-- The passwords of sales, estimates and orders.
if not exists (select * from PARAMCONTROL where ParamCode='ESTIMATERATEMETHODPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('ESTIMATERATEMETHODPASSWORD','<PASSWORD_1>')
if not exists (select * from PARAMCONTROL where ParamCode='ESTIMATERATEMETHODPASSWORD2')
insert into PARAMCONTROL (ParamCode,ParamText) values ('ESTIMATERATEMETHODPASSWORD2','<PASSWORD_2>')
if not exists (select * from PARAMCONTROL where ParamCode='ESTIMATERATEMETHODPASSWORD3')
insert into PARAMCONTROL (ParamCode,ParamText) values ('ESTIMATERATEMETHODPASSWORD3','<PASSWORD_3>')
if not exists (select * from PARAMCONTROL where ParamCode='ESTIMATERATEMETHODPASSWORD4')
insert into PARAMCONTROL (ParamCode,ParamText) values ('ESTIMATERATEMETHODPASSWORD4','<PASSWORD_4>')
if not exists (select * from PARAMCONTROL where ParamCode='ORDERRATEMETHODPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('ORDERRATEMETHODPASSWORD','RATE_PASSWORD_1')
if not exists (select * from PARAMCONTROL where ParamCode='ORDERRATEMETHODPASSWORD2')
insert into PARAMCONTROL (ParamCode,ParamText) values ('ORDERRATEMETHODPASSWORD2','RATE_PASSWORD_2')
if not exists (select * from PARAMCONTROL where ParamCode='ORDERRATEMETHODPASSWORD3')
insert into PARAMCONTROL (ParamCode,ParamText) values ('ORDERRATEMETHODPASSWORD3','RATE_PASSWORD_3')
if not exists (select * from PARAMCONTROL where ParamCode='ESTIMATEROUNDOFFPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('ESTIMATEROUNDOFFPASSWORD','<ROUND_OFF_PASSWORD>')
if not exists (select * from PARAMCONTROL where ParamCode='ROUNDOFFPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('ROUNDOFFPASSWORD','ROUNDOFF_PASSWORD')
if not exists (select * from PARAMCONTROL where ParamCode='RATEPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('RATEPASSWORD','RATE_PASSWORD_PLACEHOLDER')
if not exists (select * from PARAMCONTROL where ParamCode='ORDERRATEPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('ORDERRATEPASSWORD','YOUR_RATE_PASSWORD')
if not exists (select * from PARAMCONTROL where ParamCode='HOMETAGPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('HOMETAGPASSWORD','YOUR_HOME_TAG_PASSWORD')
if not exists (select * from PARAMCONTROL where ParamCode='ESTIMATERESETPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('ESTIMATERESETPASSWORD','RESET_PASSWORD')
if not exists (select * from PARAMCONTROL where ParamCode='ESTIMATERESETOVERRIDEPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('ESTIMATERESETOVERRIDEPASSWORD','RESET_OVERRIDE_PASSWORD')
if not exists (select * from PARAMCONTROL where ParamCode='SALESRETURNPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('SALESRETURNPASSWORD','SR_PASSWORD')
if not exists (select * from PARAMCONTROL where ParamCode='SALESRETURNOVERRIDEPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('SALESRETURNOVERRIDEPASSWORD','SR-OVERRIDE-PASSWORD')
if not exists (select * from PARAMCONTROL where ParamCode='ORDERDELETEPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('ORDERDELETEPASSWORD','<DELETE_PASSWORD>')
if not exists (select * from PARAMCONTROL where ParamCode='PURCHASECOSTPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('PURCHASECOSTPASSWORD','ADMIN_PASSWORD_PLACEHOLDER')
if not exists (select * from PARAMCONTROL where ParamCode='BILLAPPROVEPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('BILLAPPROVEPASSWORD','12')
if not exists (select * from PARAMCONTROL where ParamCode='DATECHANGEPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('DATECHANGEPASSWORD','CDC')
if not exists (select * from PARAMCONTROL where ParamCode='LOTPANELPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('LOTPANELPASSWORD','ADMIN_PASSWORD')
GO

-- The passwords of tagging, stock and the rate masters.
if not exists (select * from PARAMCONTROL where ParamCode='TAGEDITPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('TAGEDITPASSWORD','SM1937')
if not exists (select * from PARAMCONTROL where ParamCode='TAGPRINTWASTAGEPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('TAGPRINTWASTAGEPASSWORD','PUR2024')
if not exists (select * from PARAMCONTROL where ParamCode='DUPLICATETAGPRINTPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('DUPLICATETAGPRINTPASSWORD','<DUPLICATE_TAG_PASSWORD>')
if not exists (select * from PARAMCONTROL where ParamCode='BULKTAGPRINTPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('BULKTAGPRINTPASSWORD','<BULK_TAG_PASSWORD>')
if not exists (select * from PARAMCONTROL where ParamCode='TRANSFERTAGPRINTPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('TRANSFERTAGPRINTPASSWORD','DUPLICATE_PRINT_PASSWORD')
if not exists (select * from PARAMCONTROL where ParamCode='TAGPCDETAILSPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('TAGPCDETAILSPASSWORD','SKPCD')
if not exists (select * from PARAMCONTROL where ParamCode='TAGRELEASEPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('TAGRELEASEPASSWORD','RELEASE_PASSWORD')
if not exists (select * from PARAMCONTROL where ParamCode='PRODUCTACTIVEPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('PRODUCTACTIVEPASSWORD','CHANGEME')
if not exists (select * from PARAMCONTROL where ParamCode='RATEPLUSPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('RATEPLUSPASSWORD','WASPLU')
if not exists (select * from PARAMCONTROL where ParamCode='BRANCHRECEIPTPASSWORD')
insert into PARAMCONTROL (ParamCode,ParamText) values ('BRANCHRECEIPTPASSWORD','021')
GO
