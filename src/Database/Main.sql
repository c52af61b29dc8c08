-- The MAIN database (<compcode>MAIN): masters, users, parameters and customers.
-- Run by load.sh on MAINDB, and on a head-office MAIN database where a setting names one.
-- Columns and types follow how the program's SQL reads and writes them: dates are datetime,
-- times are text (the code writes H:m:s), flags are varchar(1), weights decimal(20,3),
-- amounts decimal(20,2). Rno columns are identity columns (FetchCol skips them).
-- Each table is created only when it is missing, so the script can run again.

if not exists (select name from sysobjects where name='AgentMaster' and type='U')
CREATE TABLE AgentMaster (
    AgentCode decimal(20,0) NULL,
    AgentName varchar(100) NULL,
    de varchar(1) NULL,
    Cell varchar(50) NULL
)
GO

if not exists (select name from sysobjects where name='AreaMaster' and type='U')
CREATE TABLE AreaMaster (
    AreaCode varchar(50) NULL,
    AreaName varchar(100) NULL
)
GO

if not exists (select name from sysobjects where name='BankMaster' and type='U')
CREATE TABLE BankMaster (
    BankAcCode int NULL,
    BankName varchar(100) NULL,
    Active varchar(1) NULL,
    flag varchar(100) NULL,
    CommPer decimal(20,3) NULL,
    Commission decimal(20,2) NULL,
    CommissionAcCode int NULL,
    Code int NULL
)
GO

if not exists (select name from sysobjects where name='Branch' and type='U')
CREATE TABLE Branch (
    BranchCode int NULL,
    active varchar(1) NULL,
    compcode varchar(50) NULL,
    Branch varchar(100) NULL,
    Flag varchar(100) NULL,
    ServerName varchar(100) NULL,
    CompanyPreFix varchar(100) NULL,
    BranchID int NULL,
    BranchOrder int NULL
)
GO

if not exists (select name from sysobjects where name='Bullion' and type='U')
CREATE TABLE Bullion (
    metal varchar(100) NULL,
    purity decimal(20,3) NULL,
    idate datetime NULL,
    Gr varchar(100) NULL,
    de varchar(1) NULL,
    UpTime varchar(20) NULL,
    RateGroup varchar(100) NULL,
    Rno int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    UpDated datetime NULL,
    UpStaff varchar(100) NULL,
    PurRate decimal(20,2) NULL,
    Retail varchar(100) NULL,
    WholeSale decimal(20,2) NULL
)
GO

if not exists (select name from sysobjects where name='ButViews' and type='U')
CREATE TABLE ButViews (
    ButID varchar(100) NULL,
    de varchar(1) NULL,
    MnuName varchar(100) NULL,
    MnuText varchar(100) NULL,
    oper_code int NULL
)
GO

if not exists (select name from sysobjects where name='CashCounter' and type='U')
CREATE TABLE CashCounter (
    CashCounterCode varchar(50) NULL,
    CashcounterName varchar(100) NULL,
    Active varchar(1) NULL,
    node_id varchar(50) NULL,
    Cashcounter varchar(100) NULL,
    DPurRecNo int NULL,
    OutStandTransferIssueNo int NULL,
    OutStandReceiptNo int NULL,
    BranchCode int NULL
)
GO

if not exists (select name from sysobjects where name='Category' and type='U')
CREATE TABLE Category (
    Categorycode varchar(50) NULL,
    Tax decimal(20,3) NULL,
    PTax decimal(20,3) NULL,
    CategoryName varchar(100) NULL,
    InWardTaxCode int NULL,
    PurchaseCode int NULL,
    PurTaxCode int NULL,
    InWardCode int NULL,
    Category varchar(100) NULL,
    PurReturnCode int NULL,
    SaleBillNo varchar(50) NULL,
    Active varchar(1) NULL,
    PurRetTaxCode int NULL,
    SalesNo int NULL,
    SalRetTaxCode int NULL,
    SalReturnCode int NULL,
    SalesCode int NULL,
    SalTaxCode int NULL,
    OutWardCode int NULL,
    OutWardTaxCode int NULL
)
GO

if not exists (select name from sysobjects where name='CentRateMaster' and type='U')
CREATE TABLE CentRateMaster (
    CalcType varchar(1) NULL,
    SubCode int NULL,
    de varchar(1) NULL,
    CusCode decimal(20,0) NULL,
    FromWeight decimal(20,3) NULL,
    Rate decimal(20,2) NULL,
    RefNo int NULL,
    ToWeight decimal(20,3) NULL,
    Branch int NULL,
    edi varchar(1) NULL,
    ProCode int NULL,
    Rno int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    SizeCode int NULL,
    TagType int NULL,
    updated datetime NULL,
    uptime varchar(20) NULL,
    YearControl varchar(50) NULL
)
GO

