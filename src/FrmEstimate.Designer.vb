Partial Class FrmEstimate
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEstimate))
        Me.FirstFrame = New System.Windows.Forms.Panel()
        Me.TxtDiscount = New System.Windows.Forms.TextBox()
        Me.FrameChit = New System.Windows.Forms.GroupBox()
        Me.LstCollection = New System.Windows.Forms.ListView()
        Me.DataColl = New System.Windows.Forms.DataGridView()
        Me.TxtSavNo = New System.Windows.Forms.TextBox()
        Me.TxtChitTotNos = New System.Windows.Forms.TextBox()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.LstChit = New System.Windows.Forms.ListView()
        Me.TxtSlipNo = New System.Windows.Forms.TextBox()
        Me.TxtChitTotAmt = New System.Windows.Forms.TextBox()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.MsfChitWas = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.MsfChit = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.PanelFind = New System.Windows.Forms.Panel()
        Me.CboFind = New System.Windows.Forms.ComboBox()
        Me.CboViewTypeV = New System.Windows.Forms.ComboBox()
        Me.FrameWastage = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.LblProduct = New System.Windows.Forms.Label()
        Me.MsfWastage = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LstSt = New System.Windows.Forms.ListView()
        Me.CboStProcode = New System.Windows.Forms.ComboBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.TxtMaker = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label192 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label151 = New System.Windows.Forms.Label()
        Me.TxtStTaxs = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TxtStAmtWOTax = New System.Windows.Forms.TextBox()
        Me.CboPCW = New System.Windows.Forms.ComboBox()
        Me.Label166 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TxtStPcs = New System.Windows.Forms.TextBox()
        Me.TxtStWt = New System.Windows.Forms.TextBox()
        Me.TxtStRate = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TxtStAmt = New System.Windows.Forms.TextBox()
        Me.CboStSubcode = New System.Windows.Forms.ComboBox()
        Me.Label158 = New System.Windows.Forms.Label()
        Me.CboStSize = New System.Windows.Forms.ComboBox()
        Me.Label167 = New System.Windows.Forms.Label()
        Me.LstSales = New System.Windows.Forms.ListView()
        Me.LstPurchase = New System.Windows.Forms.ListView()
        Me.LblSavExist = New System.Windows.Forms.Label()
        Me.MsfView = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CboOnlineType = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.MsfSaProduct = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TxtStaffName = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.DtpBillDate = New System.Windows.Forms.DateTimePicker()
        Me.TxtPanNo1 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TxtSilverRate = New System.Windows.Forms.TextBox()
        Me.TxtGoldRate = New System.Windows.Forms.TextBox()
        Me.TxtPayAmount = New System.Windows.Forms.TextBox()
        Me.TxtRecAmount = New System.Windows.Forms.TextBox()
        Me.TxtEstPNetAmount = New System.Windows.Forms.TextBox()
        Me.TxtEstPDiscount = New System.Windows.Forms.TextBox()
        Me.TxtEstPAmount = New System.Windows.Forms.TextBox()
        Me.TxtEstSNetAmount = New System.Windows.Forms.TextBox()
        Me.TxtEstDiscount = New System.Windows.Forms.TextBox()
        Me.TxtEstSRAmount = New System.Windows.Forms.TextBox()
        Me.TxtEstSAmount = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.LstAddress = New System.Windows.Forms.ListBox()
        Me.TabEstimate = New System.Windows.Forms.TabControl()
        Me.TabSA = New System.Windows.Forms.TabPage()
        Me.CmbVendor = New System.Windows.Forms.ComboBox()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TxtTSalTotal = New System.Windows.Forms.TextBox()
        Me.TxtTSalTax = New System.Windows.Forms.TextBox()
        Me.TxtTSalAmt = New System.Windows.Forms.TextBox()
        Me.TxtTSalDisc = New System.Windows.Forms.TextBox()
        Me.TxtTSalAmtWODisc = New System.Windows.Forms.TextBox()
        Me.TxtTPartlySalWt = New System.Windows.Forms.TextBox()
        Me.TxtTSalNetWt = New System.Windows.Forms.TextBox()
        Me.TxtTSalStWt = New System.Windows.Forms.TextBox()
        Me.TxtTSalGrsWt = New System.Windows.Forms.TextBox()
        Me.TxtTSalPcs = New System.Windows.Forms.TextBox()
        Me.MsfSA = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TxtTagNo = New System.Windows.Forms.TextBox()
        Me.TxtPcs = New System.Windows.Forms.TextBox()
        Me.ChkPartlySal = New System.Windows.Forms.CheckBox()
        Me.TxtGrsWt = New System.Windows.Forms.TextBox()
        Me.TxtDisc = New System.Windows.Forms.TextBox()
        Me.TxtLessWt = New System.Windows.Forms.TextBox()
        Me.TxtNetWt = New System.Windows.Forms.TextBox()
        Me.TxtRate = New System.Windows.Forms.TextBox()
        Me.TxtSalStAmt = New System.Windows.Forms.TextBox()
        Me.TxtHM = New System.Windows.Forms.TextBox()
        Me.TxtSAmt = New System.Windows.Forms.TextBox()
        Me.TxtTotal = New System.Windows.Forms.TextBox()
        Me.TxtMethod = New System.Windows.Forms.TextBox()
        Me.TxtTax = New System.Windows.Forms.TextBox()
        Me.TxtSalAmt = New System.Windows.Forms.TextBox()
        Me.TxtPartlyWt = New System.Windows.Forms.TextBox()
        Me.TxtSalManCodeS = New System.Windows.Forms.TextBox()
        Me.CboSASubName = New System.Windows.Forms.ComboBox()
        Me.TabPU = New System.Windows.Forms.TabPage()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.TxtPurTotal = New System.Windows.Forms.TextBox()
        Me.TxtPurTax = New System.Windows.Forms.TextBox()
        Me.TxtPurAmt = New System.Windows.Forms.TextBox()
        Me.TxtPDisc = New System.Windows.Forms.TextBox()
        Me.TxtTPurAmtWODisc = New System.Windows.Forms.TextBox()
        Me.TextBox33 = New System.Windows.Forms.TextBox()
        Me.TxtPurNetWt = New System.Windows.Forms.TextBox()
        Me.TextBox35 = New System.Windows.Forms.TextBox()
        Me.TxtPurGrsWt = New System.Windows.Forms.TextBox()
        Me.TxtPurPcs = New System.Windows.Forms.TextBox()
        Me.MsfPU = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TxtSalManCodeP = New System.Windows.Forms.TextBox()
        Me.CboPProduct = New System.Windows.Forms.ComboBox()
        Me.CboStockType = New System.Windows.Forms.ComboBox()
        Me.CboMethod = New System.Windows.Forms.ComboBox()
        Me.CboCashExchange = New System.Windows.Forms.ComboBox()
        Me.CboPRemarks = New System.Windows.Forms.ComboBox()
        Me.TabSR = New System.Windows.Forms.TabPage()
        Me.TxtSRBillNo = New System.Windows.Forms.TextBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.TxtTSalDiaAmtSR = New System.Windows.Forms.TextBox()
        Me.TxtTSalDiaWtSR = New System.Windows.Forms.TextBox()
        Me.TxtTSalStAmtSR = New System.Windows.Forms.TextBox()
        Me.TxtSalAmtWODiaStSr = New System.Windows.Forms.TextBox()
        Me.MsfSRDetails = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.cmdSR = New System.Windows.Forms.Button()
        Me.CboSubProduct = New System.Windows.Forms.ComboBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.DtpSRToDate = New System.Windows.Forms.DateTimePicker()
        Me.DtpSRFrDate = New System.Windows.Forms.DateTimePicker()
        Me.TextBox38 = New System.Windows.Forms.TextBox()
        Me.TextBox39 = New System.Windows.Forms.TextBox()
        Me.TextBox40 = New System.Windows.Forms.TextBox()
        Me.TxtTSalTotalSR = New System.Windows.Forms.TextBox()
        Me.TxtTSalTaxSR = New System.Windows.Forms.TextBox()
        Me.TxtTSalAmtSR = New System.Windows.Forms.TextBox()
        Me.TxtTSalDiscSR = New System.Windows.Forms.TextBox()
        Me.TxtTSalAmtWODiscSR = New System.Windows.Forms.TextBox()
        Me.TxtTPartlySalWtSR = New System.Windows.Forms.TextBox()
        Me.TxtTSalNetWtSR = New System.Windows.Forms.TextBox()
        Me.TxtTSalStWtSR = New System.Windows.Forms.TextBox()
        Me.TxtTSalGrsWtSR = New System.Windows.Forms.TextBox()
        Me.TxtTSalPcsSR = New System.Windows.Forms.TextBox()
        Me.MsfSR = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TxtSalManCodeR = New System.Windows.Forms.TextBox()
        Me.TabSStone = New System.Windows.Forms.TabPage()
        Me.PanelEstimate = New System.Windows.Forms.Panel()
        Me.LstStone = New System.Windows.Forms.ListView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TxtHMValCheck = New System.Windows.Forms.TextBox()
        Me.TxtMCValCheck = New System.Windows.Forms.TextBox()
        Me.TxtWasValCheck = New System.Windows.Forms.TextBox()
        Me.cusflx = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.PanelOrder = New System.Windows.Forms.GroupBox()
        Me.TxtBal = New System.Windows.Forms.TextBox()
        Me.TxtDr = New System.Windows.Forms.TextBox()
        Me.TxtCr = New System.Windows.Forms.TextBox()
        Me.Label183 = New System.Windows.Forms.Label()
        Me.Label184 = New System.Windows.Forms.Label()
        Me.Label185 = New System.Windows.Forms.Label()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label182 = New System.Windows.Forms.Label()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.CmbParty = New System.Windows.Forms.ComboBox()
        Me.Label181 = New System.Windows.Forms.Label()
        Me.CboOrderNo = New System.Windows.Forms.ComboBox()
        Me.Label180 = New System.Windows.Forms.Label()
        Me.FrameFinal = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LstCustomerThings = New System.Windows.Forms.ListView()
        Me.CboCusSubProName = New System.Windows.Forms.ComboBox()
        Me.CboCusProName = New System.Windows.Forms.ComboBox()
        Me.TxtCusTotal = New System.Windows.Forms.TextBox()
        Me.TxtCusRemarks = New System.Windows.Forms.TextBox()
        Me.Label178 = New System.Windows.Forms.Label()
        Me.DtpDueDate = New System.Windows.Forms.DateTimePicker()
        Me.TxtCusStnPcs = New System.Windows.Forms.TextBox()
        Me.TxtCusStnWtGm = New System.Windows.Forms.TextBox()
        Me.Label168 = New System.Windows.Forms.Label()
        Me.Label169 = New System.Windows.Forms.Label()
        Me.TxtCusPcs = New System.Windows.Forms.TextBox()
        Me.TxtCusDiaPcs = New System.Windows.Forms.TextBox()
        Me.TxtCusGWt = New System.Windows.Forms.TextBox()
        Me.TxtCusDiaWtCt = New System.Windows.Forms.TextBox()
        Me.TxtCusValuation = New System.Windows.Forms.TextBox()
        Me.Label170 = New System.Windows.Forms.Label()
        Me.Label171 = New System.Windows.Forms.Label()
        Me.Label172 = New System.Windows.Forms.Label()
        Me.Label173 = New System.Windows.Forms.Label()
        Me.Label174 = New System.Windows.Forms.Label()
        Me.Label175 = New System.Windows.Forms.Label()
        Me.Label177 = New System.Windows.Forms.Label()
        Me.Label179 = New System.Windows.Forms.Label()
        Me.Label176 = New System.Windows.Forms.Label()
        Me.FrameCustomer = New System.Windows.Forms.GroupBox()
        Me.CboAddressSearch = New System.Windows.Forms.ComboBox()
        Me.TxtPanNo = New System.Windows.Forms.TextBox()
        Me.TxtCusCode = New System.Windows.Forms.TextBox()
        Me.LblAddress = New System.Windows.Forms.Label()
        Me.TxtPhone = New System.Windows.Forms.TextBox()
        Me.TxtAddress3 = New System.Windows.Forms.TextBox()
        Me.TxtAddress2 = New System.Windows.Forms.TextBox()
        Me.CboCity = New System.Windows.Forms.ComboBox()
        Me.CboArea = New System.Windows.Forms.ComboBox()
        Me.TxtAddress1 = New System.Windows.Forms.TextBox()
        Me.TxtDoorNo = New System.Windows.Forms.TextBox()
        Me.TxtCo = New System.Windows.Forms.TextBox()
        Me.TxtName = New System.Windows.Forms.TextBox()
        Me.TxtPincode = New System.Windows.Forms.TextBox()
        Me.TxtCellNo = New System.Windows.Forms.TextBox()
        Me.LblCellNo = New System.Windows.Forms.Label()
        Me.LblPincode = New System.Windows.Forms.Label()
        Me.LblArea = New System.Windows.Forms.Label()
        Me.LblDoorNo = New System.Windows.Forms.Label()
        Me.LblCo = New System.Windows.Forms.Label()
        Me.Label186 = New System.Windows.Forms.Label()
        Me.Label187 = New System.Windows.Forms.Label()
        Me.Label188 = New System.Windows.Forms.Label()
        Me.Label189 = New System.Windows.Forms.Label()
        Me.Label190 = New System.Windows.Forms.Label()
        Me.LblCity = New System.Windows.Forms.Label()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.Label191 = New System.Windows.Forms.Label()
        Me.TxtDealerTagID = New System.Windows.Forms.TextBox()
        Me.Label165 = New System.Windows.Forms.Label()
        Me.Label163 = New System.Windows.Forms.Label()
        Me.LblTrans = New System.Windows.Forms.Label()
        Me.Label162 = New System.Windows.Forms.Label()
        Me.Label161 = New System.Windows.Forms.Label()
        Me.Label160 = New System.Windows.Forms.Label()
        Me.Label159 = New System.Windows.Forms.Label()
        Me.CboTransactionType = New System.Windows.Forms.ComboBox()
        Me.TxtPurity = New System.Windows.Forms.TextBox()
        Me.lblUserCode = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.CboSettings = New System.Windows.Forms.ComboBox()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.Label150 = New System.Windows.Forms.Label()
        Me.CboMC = New System.Windows.Forms.ComboBox()
        Me.Label147 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.TxtEstTotal = New System.Windows.Forms.TextBox()
        Me.Label164 = New System.Windows.Forms.Label()
        Me.PhotoPicture = New System.Windows.Forms.PictureBox()
        Me.TxtPurAmtWODiaSt = New System.Windows.Forms.TextBox()
        Me.Label157 = New System.Windows.Forms.Label()
        Me.TxtSalAmtWODiaSt = New System.Windows.Forms.TextBox()
        Me.Label156 = New System.Windows.Forms.Label()
        Me.Label155 = New System.Windows.Forms.Label()
        Me.Label154 = New System.Windows.Forms.Label()
        Me.TxtTotDiaWtGm = New System.Windows.Forms.TextBox()
        Me.TxtTotStWtGm = New System.Windows.Forms.TextBox()
        Me.TxtTotDiaWtTot = New System.Windows.Forms.TextBox()
        Me.TxtTotStWtTot = New System.Windows.Forms.TextBox()
        Me.TxtTotDiaWtCt = New System.Windows.Forms.TextBox()
        Me.TxtTotStWtCt = New System.Windows.Forms.TextBox()
        Me.TxtPurDiaAmt = New System.Windows.Forms.TextBox()
        Me.Label146 = New System.Windows.Forms.Label()
        Me.TxtPurDiaWt = New System.Windows.Forms.TextBox()
        Me.Label145 = New System.Windows.Forms.Label()
        Me.TxtPurStAmt = New System.Windows.Forms.TextBox()
        Me.Label144 = New System.Windows.Forms.Label()
        Me.TxtPurStWt = New System.Windows.Forms.TextBox()
        Me.Label143 = New System.Windows.Forms.Label()
        Me.Label142 = New System.Windows.Forms.Label()
        Me.Label141 = New System.Windows.Forms.Label()
        Me.Label140 = New System.Windows.Forms.Label()
        Me.Label139 = New System.Windows.Forms.Label()
        Me.Label138 = New System.Windows.Forms.Label()
        Me.Label137 = New System.Windows.Forms.Label()
        Me.TextBox51 = New System.Windows.Forms.TextBox()
        Me.TextBox52 = New System.Windows.Forms.TextBox()
        Me.TextBox53 = New System.Windows.Forms.TextBox()
        Me.TextBox54 = New System.Windows.Forms.TextBox()
        Me.TextBox55 = New System.Windows.Forms.TextBox()
        Me.TxtOtherAmt = New System.Windows.Forms.TextBox()
        Me.TxtTSalStAmt = New System.Windows.Forms.TextBox()
        Me.TextBox56 = New System.Windows.Forms.TextBox()
        Me.TxtTSalDiaAmt = New System.Windows.Forms.TextBox()
        Me.TextBox57 = New System.Windows.Forms.TextBox()
        Me.TxtTSalDiaWt = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TxtTotStWt = New System.Windows.Forms.TextBox()
        Me.TxtTotStAmt = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TxtTotDiaWt = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TxtTotDiaAmt = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label152 = New System.Windows.Forms.Label()
        Me.Label153 = New System.Windows.Forms.Label()
        Me.Label135 = New System.Windows.Forms.Label()
        Me.Label136 = New System.Windows.Forms.Label()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TextBox58 = New System.Windows.Forms.TextBox()
        Me.TextBox59 = New System.Windows.Forms.TextBox()
        Me.TextBox60 = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TxtWasPcs = New System.Windows.Forms.TextBox()
        Me.TxtWasFix = New System.Windows.Forms.TextBox()
        Me.TxtWasPer = New System.Windows.Forms.TextBox()
        Me.TxtWasgm = New System.Windows.Forms.TextBox()
        Me.TxtHMpcs = New System.Windows.Forms.TextBox()
        Me.TxtHMfix = New System.Windows.Forms.TextBox()
        Me.TxtHMper = New System.Windows.Forms.TextBox()
        Me.TxtHMgm = New System.Windows.Forms.TextBox()
        Me.TxtMCpcs = New System.Windows.Forms.TextBox()
        Me.TxtMCfix = New System.Windows.Forms.TextBox()
        Me.TxtMCper = New System.Windows.Forms.TextBox()
        Me.TxtMCgm = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label130 = New System.Windows.Forms.Label()
        Me.CboSize = New System.Windows.Forms.ComboBox()
        Me.CboTagType = New System.Windows.Forms.ComboBox()
        Me.TxtOrdRepNo = New System.Windows.Forms.TextBox()
        Me.TxtRateId = New System.Windows.Forms.TextBox()
        Me.TextBox61 = New System.Windows.Forms.TextBox()
        Me.TextBox62 = New System.Windows.Forms.TextBox()
        Me.TextBox63 = New System.Windows.Forms.TextBox()
        Me.TextBox64 = New System.Windows.Forms.TextBox()
        Me.TextBox65 = New System.Windows.Forms.TextBox()
        Me.CboSubProName = New System.Windows.Forms.ComboBox()
        Me.CboProName = New System.Windows.Forms.ComboBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.TextBox66 = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.TxtSilverBullion = New System.Windows.Forms.TextBox()
        Me.TxtGoldBullion = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txtEstNo = New System.Windows.Forms.TextBox()
        Me.TxtDiaTax = New System.Windows.Forms.TextBox()
        Me.TxtStnTax = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label131 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.CboWas = New System.Windows.Forms.ComboBox()
        Me.CboHm = New System.Windows.Forms.ComboBox()
        Me.Label148 = New System.Windows.Forms.Label()
        Me.Label149 = New System.Windows.Forms.Label()
        Me.TxtTagGrsWt = New System.Windows.Forms.TextBox()
        Me.TxtTagPcs = New System.Windows.Forms.TextBox()
        Me.TxtTagDiaWt = New System.Windows.Forms.TextBox()
        Me.TxtTagStWt = New System.Windows.Forms.TextBox()
        Me.TxtTagDiaAmt = New System.Windows.Forms.TextBox()
        Me.TxtTagStAmt = New System.Windows.Forms.TextBox()
        Me.TxtTagNetWt = New System.Windows.Forms.TextBox()
        Me.TxtTagRateId = New System.Windows.Forms.TextBox()
        Me.TxtTagStPcs = New System.Windows.Forms.TextBox()
        Me.TxtTagDiaPcs = New System.Windows.Forms.TextBox()
        Me.TxtStonePcs = New System.Windows.Forms.TextBox()
        Me.TxtDiamondPcs = New System.Windows.Forms.TextBox()
        Me.Label215 = New System.Windows.Forms.Label()
        Me.Label214 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.TxtWasVal = New System.Windows.Forms.TextBox()
        Me.TxtWasAmt = New System.Windows.Forms.TextBox()
        Me.ChkSalWasGrsWt = New System.Windows.Forms.CheckBox()
        Me.TxtPictPath = New System.Windows.Forms.TextBox()
        Me.TabPStone = New System.Windows.Forms.TabPage()
        Me.LstPurStone = New System.Windows.Forms.ListView()
        Me.TxtMakerP = New System.Windows.Forms.TextBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.TxtStTaxsP = New System.Windows.Forms.TextBox()
        Me.TxtStAmtWOTaxP = New System.Windows.Forms.TextBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.CboStSizeP = New System.Windows.Forms.ComboBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.LstStP = New System.Windows.Forms.ListView()
        Me.ListView3 = New System.Windows.Forms.ListView()
        Me.CboStSubcodeP = New System.Windows.Forms.ComboBox()
        Me.TxtStAmtP = New System.Windows.Forms.TextBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.TxtStRateP = New System.Windows.Forms.TextBox()
        Me.TxtStWtP = New System.Windows.Forms.TextBox()
        Me.TxtStPcsP = New System.Windows.Forms.TextBox()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.CboPCWP = New System.Windows.Forms.ComboBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.CboStProcodeP = New System.Windows.Forms.ComboBox()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TxtNames = New System.Windows.Forms.TextBox()
        Me.TxtEstTime = New System.Windows.Forms.TextBox()
        Me.TxtEstFrom = New System.Windows.Forms.TextBox()
        Me.TxtCell = New System.Windows.Forms.TextBox()
        Me.TxtCusID = New System.Windows.Forms.TextBox()
        Me.TxtRecIssNo = New System.Windows.Forms.TextBox()
        Me.RadioShow = New System.Windows.Forms.RadioButton()
        Me.RadioModify = New System.Windows.Forms.RadioButton()
        Me.RadioNew = New System.Windows.Forms.RadioButton()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdReSet = New System.Windows.Forms.Button()
        Me.cmdlogin = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CboBranchV = New System.Windows.Forms.ComboBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.TxtCrOpeBalance = New System.Windows.Forms.TextBox()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.TxtLastVisitDate = New System.Windows.Forms.TextBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.TxtChitCard = New System.Windows.Forms.TextBox()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.TxtChitDiscount = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtSavClosingNo = New System.Windows.Forms.TextBox()
        Me.TxtEstChitAmount = New System.Windows.Forms.TextBox()
        Me.Label219 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.FrameView = New System.Windows.Forms.Panel()
        Me.DataSalView = New System.Windows.Forms.DataGridView()
        Me.DataView = New System.Windows.Forms.DataGridView()
        Me.FrameCustomerE = New System.Windows.Forms.GroupBox()
        Me.CusflxE = New System.Windows.Forms.ListView()
        Me.TxtPanNoE = New System.Windows.Forms.TextBox()
        Me.TxtCusCodeE = New System.Windows.Forms.TextBox()
        Me.Label193 = New System.Windows.Forms.Label()
        Me.Label194 = New System.Windows.Forms.Label()
        Me.TxtPhoneE = New System.Windows.Forms.TextBox()
        Me.TxtAdd3E = New System.Windows.Forms.TextBox()
        Me.TxtAdd2E = New System.Windows.Forms.TextBox()
        Me.CboCityE = New System.Windows.Forms.ComboBox()
        Me.CboAreaE = New System.Windows.Forms.ComboBox()
        Me.TxtAdd1E = New System.Windows.Forms.TextBox()
        Me.TxtDoorNoE = New System.Windows.Forms.TextBox()
        Me.TxtCoE = New System.Windows.Forms.TextBox()
        Me.TxtNameE = New System.Windows.Forms.TextBox()
        Me.TxtPinCodeE = New System.Windows.Forms.TextBox()
        Me.TxtCellE = New System.Windows.Forms.TextBox()
        Me.Label195 = New System.Windows.Forms.Label()
        Me.Label196 = New System.Windows.Forms.Label()
        Me.Label197 = New System.Windows.Forms.Label()
        Me.Label198 = New System.Windows.Forms.Label()
        Me.Label199 = New System.Windows.Forms.Label()
        Me.Label200 = New System.Windows.Forms.Label()
        Me.Label201 = New System.Windows.Forms.Label()
        Me.Label202 = New System.Windows.Forms.Label()
        Me.Label203 = New System.Windows.Forms.Label()
        Me.Label204 = New System.Windows.Forms.Label()
        Me.ChkAddressE = New System.Windows.Forms.CheckBox()
        Me.cbosubProductv = New System.Windows.Forms.ComboBox()
        Me.CmbParty1 = New System.Windows.Forms.ComboBox()
        Me.Label205 = New System.Windows.Forms.Label()
        Me.TxtSearchBillNoTo = New System.Windows.Forms.TextBox()
        Me.DtpViewTo = New System.Windows.Forms.DateTimePicker()
        Me.TxtToAmt = New System.Windows.Forms.TextBox()
        Me.TxtFrAmt = New System.Windows.Forms.TextBox()
        Me.TxtSearchBillNo = New System.Windows.Forms.TextBox()
        Me.Label206 = New System.Windows.Forms.Label()
        Me.Label207 = New System.Windows.Forms.Label()
        Me.Label208 = New System.Windows.Forms.Label()
        Me.Label209 = New System.Windows.Forms.Label()
        Me.cbouser = New System.Windows.Forms.ComboBox()
        Me.CboNode = New System.Windows.Forms.ComboBox()
        Me.Label210 = New System.Windows.Forms.Label()
        Me.DtpView = New System.Windows.Forms.DateTimePicker()
        Me.Label211 = New System.Windows.Forms.Label()
        Me.Label212 = New System.Windows.Forms.Label()
        Me.CboViewType = New System.Windows.Forms.ComboBox()
        Me.Label213 = New System.Windows.Forms.Label()
        Me.CboCashCounter = New System.Windows.Forms.ComboBox()
        Me.MsfTagedShow = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.MsfTagID = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.FirstFrame.SuspendLayout()
        Me.FrameChit.SuspendLayout()
        CType(Me.DataColl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfChitWas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfChit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFind.SuspendLayout()
        Me.FrameWastage.SuspendLayout()
        CType(Me.MsfWastage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfSaProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabEstimate.SuspendLayout()
        Me.TabSA.SuspendLayout()
        CType(Me.MsfSA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPU.SuspendLayout()
        CType(Me.MsfPU, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabSR.SuspendLayout()
        CType(Me.MsfSRDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfSR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabSStone.SuspendLayout()
        Me.PanelEstimate.SuspendLayout()
        CType(Me.cusflx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOrder.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameFinal.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.FrameCustomer.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPStone.SuspendLayout()
        Me.FrameView.SuspendLayout()
        CType(Me.DataSalView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameCustomerE.SuspendLayout()
        CType(Me.MsfTagedShow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfTagID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FirstFrame
        '
        Me.FirstFrame.BackColor = System.Drawing.Color.Transparent
        Me.FirstFrame.Controls.Add(Me.FrameWastage)
        Me.FirstFrame.Controls.Add(Me.TxtDiscount)
        Me.FirstFrame.Controls.Add(Me.FrameChit)
        Me.FirstFrame.Controls.Add(Me.MsfChitWas)
        Me.FirstFrame.Controls.Add(Me.MsfChit)
        Me.FirstFrame.Controls.Add(Me.PanelFind)
        Me.FirstFrame.Controls.Add(Me.CboViewTypeV)
        Me.FirstFrame.Controls.Add(Me.LstSales)
        Me.FirstFrame.Controls.Add(Me.LstPurchase)
        Me.FirstFrame.Controls.Add(Me.LblSavExist)
        Me.FirstFrame.Controls.Add(Me.MsfView)
        Me.FirstFrame.Controls.Add(Me.CboOnlineType)
        Me.FirstFrame.Controls.Add(Me.Label5)
        Me.FirstFrame.Controls.Add(Me.MsfSaProduct)
        Me.FirstFrame.Controls.Add(Me.TxtStaffName)
        Me.FirstFrame.Controls.Add(Me.Button3)
        Me.FirstFrame.Controls.Add(Me.Button4)
        Me.FirstFrame.Controls.Add(Me.Button5)
        Me.FirstFrame.Controls.Add(Me.DtpBillDate)
        Me.FirstFrame.Controls.Add(Me.TxtPanNo1)
        Me.FirstFrame.Controls.Add(Me.Label23)
        Me.FirstFrame.Controls.Add(Me.Label22)
        Me.FirstFrame.Controls.Add(Me.Label21)
        Me.FirstFrame.Controls.Add(Me.TxtSilverRate)
        Me.FirstFrame.Controls.Add(Me.TxtGoldRate)
        Me.FirstFrame.Controls.Add(Me.TxtPayAmount)
        Me.FirstFrame.Controls.Add(Me.TxtRecAmount)
        Me.FirstFrame.Controls.Add(Me.TxtEstPNetAmount)
        Me.FirstFrame.Controls.Add(Me.TxtEstPDiscount)
        Me.FirstFrame.Controls.Add(Me.TxtEstPAmount)
        Me.FirstFrame.Controls.Add(Me.TxtEstSNetAmount)
        Me.FirstFrame.Controls.Add(Me.TxtEstDiscount)
        Me.FirstFrame.Controls.Add(Me.TxtEstSRAmount)
        Me.FirstFrame.Controls.Add(Me.TxtEstSAmount)
        Me.FirstFrame.Controls.Add(Me.Label20)
        Me.FirstFrame.Controls.Add(Me.Label19)
        Me.FirstFrame.Controls.Add(Me.Label18)
        Me.FirstFrame.Controls.Add(Me.Label17)
        Me.FirstFrame.Controls.Add(Me.Label14)
        Me.FirstFrame.Controls.Add(Me.Label13)
        Me.FirstFrame.Controls.Add(Me.Label12)
        Me.FirstFrame.Controls.Add(Me.Label11)
        Me.FirstFrame.Controls.Add(Me.Label10)
        Me.FirstFrame.Controls.Add(Me.Label9)
        Me.FirstFrame.Controls.Add(Me.Label8)
        Me.FirstFrame.Controls.Add(Me.LstAddress)
        Me.FirstFrame.Controls.Add(Me.TabEstimate)
        Me.FirstFrame.Controls.Add(Me.TxtNames)
        Me.FirstFrame.Controls.Add(Me.TxtEstTime)
        Me.FirstFrame.Controls.Add(Me.TxtEstFrom)
        Me.FirstFrame.Controls.Add(Me.TxtCell)
        Me.FirstFrame.Controls.Add(Me.TxtCusID)
        Me.FirstFrame.Controls.Add(Me.TxtRecIssNo)
        Me.FirstFrame.Controls.Add(Me.RadioShow)
        Me.FirstFrame.Controls.Add(Me.RadioModify)
        Me.FirstFrame.Controls.Add(Me.RadioNew)
        Me.FirstFrame.Controls.Add(Me.cmdSave)
        Me.FirstFrame.Controls.Add(Me.cmdReSet)
        Me.FirstFrame.Controls.Add(Me.cmdlogin)
        Me.FirstFrame.Controls.Add(Me.Label7)
        Me.FirstFrame.Controls.Add(Me.Label6)
        Me.FirstFrame.Controls.Add(Me.Label4)
        Me.FirstFrame.Controls.Add(Me.Label3)
        Me.FirstFrame.Controls.Add(Me.Label2)
        Me.FirstFrame.Controls.Add(Me.Label1)
        Me.FirstFrame.Controls.Add(Me.CboBranchV)
        Me.FirstFrame.Controls.Add(Me.Label71)
        Me.FirstFrame.Controls.Add(Me.TxtCrOpeBalance)
        Me.FirstFrame.Controls.Add(Me.TextBox20)
        Me.FirstFrame.Controls.Add(Me.TxtLastVisitDate)
        Me.FirstFrame.Controls.Add(Me.Label72)
        Me.FirstFrame.Controls.Add(Me.Label97)
        Me.FirstFrame.Controls.Add(Me.TxtChitCard)
        Me.FirstFrame.Controls.Add(Me.Label103)
        Me.FirstFrame.Controls.Add(Me.TxtChitDiscount)
        Me.FirstFrame.Controls.Add(Me.Label15)
        Me.FirstFrame.Controls.Add(Me.TxtSavClosingNo)
        Me.FirstFrame.Controls.Add(Me.TxtEstChitAmount)
        Me.FirstFrame.Controls.Add(Me.Label219)
        Me.FirstFrame.Controls.Add(Me.Label16)
        Me.FirstFrame.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.FirstFrame.Location = New System.Drawing.Point(0, 5)
        Me.FirstFrame.Name = "FirstFrame"
        Me.FirstFrame.Size = New System.Drawing.Size(1234, 557)
        Me.FirstFrame.TabIndex = 0
        '
        'TxtDiscount
        '
        Me.TxtDiscount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtDiscount.Location = New System.Drawing.Point(88, 461)
        Me.TxtDiscount.Name = "TxtDiscount"
        Me.TxtDiscount.Size = New System.Drawing.Size(217, 26)
        Me.TxtDiscount.TabIndex = 750
        '
        'FrameChit
        '
        Me.FrameChit.BackColor = System.Drawing.Color.Transparent
        Me.FrameChit.Controls.Add(Me.LstCollection)
        Me.FrameChit.Controls.Add(Me.DataColl)
        Me.FrameChit.Controls.Add(Me.TxtSavNo)
        Me.FrameChit.Controls.Add(Me.TxtChitTotNos)
        Me.FrameChit.Controls.Add(Me.Label98)
        Me.FrameChit.Controls.Add(Me.LstChit)
        Me.FrameChit.Controls.Add(Me.TxtSlipNo)
        Me.FrameChit.Controls.Add(Me.TxtChitTotAmt)
        Me.FrameChit.Controls.Add(Me.Label99)
        Me.FrameChit.Controls.Add(Me.Label100)
        Me.FrameChit.Controls.Add(Me.Label101)
        Me.FrameChit.Controls.Add(Me.Label102)
        Me.FrameChit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameChit.Location = New System.Drawing.Point(990, 176)
        Me.FrameChit.Name = "FrameChit"
        Me.FrameChit.Size = New System.Drawing.Size(235, 204)
        Me.FrameChit.TabIndex = 745
        Me.FrameChit.TabStop = False
        Me.FrameChit.Visible = False
        '
        'LstCollection
        '
        Me.LstCollection.AllowColumnReorder = True
        Me.LstCollection.AllowDrop = True
        Me.LstCollection.AutoArrange = False
        Me.LstCollection.BackColor = System.Drawing.Color.White
        Me.LstCollection.BackgroundImageTiled = True
        Me.LstCollection.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstCollection.ForeColor = System.Drawing.Color.Black
        Me.LstCollection.FullRowSelect = True
        Me.LstCollection.GridLines = True
        Me.LstCollection.LabelEdit = True
        Me.LstCollection.Location = New System.Drawing.Point(101, 85)
        Me.LstCollection.MultiSelect = False
        Me.LstCollection.Name = "LstCollection"
        Me.LstCollection.Size = New System.Drawing.Size(32, 35)
        Me.LstCollection.TabIndex = 532
        Me.LstCollection.UseCompatibleStateImageBehavior = False
        Me.LstCollection.View = System.Windows.Forms.View.Details
        Me.LstCollection.Visible = False
        '
        'DataColl
        '
        Me.DataColl.AllowUserToDeleteRows = False
        Me.DataColl.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataColl.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataColl.Location = New System.Drawing.Point(-83, 5)
        Me.DataColl.MultiSelect = False
        Me.DataColl.Name = "DataColl"
        Me.DataColl.ReadOnly = True
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataColl.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataColl.Size = New System.Drawing.Size(400, 195)
        Me.DataColl.TabIndex = 88
        Me.DataColl.Visible = False
        '
        'TxtSavNo
        '
        Me.TxtSavNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSavNo.Location = New System.Drawing.Point(130, 24)
        Me.TxtSavNo.Name = "TxtSavNo"
        Me.TxtSavNo.Size = New System.Drawing.Size(101, 20)
        Me.TxtSavNo.TabIndex = 61
        Me.TxtSavNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtChitTotNos
        '
        Me.TxtChitTotNos.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChitTotNos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChitTotNos.Location = New System.Drawing.Point(46, 181)
        Me.TxtChitTotNos.Name = "TxtChitTotNos"
        Me.TxtChitTotNos.Size = New System.Drawing.Size(48, 20)
        Me.TxtChitTotNos.TabIndex = 59
        Me.TxtChitTotNos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label98.ForeColor = System.Drawing.Color.Blue
        Me.Label98.Location = New System.Drawing.Point(-2, 184)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(53, 13)
        Me.Label98.TabIndex = 60
        Me.Label98.Text = "Total Nos"
        '
        'LstChit
        '
        Me.LstChit.AllowColumnReorder = True
        Me.LstChit.AllowDrop = True
        Me.LstChit.AutoArrange = False
        Me.LstChit.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstChit.BackgroundImageTiled = True
        Me.LstChit.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstChit.ForeColor = System.Drawing.Color.Black
        Me.LstChit.FullRowSelect = True
        Me.LstChit.GridLines = True
        Me.LstChit.LabelEdit = True
        Me.LstChit.Location = New System.Drawing.Point(3, 47)
        Me.LstChit.MultiSelect = False
        Me.LstChit.Name = "LstChit"
        Me.LstChit.Size = New System.Drawing.Size(228, 130)
        Me.LstChit.TabIndex = 58
        Me.LstChit.UseCompatibleStateImageBehavior = False
        Me.LstChit.View = System.Windows.Forms.View.Details
        '
        'TxtSlipNo
        '
        Me.TxtSlipNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSlipNo.Location = New System.Drawing.Point(28, 24)
        Me.TxtSlipNo.Name = "TxtSlipNo"
        Me.TxtSlipNo.Size = New System.Drawing.Size(66, 20)
        Me.TxtSlipNo.TabIndex = 54
        Me.TxtSlipNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtChitTotAmt
        '
        Me.TxtChitTotAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChitTotAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChitTotAmt.Location = New System.Drawing.Point(130, 181)
        Me.TxtChitTotAmt.Name = "TxtChitTotAmt"
        Me.TxtChitTotAmt.Size = New System.Drawing.Size(101, 20)
        Me.TxtChitTotAmt.TabIndex = 51
        Me.TxtChitTotAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label99.ForeColor = System.Drawing.Color.Blue
        Me.Label99.Location = New System.Drawing.Point(92, 184)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(43, 13)
        Me.Label99.TabIndex = 55
        Me.Label99.Text = "Amount"
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label100.ForeColor = System.Drawing.Color.Blue
        Me.Label100.Location = New System.Drawing.Point(-2, 27)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(35, 13)
        Me.Label100.TabIndex = 57
        Me.Label100.Text = "R_No"
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label101.ForeColor = System.Drawing.Color.Blue
        Me.Label101.Location = New System.Drawing.Point(90, 27)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(46, 13)
        Me.Label101.TabIndex = 62
        Me.Label101.Text = "Sav_No"
        '
        'Label102
        '
        Me.Label102.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label102.ForeColor = System.Drawing.Color.Blue
        Me.Label102.Location = New System.Drawing.Point(-3, 7)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(235, 16)
        Me.Label102.TabIndex = 63
        Me.Label102.Text = "CHIT DETAILS"
        Me.Label102.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MsfChitWas
        '
        Me.MsfChitWas.BackColor = System.Drawing.Color.White
        Me.MsfChitWas.ColumnInfo = "7,1,0,0,0,115,Columns:"
        Me.MsfChitWas.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfChitWas.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfChitWas.Location = New System.Drawing.Point(8, 264)
        Me.MsfChitWas.Name = "MsfChitWas"
        Me.MsfChitWas.Rows.DefaultSize = 23
        Me.MsfChitWas.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MsfChitWas.Size = New System.Drawing.Size(98, 111)
        Me.MsfChitWas.StyleInfo = resources.GetString("MsfChitWas.StyleInfo")
        Me.MsfChitWas.TabIndex = 744
        Me.MsfChitWas.Visible = False
        '
        'MsfChit
        '
        Me.MsfChit.BackColor = System.Drawing.Color.PowderBlue
        Me.MsfChit.ColumnInfo = "7,1,0,0,0,105,Columns:"
        Me.MsfChit.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfChit.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfChit.Location = New System.Drawing.Point(8, 175)
        Me.MsfChit.Name = "MsfChit"
        Me.MsfChit.Rows.DefaultSize = 21
        Me.MsfChit.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MsfChit.Size = New System.Drawing.Size(98, 199)
        Me.MsfChit.StyleInfo = resources.GetString("MsfChit.StyleInfo")
        Me.MsfChit.TabIndex = 743
        Me.MsfChit.Visible = False
        '
        'PanelFind
        '
        Me.PanelFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelFind.Controls.Add(Me.CboFind)
        Me.PanelFind.Location = New System.Drawing.Point(305, 22)
        Me.PanelFind.Name = "PanelFind"
        Me.PanelFind.Size = New System.Drawing.Size(78, 65)
        Me.PanelFind.TabIndex = 483
        Me.PanelFind.Visible = False
        '
        'CboFind
        '
        Me.CboFind.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CboFind.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboFind.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CboFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboFind.FormattingEnabled = True
        Me.CboFind.Location = New System.Drawing.Point(2, 0)
        Me.CboFind.Name = "CboFind"
        Me.CboFind.Size = New System.Drawing.Size(378, 23)
        Me.CboFind.TabIndex = 11
        '
        'CboViewTypeV
        '
        Me.CboViewTypeV.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboViewTypeV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboViewTypeV.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboViewTypeV.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboViewTypeV.FormattingEnabled = True
        Me.CboViewTypeV.Location = New System.Drawing.Point(1010, 517)
        Me.CboViewTypeV.Name = "CboViewTypeV"
        Me.CboViewTypeV.Size = New System.Drawing.Size(217, 24)
        Me.CboViewTypeV.TabIndex = 731
        '
        'FrameWastage
        '
        Me.FrameWastage.Controls.Add(Me.Button2)
        Me.FrameWastage.Controls.Add(Me.Button6)
        Me.FrameWastage.Controls.Add(Me.LblProduct)
        Me.FrameWastage.Controls.Add(Me.MsfWastage)
        Me.FrameWastage.Controls.Add(Me.LstSt)
        Me.FrameWastage.Controls.Add(Me.CboStProcode)
        Me.FrameWastage.Controls.Add(Me.Label65)
        Me.FrameWastage.Controls.Add(Me.TxtMaker)
        Me.FrameWastage.Controls.Add(Me.Label58)
        Me.FrameWastage.Controls.Add(Me.Label192)
        Me.FrameWastage.Controls.Add(Me.Label57)
        Me.FrameWastage.Controls.Add(Me.Label56)
        Me.FrameWastage.Controls.Add(Me.Label151)
        Me.FrameWastage.Controls.Add(Me.TxtStTaxs)
        Me.FrameWastage.Controls.Add(Me.Label30)
        Me.FrameWastage.Controls.Add(Me.TxtStAmtWOTax)
        Me.FrameWastage.Controls.Add(Me.CboPCW)
        Me.FrameWastage.Controls.Add(Me.Label166)
        Me.FrameWastage.Controls.Add(Me.Label29)
        Me.FrameWastage.Controls.Add(Me.TxtStPcs)
        Me.FrameWastage.Controls.Add(Me.TxtStWt)
        Me.FrameWastage.Controls.Add(Me.TxtStRate)
        Me.FrameWastage.Controls.Add(Me.Label32)
        Me.FrameWastage.Controls.Add(Me.TxtStAmt)
        Me.FrameWastage.Controls.Add(Me.CboStSubcode)
        Me.FrameWastage.Controls.Add(Me.Label158)
        Me.FrameWastage.Controls.Add(Me.CboStSize)
        Me.FrameWastage.Controls.Add(Me.Label167)
        Me.FrameWastage.Location = New System.Drawing.Point(1, 2)
        Me.FrameWastage.Name = "FrameWastage"
        Me.FrameWastage.Size = New System.Drawing.Size(104, 40)
        Me.FrameWastage.TabIndex = 669
        Me.FrameWastage.Visible = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.Blue
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(214, 453)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(84, 30)
        Me.Button2.TabIndex = 534
        Me.Button2.Text = "Close"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button6.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.ForeColor = System.Drawing.Color.Blue
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.Location = New System.Drawing.Point(127, 453)
        Me.Button6.Name = "Button6"
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
        InitializeComponentPart7()
        InitializeComponentPart8()
    End Sub

End Class
