Partial Class FrmJewelleryBranchIssueT
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.FirstFrame = New System.Windows.Forms.Panel
        Me.ChkBranchIssue = New System.Windows.Forms.CheckBox
        Me.TxtFormNo = New System.Windows.Forms.TextBox
        Me.CboFormType = New System.Windows.Forms.ComboBox
        Me.TxtBags = New System.Windows.Forms.TextBox
        Me.CboTransport = New System.Windows.Forms.ComboBox
        Me.Label224 = New System.Windows.Forms.Label
        Me.DtpLRDate = New System.Windows.Forms.DateTimePicker
        Me.TxtLRNO = New System.Windows.Forms.TextBox
        Me.Label225 = New System.Windows.Forms.Label
        Me.Label226 = New System.Windows.Forms.Label
        Me.Label227 = New System.Windows.Forms.Label
        Me.Label228 = New System.Windows.Forms.Label
        Me.Label222 = New System.Windows.Forms.Label
        Me.Label221 = New System.Windows.Forms.Label
        Me.TxtSalesMan = New System.Windows.Forms.TextBox
        Me.CboToBranch = New System.Windows.Forms.ComboBox
        Me.PanelFind = New System.Windows.Forms.Panel
        Me.CboFind = New System.Windows.Forms.ComboBox
        Me.MsfCustomerDetails = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.CboOccupation = New System.Windows.Forms.ComboBox
        Me.ChkEstimateFill = New System.Windows.Forms.CheckBox
        Me.FrameBank = New System.Windows.Forms.GroupBox
        Me.CboChequeBank = New System.Windows.Forms.ComboBox
        Me.LstSales = New System.Windows.Forms.ListView
        Me.LstPurStone = New System.Windows.Forms.ListView
        Me.LstPurchase = New System.Windows.Forms.ListView
        Me.LstCollection = New System.Windows.Forms.ListView
        Me.DtpChqDate = New System.Windows.Forms.DateTimePicker
        Me.TxtBankCharges = New System.Windows.Forms.TextBox
        Me.TxtBankTotNos = New System.Windows.Forms.TextBox
        Me.Label109 = New System.Windows.Forms.Label
        Me.TxtBankTotAmt = New System.Windows.Forms.TextBox
        Me.Label110 = New System.Windows.Forms.Label
        Me.LstBank = New System.Windows.Forms.ListView
        Me.Label111 = New System.Windows.Forms.Label
        Me.TxtChqNo = New System.Windows.Forms.TextBox
        Me.TxtChqAmt = New System.Windows.Forms.TextBox
        Me.CboBank = New System.Windows.Forms.ComboBox
        Me.Label112 = New System.Windows.Forms.Label
        Me.Label113 = New System.Windows.Forms.Label
        Me.TxtBankCharge = New System.Windows.Forms.TextBox
        Me.Label114 = New System.Windows.Forms.Label
        Me.Label115 = New System.Windows.Forms.Label
        Me.Label217 = New System.Windows.Forms.Label
        Me.CboTaxType = New System.Windows.Forms.ComboBox
        Me.CboBranch = New System.Windows.Forms.ComboBox
        Me.LblSavExist = New System.Windows.Forms.Label
        Me.TxtVoucherNo = New System.Windows.Forms.TextBox
        Me.Label216 = New System.Windows.Forms.Label
        Me.MsfAdvance = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.CboBranchV = New System.Windows.Forms.ComboBox
        Me.CusFlx1 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.cusflx = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TxtNodeId = New System.Windows.Forms.TextBox
        Me.FrameCustomer = New System.Windows.Forms.GroupBox
        Me.CboSalutation = New System.Windows.Forms.ComboBox
        Me.TxtPanNo = New System.Windows.Forms.TextBox
        Me.TxtCusCode = New System.Windows.Forms.TextBox
        Me.LblAddress = New System.Windows.Forms.Label
        Me.TxtPhone = New System.Windows.Forms.TextBox
        Me.TxtAddress3 = New System.Windows.Forms.TextBox
        Me.TxtAddress2 = New System.Windows.Forms.TextBox
        Me.CboCity = New System.Windows.Forms.ComboBox
        Me.CboArea = New System.Windows.Forms.ComboBox
        Me.TxtAddress1 = New System.Windows.Forms.TextBox
        Me.TxtDoorNo = New System.Windows.Forms.TextBox
        Me.TxtCo = New System.Windows.Forms.TextBox
        Me.TxtName = New System.Windows.Forms.TextBox
        Me.TxtPincode = New System.Windows.Forms.TextBox
        Me.TxtCellNo = New System.Windows.Forms.TextBox
        Me.LblCellNo = New System.Windows.Forms.Label
        Me.LblPincode = New System.Windows.Forms.Label
        Me.LblArea = New System.Windows.Forms.Label
        Me.LblDoorNo = New System.Windows.Forms.Label
        Me.LblCo = New System.Windows.Forms.Label
        Me.Label186 = New System.Windows.Forms.Label
        Me.Label187 = New System.Windows.Forms.Label
        Me.Label188 = New System.Windows.Forms.Label
        Me.Label189 = New System.Windows.Forms.Label
        Me.Label190 = New System.Windows.Forms.Label
        Me.LblCity = New System.Windows.Forms.Label
        Me.Label210 = New System.Windows.Forms.Label
        Me.MsfView = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TxtGSTNo = New System.Windows.Forms.TextBox
        Me.TxtAadharNo = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.TextBox29 = New System.Windows.Forms.TextBox
        Me.TextBox30 = New System.Windows.Forms.TextBox
        Me.Label123 = New System.Windows.Forms.Label
        Me.TextBox31 = New System.Windows.Forms.TextBox
        Me.Label124 = New System.Windows.Forms.Label
        Me.ListView2 = New System.Windows.Forms.ListView
        Me.Label125 = New System.Windows.Forms.Label
        Me.TextBox32 = New System.Windows.Forms.TextBox
        Me.TextBox34 = New System.Windows.Forms.TextBox
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.Label126 = New System.Windows.Forms.Label
        Me.Label127 = New System.Windows.Forms.Label
        Me.TextBox36 = New System.Windows.Forms.TextBox
        Me.Label128 = New System.Windows.Forms.Label
        Me.Label129 = New System.Windows.Forms.Label
        Me.CboCashCounter = New System.Windows.Forms.ComboBox
        Me.CboOnlineType = New System.Windows.Forms.ComboBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TxtAmount = New System.Windows.Forms.TextBox
        Me.PhotoPictureLogo = New System.Windows.Forms.PictureBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label92 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label93 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.DtpChildDob = New System.Windows.Forms.MaskedTextBox
        Me.DtpWeddingDate = New System.Windows.Forms.MaskedTextBox
        Me.Label103 = New System.Windows.Forms.Label
        Me.CboReligion = New System.Windows.Forms.ComboBox
        Me.Label104 = New System.Windows.Forms.Label
        Me.Label105 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label94 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.Label95 = New System.Windows.Forms.Label
        Me.Label96 = New System.Windows.Forms.Label
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.TextBox14 = New System.Windows.Forms.TextBox
        Me.TextBox15 = New System.Windows.Forms.TextBox
        Me.TextBox16 = New System.Windows.Forms.TextBox
        Me.Label97 = New System.Windows.Forms.Label
        Me.Label98 = New System.Windows.Forms.Label
        Me.Label99 = New System.Windows.Forms.Label
        Me.Label100 = New System.Windows.Forms.Label
        Me.LblName = New System.Windows.Forms.Label
        Me.Label101 = New System.Windows.Forms.Label
        Me.Label102 = New System.Windows.Forms.Label
        Me.Label106 = New System.Windows.Forms.Label
        Me.Label107 = New System.Windows.Forms.Label
        Me.Label108 = New System.Windows.Forms.Label
        Me.TextBox17 = New System.Windows.Forms.TextBox
        Me.TextBox18 = New System.Windows.Forms.TextBox
        Me.TextBox19 = New System.Windows.Forms.TextBox
        Me.TextBox21 = New System.Windows.Forms.TextBox
        Me.Label116 = New System.Windows.Forms.Label
        Me.Label117 = New System.Windows.Forms.Label
        Me.Label118 = New System.Windows.Forms.Label
        Me.Label119 = New System.Windows.Forms.Label
        Me.Label120 = New System.Windows.Forms.Label
        Me.TextBox22 = New System.Windows.Forms.TextBox
        Me.TextBox28 = New System.Windows.Forms.TextBox
        Me.TxtKeyPress = New System.Windows.Forms.TextBox
        Me.Label121 = New System.Windows.Forms.Label
        Me.Label122 = New System.Windows.Forms.Label
        Me.TxtEstNos = New System.Windows.Forms.TextBox
        Me.Label91 = New System.Windows.Forms.Label
        Me.MsfEstFill = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.FrameChit = New System.Windows.Forms.GroupBox
        Me.TxtSavNo = New System.Windows.Forms.TextBox
        Me.TxtChitTotNos = New System.Windows.Forms.TextBox
        Me.Label78 = New System.Windows.Forms.Label
        Me.LstChit = New System.Windows.Forms.ListView
        Me.TxtSlipNo = New System.Windows.Forms.TextBox
        Me.TxtChitTotAmt = New System.Windows.Forms.TextBox
        Me.Label79 = New System.Windows.Forms.Label
        Me.Label88 = New System.Windows.Forms.Label
        Me.Label89 = New System.Windows.Forms.Label
        Me.Label90 = New System.Windows.Forms.Label
        Me.FrameCreditCard = New System.Windows.Forms.GroupBox
        Me.TxtCreditCardCharge = New System.Windows.Forms.TextBox
        Me.TxtCreditCardCharges = New System.Windows.Forms.TextBox
        Me.TxtCreditCardTotNos = New System.Windows.Forms.TextBox
        Me.Label81 = New System.Windows.Forms.Label
        Me.TxtCreditCardTotAmt = New System.Windows.Forms.TextBox
        Me.Label82 = New System.Windows.Forms.Label
        Me.Label83 = New System.Windows.Forms.Label
        Me.TxtRoundOff = New System.Windows.Forms.TextBox
        Me.ListView3 = New System.Windows.Forms.ListView
        Me.LstCreditCard = New System.Windows.Forms.ListView
        Me.Label84 = New System.Windows.Forms.Label
        Me.TxtCreditCardNo = New System.Windows.Forms.TextBox
        Me.TxtCreditCardAmt = New System.Windows.Forms.TextBox
        Me.CboCreditCard = New System.Windows.Forms.ComboBox
        Me.Label85 = New System.Windows.Forms.Label
        Me.Label86 = New System.Windows.Forms.Label
        Me.Label87 = New System.Windows.Forms.Label
        Me.TxtBalance = New System.Windows.Forms.TextBox
        Me.TxtAdvance = New System.Windows.Forms.TextBox
        Me.Label70 = New System.Windows.Forms.Label
        Me.TxtToBeBalance = New System.Windows.Forms.TextBox
        Me.Label71 = New System.Windows.Forms.Label
        Me.TxtCheque = New System.Windows.Forms.TextBox
        Me.TxtCreditCard = New System.Windows.Forms.TextBox
        Me.TxtChitCard = New System.Windows.Forms.TextBox
        Me.TxtCreditBalance = New System.Windows.Forms.TextBox
        Me.Label72 = New System.Windows.Forms.Label
        Me.TxtCash = New System.Windows.Forms.TextBox
        Me.FrameWastage = New System.Windows.Forms.Panel
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.LblProduct = New System.Windows.Forms.Label
        Me.MsfWastage = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.Label5 = New System.Windows.Forms.Label
        Me.MsfSaProduct = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TxtStaffName = New System.Windows.Forms.TextBox
        Me.PanelEstimate = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TxtHMValCheck = New System.Windows.Forms.TextBox
        Me.TxtMCValCheck = New System.Windows.Forms.TextBox
        Me.TxtWasValCheck = New System.Windows.Forms.TextBox
        Me.PanelOrder = New System.Windows.Forms.GroupBox
        Me.TxtBal = New System.Windows.Forms.TextBox
        Me.TxtDr = New System.Windows.Forms.TextBox
        Me.TxtCr = New System.Windows.Forms.TextBox
        Me.Label183 = New System.Windows.Forms.Label
        Me.Label184 = New System.Windows.Forms.Label
        Me.Label185 = New System.Windows.Forms.Label
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.Label182 = New System.Windows.Forms.Label
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.CmbParty = New System.Windows.Forms.ComboBox
        Me.Label181 = New System.Windows.Forms.Label
        Me.CboOrderNo = New System.Windows.Forms.ComboBox
        Me.Label180 = New System.Windows.Forms.Label
        Me.FrameFinal = New System.Windows.Forms.GroupBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.LstCustomerThings = New System.Windows.Forms.ListView
        Me.CboCusSubProName = New System.Windows.Forms.ComboBox
        Me.CboCusProName = New System.Windows.Forms.ComboBox
        Me.TxtCusTotal = New System.Windows.Forms.TextBox
        Me.TxtCusRemarks = New System.Windows.Forms.TextBox
        Me.Label178 = New System.Windows.Forms.Label
        Me.DtpDueDate = New System.Windows.Forms.DateTimePicker
        Me.TxtCusStnPcs = New System.Windows.Forms.TextBox
        Me.TxtCusStnWtGm = New System.Windows.Forms.TextBox
        Me.Label168 = New System.Windows.Forms.Label
        Me.Label169 = New System.Windows.Forms.Label
        Me.TxtCusPcs = New System.Windows.Forms.TextBox
        Me.TxtCusDiaPcs = New System.Windows.Forms.TextBox
        Me.TxtCusGWt = New System.Windows.Forms.TextBox
        Me.TxtCusDiaWtCt = New System.Windows.Forms.TextBox
        Me.TxtCusValuation = New System.Windows.Forms.TextBox
        Me.Label170 = New System.Windows.Forms.Label
        Me.Label171 = New System.Windows.Forms.Label
        Me.Label172 = New System.Windows.Forms.Label
        Me.Label173 = New System.Windows.Forms.Label
        Me.Label174 = New System.Windows.Forms.Label
        Me.Label175 = New System.Windows.Forms.Label
        Me.Label177 = New System.Windows.Forms.Label
        Me.Label179 = New System.Windows.Forms.Label
        Me.Label176 = New System.Windows.Forms.Label
        Me.TxtMaker = New System.Windows.Forms.TextBox
        Me.Label192 = New System.Windows.Forms.Label
        Me.Label191 = New System.Windows.Forms.Label
        Me.TxtStTaxs = New System.Windows.Forms.TextBox
        Me.TxtStAmtWOTax = New System.Windows.Forms.TextBox
        Me.Label166 = New System.Windows.Forms.Label
        Me.TxtDealerTagID = New System.Windows.Forms.TextBox
        Me.Label165 = New System.Windows.Forms.Label
        Me.Label163 = New System.Windows.Forms.Label
        Me.LblTrans = New System.Windows.Forms.Label
        Me.Label162 = New System.Windows.Forms.Label
        Me.Label161 = New System.Windows.Forms.Label
        Me.Label160 = New System.Windows.Forms.Label
        Me.Label159 = New System.Windows.Forms.Label
        Me.CboStSize = New System.Windows.Forms.ComboBox
        Me.Label158 = New System.Windows.Forms.Label
        Me.CboTransactionType = New System.Windows.Forms.ComboBox
        Me.TxtPurity = New System.Windows.Forms.TextBox
        Me.lblUserCode = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.LstSt = New System.Windows.Forms.ListView
        Me.CboSettings = New System.Windows.Forms.ComboBox
        Me.TxtPictPath = New System.Windows.Forms.TextBox
        Me.lblUserName = New System.Windows.Forms.Label
        Me.Label150 = New System.Windows.Forms.Label
        Me.CboMC = New System.Windows.Forms.ComboBox
        Me.Label147 = New System.Windows.Forms.Label
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.TxtEstTotal = New System.Windows.Forms.TextBox
        Me.Label164 = New System.Windows.Forms.Label
        Me.PhotoPicture = New System.Windows.Forms.PictureBox
        Me.TxtPurAmtWODiaSt = New System.Windows.Forms.TextBox
        Me.Label157 = New System.Windows.Forms.Label
        Me.TxtSalAmtWODiaSt = New System.Windows.Forms.TextBox
        Me.Label156 = New System.Windows.Forms.Label
        Me.Label155 = New System.Windows.Forms.Label
        Me.Label154 = New System.Windows.Forms.Label
        Me.TxtTotDiaWtGm = New System.Windows.Forms.TextBox
        Me.TxtTotStWtGm = New System.Windows.Forms.TextBox
        Me.TxtTotDiaWtTot = New System.Windows.Forms.TextBox
        Me.TxtTotStWtTot = New System.Windows.Forms.TextBox
        Me.TxtTotDiaWtCt = New System.Windows.Forms.TextBox
        Me.TxtTotStWtCt = New System.Windows.Forms.TextBox
        Me.TxtPurDiaAmt = New System.Windows.Forms.TextBox
        Me.Label146 = New System.Windows.Forms.Label
        Me.TxtPurDiaWt = New System.Windows.Forms.TextBox
        Me.Label145 = New System.Windows.Forms.Label
        Me.TxtPurStAmt = New System.Windows.Forms.TextBox
        Me.Label144 = New System.Windows.Forms.Label
        Me.TxtPurStWt = New System.Windows.Forms.TextBox
        Me.Label143 = New System.Windows.Forms.Label
        Me.Label142 = New System.Windows.Forms.Label
        Me.Label141 = New System.Windows.Forms.Label
        Me.Label140 = New System.Windows.Forms.Label
        Me.Label139 = New System.Windows.Forms.Label
        Me.Label138 = New System.Windows.Forms.Label
        Me.Label137 = New System.Windows.Forms.Label
        Me.TextBox51 = New System.Windows.Forms.TextBox
        Me.TextBox52 = New System.Windows.Forms.TextBox
        Me.TextBox53 = New System.Windows.Forms.TextBox
        Me.TextBox54 = New System.Windows.Forms.TextBox
        Me.TextBox55 = New System.Windows.Forms.TextBox
        Me.TxtOtherAmt = New System.Windows.Forms.TextBox
        Me.TxtTSalStAmt = New System.Windows.Forms.TextBox
        Me.TextBox56 = New System.Windows.Forms.TextBox
        Me.TxtTSalDiaAmt = New System.Windows.Forms.TextBox
        Me.TextBox57 = New System.Windows.Forms.TextBox
        Me.TxtTSalDiaWt = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.TxtTotStWt = New System.Windows.Forms.TextBox
        Me.TxtTotStAmt = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.TxtTotDiaWt = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.TxtTotDiaAmt = New System.Windows.Forms.TextBox
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label152 = New System.Windows.Forms.Label
        Me.Label153 = New System.Windows.Forms.Label
        Me.Label135 = New System.Windows.Forms.Label
        Me.Label136 = New System.Windows.Forms.Label
        Me.LstStone = New System.Windows.Forms.ListView
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.CboStSubcode = New System.Windows.Forms.ComboBox
        Me.TxtStAmt = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.TxtStRate = New System.Windows.Forms.TextBox
        Me.TxtStWt = New System.Windows.Forms.TextBox
        Me.TxtStPcs = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.CboPCW = New System.Windows.Forms.ComboBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.CboStProcode = New System.Windows.Forms.ComboBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.TextBox58 = New System.Windows.Forms.TextBox
        Me.TextBox59 = New System.Windows.Forms.TextBox
        Me.TextBox60 = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.TxtWasPcs = New System.Windows.Forms.TextBox
        Me.TxtWasFix = New System.Windows.Forms.TextBox
        Me.TxtWasPer = New System.Windows.Forms.TextBox
        Me.TxtWasgm = New System.Windows.Forms.TextBox
        Me.TxtHMpcs = New System.Windows.Forms.TextBox
        Me.TxtHMfix = New System.Windows.Forms.TextBox
        Me.TxtHMper = New System.Windows.Forms.TextBox
        Me.TxtHMgm = New System.Windows.Forms.TextBox
        Me.TxtMCpcs = New System.Windows.Forms.TextBox
        Me.TxtMCfix = New System.Windows.Forms.TextBox
        Me.TxtMCper = New System.Windows.Forms.TextBox
        Me.TxtMCgm = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label130 = New System.Windows.Forms.Label
        Me.CboSize = New System.Windows.Forms.ComboBox
        Me.CboTagType = New System.Windows.Forms.ComboBox
        Me.TxtOrdRepNo = New System.Windows.Forms.TextBox
        Me.TxtRateId = New System.Windows.Forms.TextBox
        Me.TextBox61 = New System.Windows.Forms.TextBox
        Me.TextBox62 = New System.Windows.Forms.TextBox
        Me.TextBox63 = New System.Windows.Forms.TextBox
        Me.TextBox64 = New System.Windows.Forms.TextBox
        Me.TextBox65 = New System.Windows.Forms.TextBox
        Me.CboSubProName = New System.Windows.Forms.ComboBox
        Me.CboProName = New System.Windows.Forms.ComboBox
        Me.Label48 = New System.Windows.Forms.Label
        Me.TextBox66 = New System.Windows.Forms.TextBox
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.TxtSilverBullion = New System.Windows.Forms.TextBox
        Me.TxtGoldBullion = New System.Windows.Forms.TextBox
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.txtEstNo = New System.Windows.Forms.TextBox
        Me.TxtDiaTax = New System.Windows.Forms.TextBox
        Me.TxtStnTax = New System.Windows.Forms.TextBox
        Me.Label151 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label131 = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.Label64 = New System.Windows.Forms.Label
        Me.CboWas = New System.Windows.Forms.ComboBox
        Me.CboHm = New System.Windows.Forms.ComboBox
        Me.Label148 = New System.Windows.Forms.Label
        Me.Label149 = New System.Windows.Forms.Label
        Me.Label65 = New System.Windows.Forms.Label
        Me.Label167 = New System.Windows.Forms.Label
        Me.TxtTagGrsWt = New System.Windows.Forms.TextBox
        Me.TxtTagPcs = New System.Windows.Forms.TextBox
        Me.TxtTagDiaWt = New System.Windows.Forms.TextBox
        Me.TxtTagStWt = New System.Windows.Forms.TextBox
        Me.TxtTagDiaAmt = New System.Windows.Forms.TextBox
        Me.TxtTagStAmt = New System.Windows.Forms.TextBox
        Me.TxtTagNetWt = New System.Windows.Forms.TextBox
        Me.TxtTagRateId = New System.Windows.Forms.TextBox
        Me.TxtTagStPcs = New System.Windows.Forms.TextBox
        Me.TxtTagDiaPcs = New System.Windows.Forms.TextBox
        Me.TxtStonePcs = New System.Windows.Forms.TextBox
        Me.TxtDiamondPcs = New System.Windows.Forms.TextBox
        Me.Label215 = New System.Windows.Forms.Label
        Me.Label214 = New System.Windows.Forms.Label
        Me.Label66 = New System.Windows.Forms.Label
        Me.TxtWasVal = New System.Windows.Forms.TextBox
        Me.TxtWasAmt = New System.Windows.Forms.TextBox
        Me.ChkSalWasGrsWt = New System.Windows.Forms.CheckBox
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.DtpBillDate = New System.Windows.Forms.DateTimePicker
        Me.TxtPanNo1 = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.TxtCrOpeBalance = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.TxtSilverRate = New System.Windows.Forms.TextBox
        Me.TxtGoldRate = New System.Windows.Forms.TextBox
        Me.TxtPayAmount = New System.Windows.Forms.TextBox
        Me.TxtRecAmount = New System.Windows.Forms.TextBox
        Me.TxtEstChitAmount = New System.Windows.Forms.TextBox
        Me.TxtSavClosingNo = New System.Windows.Forms.TextBox
        Me.TxtEstPNetAmount = New System.Windows.Forms.TextBox
        Me.TxtEstPDiscount = New System.Windows.Forms.TextBox
        Me.TxtEstPAmount = New System.Windows.Forms.TextBox
        Me.TxtEstSNetAmount = New System.Windows.Forms.TextBox
        Me.TxtDiscount = New System.Windows.Forms.TextBox
        Me.TxtEstSRAmount = New System.Windows.Forms.TextBox
        Me.TxtEstSAmount = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.LstAddress = New System.Windows.Forms.ListBox
        Me.TabEstimate = New System.Windows.Forms.TabControl
        Me.TabSA = New System.Windows.Forms.TabPage
        Me.MsfSales = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TextBox24 = New System.Windows.Forms.TextBox
        Me.TextBox23 = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TxtTSalTotal = New System.Windows.Forms.TextBox
        Me.TxtTSalTax = New System.Windows.Forms.TextBox
        Me.TxtTSalAmt = New System.Windows.Forms.TextBox
        Me.TxtTSalDisc = New System.Windows.Forms.TextBox
        Me.TxtTSalAmtWODisc = New System.Windows.Forms.TextBox
        Me.TxtTPartlySalWt = New System.Windows.Forms.TextBox
        Me.TxtTSalNetWt = New System.Windows.Forms.TextBox
        Me.TxtTSalStWt = New System.Windows.Forms.TextBox
        Me.TxtTSalGrsWt = New System.Windows.Forms.TextBox
        Me.TxtTSalPcs = New System.Windows.Forms.TextBox
        Me.MsfSA = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TxtTagNo = New System.Windows.Forms.TextBox
        Me.TxtPcs = New System.Windows.Forms.TextBox
        Me.ChkPartlySal = New System.Windows.Forms.CheckBox
        Me.TxtGrsWt = New System.Windows.Forms.TextBox
        Me.TxtDisc = New System.Windows.Forms.TextBox
        Me.TxtLessWt = New System.Windows.Forms.TextBox
        Me.TxtNetWt = New System.Windows.Forms.TextBox
        Me.TxtRate = New System.Windows.Forms.TextBox
        Me.TxtSalStAmt = New System.Windows.Forms.TextBox
        Me.TxtHM = New System.Windows.Forms.TextBox
        Me.TxtSAmt = New System.Windows.Forms.TextBox
        Me.TxtTotal = New System.Windows.Forms.TextBox
        Me.TxtMethod = New System.Windows.Forms.TextBox
        Me.TxtTax = New System.Windows.Forms.TextBox
        Me.TxtSalAmt = New System.Windows.Forms.TextBox
        Me.TxtPartlyWt = New System.Windows.Forms.TextBox
        Me.TxtSalManCodeS = New System.Windows.Forms.TextBox
        Me.CboSASubName = New System.Windows.Forms.ComboBox
        Me.TabPU = New System.Windows.Forms.TabPage
        Me.CboPRemarks = New System.Windows.Forms.ComboBox
        Me.TextBox25 = New System.Windows.Forms.TextBox
        Me.TextBox26 = New System.Windows.Forms.TextBox
        Me.TextBox27 = New System.Windows.Forms.TextBox
        Me.TxtPurTotal = New System.Windows.Forms.TextBox
        Me.TxtPurTax = New System.Windows.Forms.TextBox
        Me.TxtPurAmt = New System.Windows.Forms.TextBox
        Me.TxtPDisc = New System.Windows.Forms.TextBox
        Me.TxtTPurAmtWODisc = New System.Windows.Forms.TextBox
        Me.TextBox33 = New System.Windows.Forms.TextBox
        Me.TxtPurNetWt = New System.Windows.Forms.TextBox
        Me.TextBox35 = New System.Windows.Forms.TextBox
        Me.TxtPurGrsWt = New System.Windows.Forms.TextBox
        Me.TxtPurPcs = New System.Windows.Forms.TextBox
        Me.MsfPU = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TxtSalManCodeP = New System.Windows.Forms.TextBox
        Me.CboPProduct = New System.Windows.Forms.ComboBox
        Me.CboStockType = New System.Windows.Forms.ComboBox
        Me.CboMethod = New System.Windows.Forms.ComboBox
        Me.CboCashExchange = New System.Windows.Forms.ComboBox
        Me.TabSR = New System.Windows.Forms.TabPage
        Me.TxtSRBillNo = New System.Windows.Forms.TextBox
        Me.Label80 = New System.Windows.Forms.Label
        Me.TxtTSalDiaAmtSR = New System.Windows.Forms.TextBox
        Me.TxtTSalDiaWtSR = New System.Windows.Forms.TextBox
        Me.TxtTSalStAmtSR = New System.Windows.Forms.TextBox
        Me.TxtSalAmtWODiaStSr = New System.Windows.Forms.TextBox
        Me.MsfSRDetails = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label68 = New System.Windows.Forms.Label
        Me.cmdSR = New System.Windows.Forms.Button
        Me.CboSubProduct = New System.Windows.Forms.ComboBox
        Me.Label67 = New System.Windows.Forms.Label
        Me.DtpSRToDate = New System.Windows.Forms.DateTimePicker
        Me.DtpSRFrDate = New System.Windows.Forms.DateTimePicker
        Me.TextBox38 = New System.Windows.Forms.TextBox
        Me.TextBox39 = New System.Windows.Forms.TextBox
        Me.TextBox40 = New System.Windows.Forms.TextBox
        Me.TxtTSalTotalSR = New System.Windows.Forms.TextBox
        Me.TxtTSalTaxSR = New System.Windows.Forms.TextBox
        Me.TxtTSalAmtSR = New System.Windows.Forms.TextBox
        Me.TxtTSalDiscSR = New System.Windows.Forms.TextBox
        Me.TxtTSalAmtWODiscSR = New System.Windows.Forms.TextBox
        Me.TxtTPartlySalWtSR = New System.Windows.Forms.TextBox
        Me.TxtTSalNetWtSR = New System.Windows.Forms.TextBox
        Me.TxtTSalStWtSR = New System.Windows.Forms.TextBox
        Me.TxtTSalGrsWtSR = New System.Windows.Forms.TextBox
        Me.TxtTSalPcsSR = New System.Windows.Forms.TextBox
        Me.MsfSR = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TxtSalManCodeR = New System.Windows.Forms.TextBox
        Me.TxtNames = New System.Windows.Forms.TextBox
        Me.TxtEstTime = New System.Windows.Forms.TextBox
        Me.TxtEstFrom = New System.Windows.Forms.TextBox
        Me.TxtCell = New System.Windows.Forms.TextBox
        Me.TxtCusID = New System.Windows.Forms.TextBox
        Me.TxtRecIssNo = New System.Windows.Forms.TextBox
        Me.RadioShow = New System.Windows.Forms.RadioButton
        Me.RadioModify = New System.Windows.Forms.RadioButton
        Me.RadioNew = New System.Windows.Forms.RadioButton
        Me.cmdSave = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.cmdlogin = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtPrintFormat = New System.Windows.Forms.TextBox
        Me.TxtLastVisitDate = New System.Windows.Forms.TextBox
        Me.Label213 = New System.Windows.Forms.Label
        Me.cmdNewAddress = New System.Windows.Forms.Button
        Me.TxtCrStaff = New System.Windows.Forms.TextBox
        Me.DtpViewTo = New System.Windows.Forms.DateTimePicker
        Me.DtpView = New System.Windows.Forms.DateTimePicker
        Me.Label212 = New System.Windows.Forms.Label
        Me.TxtRefStaff = New System.Windows.Forms.TextBox
        Me.Label74 = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.Label75 = New System.Windows.Forms.Label
        Me.Label76 = New System.Windows.Forms.Label
        Me.Label77 = New System.Windows.Forms.Label
        Me.Label220 = New System.Windows.Forms.Label
        Me.Label219 = New System.Windows.Forms.Label
        Me.Label211 = New System.Windows.Forms.Label
        Me.Label223 = New System.Windows.Forms.Label
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SKPrint = New System.Drawing.Printing.PrintDocument
        Me.SKOpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.SKSaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.FrameView = New System.Windows.Forms.Panel
        Me.CboViewType = New System.Windows.Forms.ComboBox
        Me.FrameCustomerE = New System.Windows.Forms.GroupBox
        Me.CusflxE = New System.Windows.Forms.ListView
        Me.TxtPanNoE = New System.Windows.Forms.TextBox
        Me.TxtCusCodeE = New System.Windows.Forms.TextBox
        Me.Label132 = New System.Windows.Forms.Label
        Me.Label133 = New System.Windows.Forms.Label
        Me.TxtPhoneE = New System.Windows.Forms.TextBox
        Me.TxtAdd3E = New System.Windows.Forms.TextBox
        Me.TxtAdd2E = New System.Windows.Forms.TextBox
        Me.CboCityE = New System.Windows.Forms.ComboBox
        Me.CboAreaE = New System.Windows.Forms.ComboBox
        Me.TxtAdd1E = New System.Windows.Forms.TextBox
        Me.TxtDoorNoE = New System.Windows.Forms.TextBox
        Me.TxtCoE = New System.Windows.Forms.TextBox
        Me.TxtNameE = New System.Windows.Forms.TextBox
        Me.TxtPinCodeE = New System.Windows.Forms.TextBox
        Me.TxtCellE = New System.Windows.Forms.TextBox
        Me.Label134 = New System.Windows.Forms.Label
        Me.Label193 = New System.Windows.Forms.Label
        Me.Label194 = New System.Windows.Forms.Label
        Me.Label195 = New System.Windows.Forms.Label
        Me.Label196 = New System.Windows.Forms.Label
        Me.Label197 = New System.Windows.Forms.Label
        Me.Label198 = New System.Windows.Forms.Label
        Me.Label199 = New System.Windows.Forms.Label
        Me.Label200 = New System.Windows.Forms.Label
        Me.Label201 = New System.Windows.Forms.Label
        Me.ChkAddressE = New System.Windows.Forms.CheckBox
        Me.C1FlexGrid2 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.FrameColl = New System.Windows.Forms.Panel
        Me.MsfC = New System.Windows.Forms.DataGridView
        Me.MsfP = New System.Windows.Forms.DataGridView
        Me.MsfS = New System.Windows.Forms.DataGridView
        Me.DataSalView = New System.Windows.Forms.DataGridView
        Me.DataColl = New System.Windows.Forms.DataGridView
        Me.cbosubProductv = New System.Windows.Forms.ComboBox
        Me.CmbParty1 = New System.Windows.Forms.ComboBox
        Me.Label202 = New System.Windows.Forms.Label
        Me.TxtSearchBillNoTo = New System.Windows.Forms.TextBox
        Me.TxtToAmt = New System.Windows.Forms.TextBox
        Me.TxtFrAmt = New System.Windows.Forms.TextBox
        Me.TxtSearchBillNo = New System.Windows.Forms.TextBox
        Me.Label203 = New System.Windows.Forms.Label
        Me.Label204 = New System.Windows.Forms.Label
        Me.Label205 = New System.Windows.Forms.Label
        Me.Label206 = New System.Windows.Forms.Label
        Me.cbouser = New System.Windows.Forms.ComboBox
        Me.CboNode = New System.Windows.Forms.ComboBox
        Me.Label207 = New System.Windows.Forms.Label
        Me.DataView = New System.Windows.Forms.DataGridView
        Me.Label208 = New System.Windows.Forms.Label
        Me.Label209 = New System.Windows.Forms.Label
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.CboInspectionNo = New System.Windows.Forms.ComboBox
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog
        Me.SKPrint1 = New System.Drawing.Printing.PrintDocument
        Me.SKPrint2 = New System.Drawing.Printing.PrintDocument
        Me.MsfTagedShow = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.Label218 = New System.Windows.Forms.Label
        Me.TxtRemarks = New System.Windows.Forms.TextBox
        Me.SKSalPrint = New System.Drawing.Printing.PrintDocument
        Me.SKPrintB = New System.Drawing.Printing.PrintDocument
        Me.LblProcessing = New System.Windows.Forms.Label
        Me.FirstFrame.SuspendLayout()
        Me.PanelFind.SuspendLayout()
        CType(Me.MsfCustomerDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameBank.SuspendLayout()
        CType(Me.MsfAdvance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CusFlx1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cusflx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameCustomer.SuspendLayout()
        CType(Me.MsfView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.PhotoPictureLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.MsfEstFill, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameChit.SuspendLayout()
        Me.FrameCreditCard.SuspendLayout()
        Me.FrameWastage.SuspendLayout()
        CType(Me.MsfWastage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfSaProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEstimate.SuspendLayout()
        Me.PanelOrder.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameFinal.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabEstimate.SuspendLayout()
        Me.TabSA.SuspendLayout()
        CType(Me.MsfSales, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfSA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPU.SuspendLayout()
        CType(Me.MsfPU, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabSR.SuspendLayout()
        CType(Me.MsfSRDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfSR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameView.SuspendLayout()
        Me.FrameCustomerE.SuspendLayout()
        CType(Me.C1FlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameColl.SuspendLayout()
        CType(Me.MsfC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataSalView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataColl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfTagedShow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FirstFrame
        '
        Me.FirstFrame.BackColor = System.Drawing.Color.Transparent
        Me.FirstFrame.Controls.Add(Me.ChkBranchIssue)
        Me.FirstFrame.Controls.Add(Me.TxtFormNo)
        Me.FirstFrame.Controls.Add(Me.CboFormType)
        Me.FirstFrame.Controls.Add(Me.TxtBags)
        Me.FirstFrame.Controls.Add(Me.CboTransport)
        Me.FirstFrame.Controls.Add(Me.Label224)
        Me.FirstFrame.Controls.Add(Me.DtpLRDate)
        Me.FirstFrame.Controls.Add(Me.TxtLRNO)
        Me.FirstFrame.Controls.Add(Me.Label225)
        Me.FirstFrame.Controls.Add(Me.Label226)
        Me.FirstFrame.Controls.Add(Me.Label227)
        Me.FirstFrame.Controls.Add(Me.Label228)
        Me.FirstFrame.Controls.Add(Me.Label222)
        Me.FirstFrame.Controls.Add(Me.Label221)
        Me.FirstFrame.Controls.Add(Me.TxtSalesMan)
        Me.FirstFrame.Controls.Add(Me.CboToBranch)
        Me.FirstFrame.Controls.Add(Me.PanelFind)
        Me.FirstFrame.Controls.Add(Me.MsfCustomerDetails)
        Me.FirstFrame.Controls.Add(Me.CboOccupation)
        Me.FirstFrame.Controls.Add(Me.ChkEstimateFill)
        Me.FirstFrame.Controls.Add(Me.FrameBank)
        Me.FirstFrame.Controls.Add(Me.CboTaxType)
        Me.FirstFrame.Controls.Add(Me.CboBranch)
        Me.FirstFrame.Controls.Add(Me.LblSavExist)
        Me.FirstFrame.Controls.Add(Me.TxtVoucherNo)
        Me.FirstFrame.Controls.Add(Me.Label216)
        Me.FirstFrame.Controls.Add(Me.MsfAdvance)
        Me.FirstFrame.Controls.Add(Me.CboBranchV)
        Me.FirstFrame.Controls.Add(Me.CusFlx1)
        Me.FirstFrame.Controls.Add(Me.cusflx)
        Me.FirstFrame.Controls.Add(Me.TxtNodeId)
        Me.FirstFrame.Controls.Add(Me.FrameCustomer)
        Me.FirstFrame.Controls.Add(Me.Label210)
        Me.FirstFrame.Controls.Add(Me.MsfView)
        Me.FirstFrame.Controls.Add(Me.TxtGSTNo)
        Me.FirstFrame.Controls.Add(Me.TxtAadharNo)
        Me.FirstFrame.Controls.Add(Me.GroupBox2)
        Me.FirstFrame.Controls.Add(Me.TxtEstNos)
        Me.FirstFrame.Controls.Add(Me.Label91)
        Me.FirstFrame.Controls.Add(Me.MsfEstFill)
        Me.FirstFrame.Controls.Add(Me.FrameChit)
        Me.FirstFrame.Controls.Add(Me.FrameCreditCard)
        Me.FirstFrame.Controls.Add(Me.TxtBalance)
        Me.FirstFrame.Controls.Add(Me.TxtAdvance)
        Me.FirstFrame.Controls.Add(Me.Label70)
        Me.FirstFrame.Controls.Add(Me.TxtToBeBalance)
        Me.FirstFrame.Controls.Add(Me.Label71)
        Me.FirstFrame.Controls.Add(Me.TxtCheque)
        Me.FirstFrame.Controls.Add(Me.TxtCreditCard)
        Me.FirstFrame.Controls.Add(Me.TxtChitCard)
        Me.FirstFrame.Controls.Add(Me.TxtCreditBalance)
        Me.FirstFrame.Controls.Add(Me.Label72)
        Me.FirstFrame.Controls.Add(Me.TxtCash)
        Me.FirstFrame.Controls.Add(Me.FrameWastage)
        Me.FirstFrame.Controls.Add(Me.Label5)
        Me.FirstFrame.Controls.Add(Me.MsfSaProduct)
        Me.FirstFrame.Controls.Add(Me.TxtStaffName)
        Me.FirstFrame.Controls.Add(Me.PanelEstimate)
        Me.FirstFrame.Controls.Add(Me.CmdDelete)
        Me.FirstFrame.Controls.Add(Me.Button4)
        Me.FirstFrame.Controls.Add(Me.Button5)
        Me.FirstFrame.Controls.Add(Me.DtpBillDate)
        Me.FirstFrame.Controls.Add(Me.TxtPanNo1)
        Me.FirstFrame.Controls.Add(Me.Label23)
        Me.FirstFrame.Controls.Add(Me.Label22)
        Me.FirstFrame.Controls.Add(Me.TxtCrOpeBalance)
        Me.FirstFrame.Controls.Add(Me.Label21)
        Me.FirstFrame.Controls.Add(Me.TxtSilverRate)
        Me.FirstFrame.Controls.Add(Me.TxtGoldRate)
        Me.FirstFrame.Controls.Add(Me.TxtPayAmount)
        Me.FirstFrame.Controls.Add(Me.TxtRecAmount)
        Me.FirstFrame.Controls.Add(Me.TxtEstChitAmount)
        Me.FirstFrame.Controls.Add(Me.TxtSavClosingNo)
        Me.FirstFrame.Controls.Add(Me.TxtEstPNetAmount)
        Me.FirstFrame.Controls.Add(Me.TxtEstPDiscount)
        Me.FirstFrame.Controls.Add(Me.TxtEstPAmount)
        Me.FirstFrame.Controls.Add(Me.TxtEstSNetAmount)
        Me.FirstFrame.Controls.Add(Me.TxtDiscount)
        Me.FirstFrame.Controls.Add(Me.TxtEstSRAmount)
        Me.FirstFrame.Controls.Add(Me.TxtEstSAmount)
        Me.FirstFrame.Controls.Add(Me.Label20)
        Me.FirstFrame.Controls.Add(Me.Label19)
        Me.FirstFrame.Controls.Add(Me.Label18)
        Me.FirstFrame.Controls.Add(Me.Label17)
        Me.FirstFrame.Controls.Add(Me.Label16)
        Me.FirstFrame.Controls.Add(Me.Label15)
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
        Me.FirstFrame.Controls.Add(Me.Button1)
        Me.FirstFrame.Controls.Add(Me.cmdlogin)
        Me.FirstFrame.Controls.Add(Me.Label7)
        Me.FirstFrame.Controls.Add(Me.Label6)
        Me.FirstFrame.Controls.Add(Me.Label4)
        Me.FirstFrame.Controls.Add(Me.Label3)
        Me.FirstFrame.Controls.Add(Me.Label2)
        Me.FirstFrame.Controls.Add(Me.Label1)
        Me.FirstFrame.Controls.Add(Me.TxtPrintFormat)
        Me.FirstFrame.Controls.Add(Me.TxtLastVisitDate)
        Me.FirstFrame.Controls.Add(Me.Label213)
        Me.FirstFrame.Controls.Add(Me.cmdNewAddress)
        Me.FirstFrame.Controls.Add(Me.TxtCrStaff)
        Me.FirstFrame.Controls.Add(Me.DtpViewTo)
        Me.FirstFrame.Controls.Add(Me.DtpView)
        Me.FirstFrame.Controls.Add(Me.Label212)
        Me.FirstFrame.Controls.Add(Me.TxtRefStaff)
        Me.FirstFrame.Controls.Add(Me.Label74)
        Me.FirstFrame.Controls.Add(Me.Label73)
        Me.FirstFrame.Controls.Add(Me.Label75)
        Me.FirstFrame.Controls.Add(Me.Label76)
        Me.FirstFrame.Controls.Add(Me.Label77)
        Me.FirstFrame.Controls.Add(Me.Label220)
        Me.FirstFrame.Controls.Add(Me.Label219)
        Me.FirstFrame.Controls.Add(Me.Label211)
        Me.FirstFrame.Controls.Add(Me.Label223)
        Me.FirstFrame.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.FirstFrame.Location = New System.Drawing.Point(0, 5)
        Me.FirstFrame.Name = "FirstFrame"
        Me.FirstFrame.Size = New System.Drawing.Size(1234, 559)
        Me.FirstFrame.TabIndex = 0
        '
        'ChkBranchIssue
        '
        Me.ChkBranchIssue.AutoSize = True
        Me.ChkBranchIssue.ForeColor = System.Drawing.Color.Blue
        Me.ChkBranchIssue.Location = New System.Drawing.Point(1001, 474)
        Me.ChkBranchIssue.Name = "ChkBranchIssue"
        Me.ChkBranchIssue.Size = New System.Drawing.Size(220, 20)
        Me.ChkBranchIssue.TabIndex = 750
        Me.ChkBranchIssue.Text = "IMMEDIATELY BRANCH ISSUE"
        Me.ChkBranchIssue.UseVisualStyleBackColor = True
        '
        'TxtFormNo
        '
        Me.TxtFormNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFormNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFormNo.Location = New System.Drawing.Point(657, 471)
        Me.TxtFormNo.Name = "TxtFormNo"
        Me.TxtFormNo.Size = New System.Drawing.Size(342, 26)
        Me.TxtFormNo.TabIndex = 749
        Me.TxtFormNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboFormType
        '
        Me.CboFormType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboFormType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboFormType.FormattingEnabled = True
        Me.CboFormType.Location = New System.Drawing.Point(276, 472)
        Me.CboFormType.Name = "CboFormType"
        Me.CboFormType.Size = New System.Drawing.Size(317, 24)
        Me.CboFormType.TabIndex = 748
        '
        'TxtBags
        '
        Me.TxtBags.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBags.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBags.Location = New System.Drawing.Point(87, 471)
        Me.TxtBags.Name = "TxtBags"
        Me.TxtBags.Size = New System.Drawing.Size(107, 26)
        Me.TxtBags.TabIndex = 747
        Me.TxtBags.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboTransport
        '
        Me.CboTransport.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTransport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTransport.FormattingEnabled = True
        Me.CboTransport.Location = New System.Drawing.Point(87, 436)
        Me.CboTransport.Name = "CboTransport"
        Me.CboTransport.Size = New System.Drawing.Size(506, 24)
        Me.CboTransport.TabIndex = 746
        '
        'Label224
        '
        Me.Label224.AutoSize = True
        Me.Label224.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label224.ForeColor = System.Drawing.Color.Blue
        Me.Label224.Location = New System.Drawing.Point(603, 442)
        Me.Label224.Name = "Label224"
        Me.Label224.Size = New System.Drawing.Size(43, 13)
        Me.Label224.TabIndex = 744
        Me.Label224.Text = "LR_NO"
        '
        'DtpLRDate
        '
        Me.DtpLRDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpLRDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpLRDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpLRDate.Location = New System.Drawing.Point(1088, 435)
        Me.DtpLRDate.Name = "DtpLRDate"
        Me.DtpLRDate.Size = New System.Drawing.Size(139, 26)
        Me.DtpLRDate.TabIndex = 743
        '
        'TxtLRNO
        '
        Me.TxtLRNO.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLRNO.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLRNO.ForeColor = System.Drawing.Color.Black
        Me.TxtLRNO.Location = New System.Drawing.Point(657, 435)
        Me.TxtLRNO.Name = "TxtLRNO"
        Me.TxtLRNO.Size = New System.Drawing.Size(342, 26)
        Me.TxtLRNO.TabIndex = 742
        Me.TxtLRNO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label225
        '
        Me.Label225.AutoSize = True
        Me.Label225.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label225.ForeColor = System.Drawing.Color.Blue
        Me.Label225.Location = New System.Drawing.Point(2, 442)
        Me.Label225.Name = "Label225"
        Me.Label225.Size = New System.Drawing.Size(74, 13)
        Me.Label225.TabIndex = 741
        Me.Label225.Text = "TRANSPORT"
        '
        'Label226
        '
        Me.Label226.AutoSize = True
        Me.Label226.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label226.ForeColor = System.Drawing.Color.Blue
        Me.Label226.Location = New System.Drawing.Point(2, 478)
        Me.Label226.Name = "Label226"
        Me.Label226.Size = New System.Drawing.Size(36, 13)
        Me.Label226.TabIndex = 740
        Me.Label226.Text = "BAGS"
        '
        'Label227
        '
        Me.Label227.AutoSize = True
        Me.Label227.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label227.ForeColor = System.Drawing.Color.Blue
        Me.Label227.Location = New System.Drawing.Point(603, 478)
        Me.Label227.Name = "Label227"
        Me.Label227.Size = New System.Drawing.Size(23, 13)
        Me.Label227.TabIndex = 739
        Me.Label227.Text = "NO"
        '
        'Label228
        '
        Me.Label228.AutoSize = True
        Me.Label228.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label228.ForeColor = System.Drawing.Color.Blue
        Me.Label228.Location = New System.Drawing.Point(200, 478)
        Me.Label228.Name = "Label228"
        Me.Label228.Size = New System.Drawing.Size(69, 13)
        Me.Label228.TabIndex = 738
        Me.Label228.Text = "FORM TYPE"
        '
        'Label222
        '
        Me.Label222.AutoSize = True
        Me.Label222.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label222.ForeColor = System.Drawing.Color.Blue
        Me.Label222.Location = New System.Drawing.Point(603, 509)
        Me.Label222.Name = "Label222"
        Me.Label222.Size = New System.Drawing.Size(158, 20)
        Me.Label222.TabIndex = 737
        Me.Label222.Text = "Last Entry Date Time"
        '
        'Label221
        '
        Me.Label221.AutoSize = True
        Me.Label221.BackColor = System.Drawing.Color.Transparent
        Me.Label221.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label221.ForeColor = System.Drawing.Color.Blue
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
        InitializeComponentPart7()
        InitializeComponentPart8()
        InitializeComponentPart9()
        InitializeComponentPart10()
    End Sub

End Class