if not exists (select name from sysobjects where name='Code' and type='U')
CREATE TABLE Code (
    cuscode decimal(20,0) NULL,
    Re1 varchar(50) NULL,
    KYCNo decimal(20,0) NULL,
    Re2 varchar(50) NULL,
    SubCode int NULL
)
GO

if not exists (select name from sysobjects where name='ColourMaster' and type='U')
CREATE TABLE ColourMaster (
    ColourName varchar(100) NULL,
    ColourCode int NULL,
    active varchar(1) NULL
)
GO

if not exists (select name from sysobjects where name='Customer' and type='U')
CREATE TABLE Customer (
    cuscode decimal(20,0) NULL,
    CusName varchar(100) NULL,
    de varchar(1) NULL,
    Category varchar(100) NULL,
    Cell varchar(50) NULL,
    City varchar(100) NULL,
    Area varchar(100) NULL,
    PanNo varchar(50) NULL,
    DoorNo varchar(100) NULL,
    Add1 varchar(500) NULL,
    Add2 varchar(500) NULL,
    PinCode varchar(100) NULL,
    Add3 varchar(500) NULL,
    Oper_ShName varchar(100) NULL,
    Phone varchar(50) NULL,
    GstNos varchar(50) NULL,
    Salutation varchar(100) NULL,
    Sof varchar(100) NULL,
    Email varchar(500) NULL,
    State varchar(100) NULL,
    Transfered varchar(1) NULL,
    cof varchar(100) NULL,
    TinNo varchar(50) NULL,
    MSMENo varchar(50) NULL,
    PictPath varchar(500) NULL,
    LastVisitTime datetime NULL,
    AgentCode decimal(20,0) NULL,
    PrivilegeID varchar(100) NULL,
    sms varchar(1) NULL,
    KYCNo varchar(50) NULL,
    AadharNo varchar(50) NULL,
    categorycode varchar(50) NULL,
    cuspwd varchar(100) NULL,
    rno int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Savings varchar(1) NULL,
    baddebts varchar(1) NULL,
    BankName varchar(100) NULL,
    CreditDays int NULL,
    BckUp varchar(1) NULL,
    CreditAllow varchar(100) NULL,
    edi varchar(1) NULL,
    WholeSaleRate decimal(20,2) NULL,
    baddebtsReason varchar(500) NULL,
    BankAcNo varchar(50) NULL,
    IFSCCode varchar(100) NULL,
    Accounts varchar(1) NULL,
    AreaCode varchar(50) NULL,
    CastDetails varchar(500) NULL,
    District varchar(100) NULL,
    EmpDesignation varchar(100) NULL,
    EmpLocation varchar(100) NULL,
    LastEntryDate datetime NULL,
    Qualy varchar(100) NULL,
    SubmitedIDProof varchar(100) NULL,
    Taluca varchar(100) NULL,
    updated datetime NULL,
    uptime varchar(20) NULL,
    add1p varchar(500) NULL,
    add2p varchar(500) NULL,
    add3p varchar(500) NULL,
    Age int NULL,
    AnnInCome varchar(100) NULL,
    areap varchar(100) NULL,
    cityp varchar(100) NULL,
    DateOfBirth datetime NULL,
    DematBankName varchar(100) NULL,
    Districtp varchar(100) NULL,
    doornop varchar(100) NULL,
    EmployerName varchar(100) NULL,
    Gender varchar(100) NULL,
    GuardianName varchar(100) NULL,
    GuardianRelationShip varchar(100) NULL,
    IDProofNo varchar(50) NULL,
    KYCDate datetime NULL,
    KYCUpStaff int NULL,
    KYCUpTime varchar(20) NULL,
    MaritalStatus varchar(100) NULL,
    Minor varchar(100) NULL,
    NoOfChildren int NULL,
    Occupations varchar(100) NULL,
    OtherRemarks varchar(500) NULL,
    pincodep varchar(100) NULL,
    Religion varchar(100) NULL,
    SalaryType varchar(100) NULL,
    SeniorCitizen varchar(100) NULL,
    SpouseName varchar(100) NULL,
    Statep varchar(100) NULL,
    Talucap varchar(100) NULL,
    WhatsappNo varchar(50) NULL,
    Branch int NULL,
    ContactPerson varchar(100) NULL,
    ContactPersonCell varchar(50) NULL,
    dedated datetime NULL,
    destaff int NULL,
    detime varchar(20) NULL,
    Edidated datetime NULL,
    Edistaff int NULL,
    editime varchar(20) NULL,
    IDProof varchar(100) NULL,
    Jewellers varchar(1) NULL,
    Loan varchar(1) NULL,
    upstaff int NULL,
    Metals varchar(100) NULL
)
GO

if not exists (select name from sysobjects where name='CustomerDetails' and type='U')
CREATE TABLE CustomerDetails (
    de varchar(1) NULL,
    Person varchar(100) NULL,
    CusCode decimal(20,0) NULL,
    DateOfBirth datetime NULL,
    WeddingDate datetime NULL,
    BckUp varchar(1) NULL,
    DeDated datetime NULL,
    DeStaff int NULL,
    DeTime varchar(20) NULL,
    PersonName varchar(100) NULL,
    Transfered varchar(1) NULL,
    BloodGroup varchar(100) NULL,
    edi varchar(1) NULL,
    Occupation varchar(100) NULL,
    updated datetime NULL,
    upstaff int NULL,
    uptime varchar(20) NULL
)
GO

if not exists (select name from sysobjects where name='DesignMaster' and type='U')
CREATE TABLE DesignMaster (
    active varchar(1) NULL,
    DesignCode int NULL,
    DesignName varchar(100) NULL
)
GO

if not exists (select name from sysobjects where name='DiscMaster' and type='U')
CREATE TABLE DiscMaster (
    SubCode int NULL,
    de varchar(1) NULL,
    Branch int NULL,
    SizeCode int NULL,
    FromWeight decimal(20,3) NULL,
    Ranges int NULL,
    rno int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ToWeight decimal(20,3) NULL,
    dedated datetime NULL,
    destaff varchar(100) NULL,
    detime varchar(20) NULL,
    DiscFlag varchar(100) NULL,
    Discount decimal(20,2) NULL,
    CRDRCode int NULL,
    RefNo int NULL,
    MinPcs decimal(20,3) NULL,
    MaxPcs decimal(20,3) NULL
)
GO

if not exists (select name from sysobjects where name='Division' and type='U')
CREATE TABLE Division (
    DivisionCode int NULL,
    Active varchar(1) NULL,
    Division varchar(100) NULL
)
GO

if not exists (select name from sysobjects where name='DOPRateMaster' and type='U')
CREATE TABLE DOPRateMaster (
    DOP varchar(100) NULL,
    de varchar(1) NULL,
    idate datetime NULL,
    Rate decimal(20,2) NULL,
    Rno int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    UpDated datetime NULL,
    UpStaff varchar(100) NULL,
    UpTime varchar(20) NULL
)
GO

if not exists (select name from sysobjects where name='DrawFixMaster' and type='U')
CREATE TABLE DrawFixMaster (
    Closed varchar(1) NULL,
    de varchar(1) NULL,
    DrawDate datetime NULL,
    schemecode int NULL,
    Ins_Amount decimal(20,2) NULL,
    No_Ins int NULL,
    Draw_Amount decimal(20,2) NULL
)
GO

if not exists (select name from sysobjects where name='ERRTABLE' and type='U')
CREATE TABLE ERRTABLE (
    MESSAGE varchar(1000) NULL,
    Module varchar(100) NULL,
    UPDATED datetime NULL,
    UPTIME varchar(20) NULL
)
GO

if not exists (select name from sysobjects where name='FixedAmount' and type='U')
CREATE TABLE FixedAmount (
    Ins_Amount decimal(20,2) NULL,
    de varchar(1) NULL,
    schemecode int NULL,
    No_Ins int NULL,
    Bonus_Amount decimal(20,2) NULL,
    Active varchar(1) NULL,
    edi varchar(1) NULL,
    updated datetime NULL,
    upstaff int NULL,
    uptime varchar(20) NULL,
    DeDated datetime NULL,
    Destaff int NULL,
    DeTime varchar(20) NULL,
    Rno int IDENTITY(1,1) NOT NULL PRIMARY KEY
)
GO

if not exists (select name from sysobjects where name='Flag' and type='U')
CREATE TABLE Flag (
    Flag varchar(10) NULL,
    FlagDetail varchar(500) NULL
)
GO

if not exists (select name from sysobjects where name='GIFTFIXMASTER' and type='U')
CREATE TABLE GIFTFIXMASTER (
    de varchar(1) NULL,
    schemecode int NULL,
    Fr_Amount decimal(20,2) NULL,
    GiftValue decimal(20,2) NULL,
    To_Amount decimal(20,2) NULL
)
GO

if not exists (select name from sysobjects where name='GiftVoucher' and type='U')
CREATE TABLE GiftVoucher (
    AdjtDated datetime NULL,
    de varchar(1) NULL,
    AdjtBillNo varchar(50) NULL,
    Adjtrefno int NULL,
    VoucherID varchar(50) NULL,
    Adjt varchar(1) NULL,
    AdjtBranch int NULL,
    AdjtRecIssNo int NULL,
    AdjtYearControl varchar(50) NULL,
    TCusCode decimal(20,0) NULL,
    TODATE datetime NULL,
    Transfered varchar(1) NULL,
    CusCode decimal(20,0) NULL,
    DaysV varchar(100) NULL,
    StaffCode int NULL
)
GO

if not exists (select name from sysobjects where name='HMMCWastage' and type='U')
CREATE TABLE HMMCWastage (
    de varchar(1) NULL,
    cuscode decimal(20,0) NULL,
    subcode int NULL,
    fromweight decimal(20,3) NULL,
    ToWeight decimal(20,3) NULL,
    tagtype int NULL,
    sizecode int NULL,
    Procode int NULL,
    Branch int NULL,
    Rate decimal(20,2) NULL,
    HMfix decimal(20,2) NULL,
    Mcfix decimal(20,2) NULL,
    Wasfix decimal(20,3) NULL,
    HMgm decimal(20,2) NULL,
    HMpcs decimal(20,3) NULL,
    HMPer decimal(20,3) NULL,
    Mcgm decimal(20,2) NULL,
    Mcpcs decimal(20,3) NULL,
    McPer decimal(20,3) NULL,
    Wasgm decimal(20,3) NULL,
    Waspcs decimal(20,3) NULL,
    WasPer decimal(20,3) NULL,
    BCKUP varchar(1) NULL,
    Transfered varchar(1) NULL,
    dedated datetime NULL,
    destaff varchar(100) NULL,
    detime varchar(20) NULL,
    rno int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Edidated datetime NULL,
    Edistaff varchar(100) NULL,
    Editime varchar(20) NULL,
    RefNo int NULL,
    YearControl varchar(50) NULL,
    edi varchar(1) NULL,
    updated datetime NULL,
    uptime varchar(20) NULL,
    RatePlusPer decimal(20,3) NULL,
    RatePlus decimal(20,3) NULL,
    BR1 varchar(1) NULL
)
GO

if not exists (select name from sysobjects where name='IncentiveMaster' and type='U')
CREATE TABLE IncentiveMaster (
    de varchar(1) NULL,
    SubCode int NULL,
    rno int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    dedated datetime NULL,
    destaff varchar(100) NULL,
    detime varchar(20) NULL,
    ProCode int NULL,
    Amount decimal(20,2) NULL,
    Branch int NULL,
    IncType varchar(100) NULL,
    RefNo int NULL
)
GO

if not exists (select name from sysobjects where name='KARAT' and type='U')
CREATE TABLE KARAT (
    Karat_Code int NULL,
    KaratName varchar(100) NULL,
    Active varchar(1) NULL,
    KaratOrder int NULL
)
GO

if not exists (select name from sysobjects where name='LinkProduct' and type='U')
CREATE TABLE LinkProduct (
    ProCode int NULL,
    SubCode int NULL,
    Branch int NULL,
    ProjectCode int NULL,
    Active varchar(1) NULL
)
GO

if not exists (select name from sysobjects where name='LinkSize' and type='U')
CREATE TABLE LinkSize (
    ProCode int NULL,
    SizeCode int NULL,
    Active varchar(1) NULL
)
GO

if not exists (select name from sysobjects where name='MarketRate' and type='U')
CREATE TABLE MarketRate (
    IDate datetime NULL,
    StockTypeCode int NULL,
    de varchar(1) NULL,
    Metal_Code int NULL,
    UpTime varchar(20) NULL,
    Branch int NULL,
    CRate decimal(20,2) NULL,
    CRatePer decimal(20,3) NULL,
    ERate decimal(20,2) NULL,
    ERatePer decimal(20,3) NULL,
    SRate decimal(20,2) NULL,
    RateGroup varchar(100) NULL,
    Rno int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    updated datetime NULL,
    upstaff varchar(100) NULL
)
GO

if not exists (select name from sysobjects where name='Metal' and type='U')
CREATE TABLE Metal (
    MetalCode varchar(10) NULL,
    MetalName varchar(100) NULL,
    Metal_Code int NULL,
    Active varchar(1) NULL,
    MetalOrder int NULL
)
GO

if not exists (select name from sysobjects where name='NonConversation' and type='U')
CREATE TABLE NonConversation (
    de varchar(1) NULL,
    RecIssNo int NULL,
    RDate datetime NULL,
    BillNo varchar(50) NULL,
    Branch int NULL,
    RefNo int NULL,
    YearControl varchar(50) NULL,
    RecIss varchar(1) NULL,
    dedated datetime NULL,
    DESTAFF int NULL,
    DEtime varchar(20) NULL,
    Transfered varchar(1) NULL,
    EntryPoint varchar(100) NULL,
    Remarks varchar(500) NULL,
    CashCounterCode varchar(50) NULL,
    Category varchar(100) NULL,
    CusName varchar(100) NULL,
    MobileNo varchar(50) NULL,
    Node_Id varchar(50) NULL,
    Product varchar(100) NULL,
    Weight decimal(20,3) NULL,
    BillDate datetime NULL,
    CusCode decimal(20,0) NULL,
    edi varchar(1) NULL,
    flag varchar(100) NULL,
    ProjectCode int NULL,
    SalesMan int NULL,
    updated datetime NULL,
    upstaff int NULL,
    uptime varchar(20) NULL
)
GO

if not exists (select name from sysobjects where name='OldItem' and type='U')
CREATE TABLE OldItem (
    Active varchar(1) NULL,
    OldCode int NULL,
    OldName varchar(100) NULL,
    OldShName varchar(100) NULL,
    Metal_Code int NULL,
    Purity decimal(20,3) NULL
)
GO

if not exists (select name from sysobjects where name='Operator' and type='U')
CREATE TABLE Operator (
    Oper_Code int NULL,
    Oper_ShName varchar(100) NULL,
    OperName varchar(100) NULL,
    de varchar(1) NULL,
    Retd varchar(1) NULL,
    CusCode decimal(20,0) NULL,
    operpass varchar(50) NULL,
    AUser varchar(1) NULL,
    Lok varchar(1) NULL,
    OperLevel varchar(1) NULL,
    active varchar(1) NULL,
    Cell varchar(50) NULL
)
GO

if not exists (select name from sysobjects where name='OperatorLog' and type='U')
CREATE TABLE OperatorLog (
    INOUT varchar(100) NULL,
    Node_ID varchar(50) NULL,
    Oper_Code int NULL,
    OperName varchar(100) NULL,
    Remarks varchar(500) NULL,
    ServerDate datetime NULL,
    UpDated datetime NULL,
    UpTime varchar(20) NULL
)
GO

if not exists (select name from sysobjects where name='OperDepartMent' and type='U')
CREATE TABLE OperDepartMent (
    Oper_Code int NULL,
    Branch int NULL,
    EndDate datetime NULL,
    de varchar(1) NULL
)
GO

if not exists (select name from sysobjects where name='ParamControl' and type='U')
CREATE TABLE ParamControl (
    paramcode varchar(100) NULL,
    paramlong decimal(20,0) NULL,
    ParamText varchar(500) NULL,
    ParamDouble decimal(20,5) NULL,
    Code varchar(50) NULL,
    CommissionAcCode int NULL,
    Flag varchar(50) NULL,
    ParamDate datetime NULL
)
GO

if not exists (select name from sysobjects where name='Params' and type='U')
CREATE TABLE Params (
    Active varchar(1) NULL,
    Occupation varchar(100) NULL,
    State varchar(100) NULL,
    area varchar(100) NULL,
    City varchar(100) NULL,
    BloodGroup varchar(100) NULL,
    Category varchar(100) NULL,
    issBRANCH varchar(100) NULL,
    Religion varchar(100) NULL,
    code int NULL,
    District varchar(100) NULL,
    PinCode varchar(100) NULL
)
GO

if not exists (select name from sysobjects where name='PCounter' and type='U')
CREATE TABLE PCounter (
    CounterCode int NULL,
    counter varchar(100) NULL,
    active varchar(1) NULL,
    PCounterCode int NULL,
    PCounter varchar(100) NULL
)
GO

if not exists (select name from sysobjects where name='PDepartment' and type='U')
CREATE TABLE PDepartment (
    Active varchar(1) NULL,
    PDepartmentCode int NULL,
    PDepartment varchar(100) NULL
)
GO

if not exists (select name from sysobjects where name='Product' and type='U')
CREATE TABLE Product (
    Procode int NULL,
    ProductGroupCode int NULL,
    Active varchar(1) NULL,
    Metal varchar(100) NULL,
    ProName varchar(100) NULL,
    Category varchar(100) NULL,
    ShName varchar(100) NULL,
    PCounter int NULL,
    MetalType varchar(100) NULL,
    Taged varchar(1) NULL,
    Tagno int NULL,
    BCKUP varchar(1) NULL,
    subpro varchar(1) NULL,
    defaultweight decimal(20,3) NULL,
    DivisionCode int NULL,
    PDepartmentCode int NULL,
    pieces decimal(20,3) NULL,
    POrder int NULL,
    Purity decimal(20,3) NULL,
    tagpre varchar(100) NULL,
    Tax varchar(1) NULL,
    fifogp int NULL,
    IssueBillGenerate varchar(100) NULL,
    metal_Code int NULL,
    purchaseBillGenerate varchar(100) NULL,
    purchaseReturnBillGenerate varchar(100) NULL,
    ReceiptBillGenerate varchar(100) NULL,
    SaleBillGenerate varchar(100) NULL,
    SaleReturnBillGenerate varchar(100) NULL,
    StockGroupCode int NULL,
    stone varchar(1) NULL,
    BR1 varchar(1) NULL
)
GO

if not exists (select name from sysobjects where name='ProductGroup' and type='U')
CREATE TABLE ProductGroup (
    StockGroupCode int NULL,
    Productgroupcode int NULL,
    Active varchar(1) NULL,
    ProductGroup varchar(100) NULL,
    ProductGroupName varchar(100) NULL
)
GO

if not exists (select name from sysobjects where name='PROJECT' and type='U')
CREATE TABLE PROJECT (
    ProjectCode int NULL,
    ProjectName varchar(100) NULL,
    Active varchar(1) NULL
)
GO

if not exists (select name from sysobjects where name='PurchaseRateSettings' and type='U')
CREATE TABLE PurchaseRateSettings (
    Metal_code int NULL,
    StockTypecode int NULL,
    CPR_Per decimal(20,3) NULL,
    CPR_Rate decimal(20,2) NULL,
    EPR_Per decimal(20,3) NULL,
    EPR_Rate decimal(20,2) NULL
)
GO

if not exists (select name from sysobjects where name='RangeMaster' and type='U')
CREATE TABLE RangeMaster (
    Active varchar(1) NULL,
    RangeCode int NULL,
    RangeName varchar(100) NULL,
    FromWeight decimal(20,3) NULL,
    ToWeight decimal(20,3) NULL,
    ProductGroupCode int NULL,
    RangeValue int NULL
)
GO

if not exists (select name from sysobjects where name='RateMaster' and type='U')
CREATE TABLE RateMaster (
    SubCode int NULL,
    PurRate decimal(20,2) NULL,
    MRP decimal(20,2) NULL,
    SalRate decimal(20,2) NULL,
    Active varchar(1) NULL,
    de varchar(1) NULL,
    UpDated datetime NULL
)
GO

if not exists (select name from sysobjects where name='ReOrder' and type='U')
CREATE TABLE ReOrder (
    de varchar(1) NULL,
    SubCode int NULL,
    Branch int NULL,
    Ranges int NULL,
    FromWeight decimal(20,3) NULL,
    dedated datetime NULL,
    destaff varchar(100) NULL,
    detime varchar(20) NULL,
    Rno int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ToWeight decimal(20,3) NULL,
    RefNo int NULL,
    MaxPcs decimal(20,3) NULL,
    MinPcs decimal(20,3) NULL,
    Transfered varchar(1) NULL,
    CRDRCode int NULL,
    edi varchar(1) NULL,
    MaxAmt decimal(20,2) NULL,
    MaxDPcs decimal(20,3) NULL,
    MaxDwt decimal(20,3) NULL,
    MaxWt decimal(20,3) NULL,
    MinAmt decimal(20,2) NULL,
    MinDPcs decimal(20,3) NULL,
    MinDwt decimal(20,3) NULL,
    MinWt decimal(20,3) NULL,
    ProCode int NULL,
    SizeCode int NULL,
    Smith decimal(20,2) NULL,
    TagType int NULL,
    updated datetime NULL,
    uptime varchar(20) NULL,
    YearControl varchar(50) NULL
)
GO

if not exists (select name from sysobjects where name='SalesRateSettings' and type='U')
CREATE TABLE SalesRateSettings (
    karat_code int NULL,
    Metal_code int NULL,
    Percentage decimal(20,3) NULL
)
GO

if not exists (select name from sysobjects where name='Scheme' and type='U')
CREATE TABLE Scheme (
    schemecode int NULL,
    SchemeName varchar(100) NULL,
    Active varchar(1) NULL,
    currentno int NULL,
    NewSavAllow varchar(1) NULL,
    SeperateNo varchar(100) NULL,
    DueBonus varchar(1) NULL,
    de varchar(1) NULL,
    FixedScheme varchar(1) NULL,
    Metal varchar(100) NULL,
    No_Ins int NULL,
    WeightCash varchar(100) NULL,
    YearControl varchar(50) NULL,
    First_Ins_Amount decimal(20,2) NULL,
    Ins_Amount decimal(20,2) NULL,
    Interest decimal(20,2) NULL,
    Interest_Amount decimal(20,2) NULL,
    MaturityDays int NULL,
    RestrictInterest varchar(100) NULL,
    RestrictMaturityDate datetime NULL,
    RestrictValue decimal(20,2) NULL,
    SeperateRecNo varchar(100) NULL,
    HomeColl varchar(100) NULL,
    SchemeOrder int NULL,
    ShName varchar(100) NULL,
    DrawScheme varchar(100) NULL
)
GO

if not exists (select name from sysobjects where name='SchemeConversion' and type='U')
CREATE TABLE SchemeConversion (
    schemecode int NULL,
    SeperateNo varchar(100) NULL,
    CurrentNo int NULL
)
GO

if not exists (select name from sysobjects where name='SectionDetail' and type='U')
CREATE TABLE SectionDetail (
    SectionCode int NULL,
    StockGroupCode int NULL
)
GO

if not exists (select name from sysobjects where name='SectionMaster' and type='U')
CREATE TABLE SectionMaster (
    SectionName varchar(100) NULL,
    Sectioncode int NULL,
    Active varchar(1) NULL
)
GO

if not exists (select name from sysobjects where name='SecurityMast' and type='U')
CREATE TABLE SecurityMast (
    controlcode varchar(100) NULL,
    Oper_Code int NULL,
    active varchar(1) NULL,
    Access varchar(1) NULL,
    visible varchar(1) NULL,
    MnuPass varchar(50) NULL,
    AddCnt int NULL,
    EditCnt int NULL,
    DeleteCnt int NULL,
    ViewCnt int NULL
)
GO

if not exists (select name from sysobjects where name='SizeMaster' and type='U')
CREATE TABLE SizeMaster (
    SizeCode int NULL,
    SizeName varchar(100) NULL,
    active varchar(1) NULL,
    procode int NULL,
    SizeValue int NULL
)
GO

if not exists (select name from sysobjects where name='SmithHMMCWastage' and type='U')
CREATE TABLE SmithHMMCWastage (
    de varchar(1) NULL,
    CusCode decimal(20,0) NULL,
    SubCode int NULL,
    WasFix decimal(20,3) NULL,
    WasPcs decimal(20,3) NULL,
    WasPer decimal(20,3) NULL,
    HMGm decimal(20,2) NULL,
    HMPcs decimal(20,3) NULL,
    MCGm decimal(20,2) NULL,
    MCPcs decimal(20,3) NULL,
    WasGm decimal(20,3) NULL,
    FromWeight decimal(20,3) NULL,
    HMFix decimal(20,2) NULL,
    HMPer decimal(20,3) NULL,
    McFix decimal(20,2) NULL,
    MCPer decimal(20,3) NULL,
    ToWeight decimal(20,3) NULL,
    Purity decimal(20,3) NULL,
    Rate decimal(20,2) NULL,
    SizeCode int NULL,
    ProCode int NULL,
    RatePlusPer decimal(20,3) NULL,
    RefNo int NULL,
    BRP varchar(100) NULL,
    Rno int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    BCKUP varchar(1) NULL,
    Branch int NULL,
    edi varchar(1) NULL,
    MethodDetails varchar(500) NULL,
    TagType int NULL,
    updated datetime NULL,
    uptime varchar(20) NULL,
    YearControl varchar(50) NULL,
    BR1 varchar(1) NULL
)
GO

if not exists (select name from sysobjects where name='SMSTable' and type='U')
CREATE TABLE SMSTable (
    PortNo varchar(100) NULL,
    Mobile varchar(50) NULL,
    Send varchar(1) NULL,
    INSERTDATE datetime NULL,
    Message varchar(1000) NULL,
    CUSCODE decimal(20,0) NULL,
    INSERTTIME varchar(20) NULL,
    Node_Id varchar(50) NULL,
    TemplateId varchar(100) NULL
)
GO

if not exists (select name from sysobjects where name='StockGroup' and type='U')
CREATE TABLE StockGroup (
    StockTypeCode int NULL,
    StockGroupCode int NULL,
    Active varchar(1) NULL,
    StockGroup varchar(100) NULL
)
GO

if not exists (select name from sysobjects where name='StockType' and type='U')
CREATE TABLE StockType (
    StockTypeCode int NULL,
    Metal_Code int NULL,
    Active varchar(1) NULL,
    StockType varchar(100) NULL,
    Purity decimal(20,3) NULL,
    Karat_Code int NULL,
    Purchase varchar(1) NULL,
    StockTypeOrder int NULL,
    AddCopperPurchase varchar(1) NULL,
    PrintRateEst varchar(1) NULL,
    PurchaseWt varchar(1) NULL
)
GO

if not exists (select name from sysobjects where name='StyleMaster' and type='U')
CREATE TABLE StyleMaster (
    active varchar(1) NULL,
    StyleName varchar(100) NULL,
    StyleCode int NULL
)
GO

if not exists (select name from sysobjects where name='SubProduct' and type='U')
CREATE TABLE SubProduct (
    SubCode int NULL,
    Procode int NULL,
    SubProName varchar(100) NULL,
    Active varchar(1) NULL,
    Taged varchar(1) NULL,
    DivisionCode int NULL,
    SubShName varchar(100) NULL,
    metal varchar(100) NULL,
    PDepartmentCode int NULL,
    SalCal varchar(1) NULL,
    Sales varchar(1) NULL,
    SubName varchar(100) NULL,
    Category varchar(100) NULL,
    Pieces decimal(20,3) NULL,
    SubProNameT varchar(100) NULL,
    EanCode varchar(50) NULL,
    BCKUP varchar(1) NULL,
    Rno int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Rate decimal(20,2) NULL,
    unit varchar(100) NULL,
    BulkRate decimal(20,2) NULL,
    BR1 varchar(1) NULL
)
GO

if not exists (select name from sysobjects where name='TagType' and type='U')
CREATE TABLE TagType (
    TagTypeCode int NULL,
    active varchar(1) NULL,
    TagTypeOrder int NULL,
    Type varchar(100) NULL
)
GO

if not exists (select name from sysobjects where name='vehiclescheme' and type='U')
CREATE TABLE vehiclescheme (
    SchemeCode int NULL,
    SchemeName varchar(100) NULL
)
GO

if not exists (select name from sysobjects where name='VendorProduct' and type='U')
CREATE TABLE VendorProduct (
    CusCode decimal(20,0) NULL,
    SubCode int NULL,
    Active varchar(1) NULL,
    de varchar(1) NULL
)
GO

if not exists (select name from sysobjects where name='WalkInRegister' and type='U')
CREATE TABLE WalkInRegister (
    RecIssNo int NULL,
    de varchar(1) NULL,
    BillNo varchar(50) NULL,
    Branch int NULL,
    RDate datetime NULL,
    YearControl varchar(50) NULL,
    EntryTime datetime NULL,
    RefNo int NULL,
    RecIss varchar(1) NULL,
    Remarks varchar(500) NULL,
    dedated datetime NULL,
    DESTAFF int NULL,
    DEtime varchar(20) NULL,
    FamilyInd varchar(1) NULL,
    Nos int NULL,
    Purchased varchar(1) NULL,
    Transfered varchar(1) NULL,
    VisitType varchar(100) NULL,
    CashCounterCode varchar(50) NULL,
    EntryPoint varchar(100) NULL,
    Node_ID varchar(50) NULL,
    EntryDate datetime NULL,
    BillDate datetime NULL,
    CusCode decimal(20,0) NULL,
    edi varchar(1) NULL,
    flag varchar(100) NULL,
    ProjectCode int NULL,
    updated datetime NULL,
    upstaff int NULL,
    uptime varchar(20) NULL
)
GO

-- The designation and gift coupon masters' tables, which the database
-- transfer copies and no other SQL names.
if not exists (select name from sysobjects where name='Designation' and type='U')
CREATE TABLE Designation (
    DesignationCode int NULL,
    Designation varchar(100) NULL,
    Active varchar(1) NULL
)
GO
if not exists (select name from sysobjects where name='GiftCouponMaster' and type='U')
CREATE TABLE GiftCouponMaster (
    CouponCode int NULL,
    CouponName varchar(100) NULL,
    Amount decimal(20,2) NULL,
    Active varchar(1) NULL
)
GO
