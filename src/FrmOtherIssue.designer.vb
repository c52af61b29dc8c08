Partial Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOtherIssue))
        Me.FirstFrame = New System.Windows.Forms.Panel
        Me.PanelFind = New System.Windows.Forms.Panel
        Me.CboFind = New System.Windows.Forms.ComboBox
        Me.Label211 = New System.Windows.Forms.Label
        Me.cusflx = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TxtNodeId = New System.Windows.Forms.TextBox
        Me.CboOnlineType = New System.Windows.Forms.ComboBox
        Me.FrameCustomer = New System.Windows.Forms.GroupBox
        Me.CboAddressSearch = New System.Windows.Forms.ComboBox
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
        Me.Label74 = New System.Windows.Forms.Label
        Me.TxtBalance = New System.Windows.Forms.TextBox
        Me.TxtAdvance = New System.Windows.Forms.TextBox
        Me.Label70 = New System.Windows.Forms.Label
        Me.FrameBank = New System.Windows.Forms.GroupBox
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
        Me.TxtToBeBalance = New System.Windows.Forms.TextBox
        Me.Label71 = New System.Windows.Forms.Label
        Me.TxtCheque = New System.Windows.Forms.TextBox
        Me.TxtCreditCard = New System.Windows.Forms.TextBox
        Me.TxtChitCard = New System.Windows.Forms.TextBox
        Me.TxtCreditBalance = New System.Windows.Forms.TextBox
        Me.Label72 = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.Label75 = New System.Windows.Forms.Label
        Me.Label76 = New System.Windows.Forms.Label
        Me.TxtCash = New System.Windows.Forms.TextBox
        Me.Label77 = New System.Windows.Forms.Label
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
        Me.CboBranch = New System.Windows.Forms.ComboBox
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
        Me.TextBox20 = New System.Windows.Forms.TextBox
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
        Me.MsfTagedShow = New C1.Win.C1FlexGrid.C1FlexGrid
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
        Me.TxtRemarks = New System.Windows.Forms.TextBox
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
        Me.DataSalView = New System.Windows.Forms.DataGridView
        Me.DataColl = New System.Windows.Forms.DataGridView
        Me.cbosubProductv = New System.Windows.Forms.ComboBox
        Me.CmbParty1 = New System.Windows.Forms.ComboBox
        Me.Label202 = New System.Windows.Forms.Label
        Me.TxtSearchBillNoTo = New System.Windows.Forms.TextBox
        Me.DtpViewTo = New System.Windows.Forms.DateTimePicker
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
        Me.DtpView = New System.Windows.Forms.DateTimePicker
        Me.DataView = New System.Windows.Forms.DataGridView
        Me.Label208 = New System.Windows.Forms.Label
        Me.Label209 = New System.Windows.Forms.Label
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.CboInspectionNo = New System.Windows.Forms.ComboBox
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog
        Me.SKPrint2 = New System.Drawing.Printing.PrintDocument
        Me.ChkPC = New System.Windows.Forms.CheckBox
        Me.FirstFrame.SuspendLayout()
        Me.PanelFind.SuspendLayout()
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
        Me.FrameBank.SuspendLayout()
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
        CType(Me.MsfTagedShow, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.DataSalView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataColl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FirstFrame
        '
        Me.FirstFrame.BackColor = System.Drawing.Color.Transparent
        Me.FirstFrame.Controls.Add(Me.PanelFind)
        Me.FirstFrame.Controls.Add(Me.Label211)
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
        Me.FirstFrame.Controls.Add(Me.Label74)
        Me.FirstFrame.Controls.Add(Me.TxtBalance)
        Me.FirstFrame.Controls.Add(Me.TxtAdvance)
        Me.FirstFrame.Controls.Add(Me.Label70)
        Me.FirstFrame.Controls.Add(Me.FrameBank)
        Me.FirstFrame.Controls.Add(Me.TxtToBeBalance)
        Me.FirstFrame.Controls.Add(Me.Label71)
        Me.FirstFrame.Controls.Add(Me.TxtCheque)
        Me.FirstFrame.Controls.Add(Me.TxtCreditCard)
        Me.FirstFrame.Controls.Add(Me.TxtChitCard)
        Me.FirstFrame.Controls.Add(Me.TxtCreditBalance)
        Me.FirstFrame.Controls.Add(Me.Label72)
        Me.FirstFrame.Controls.Add(Me.Label73)
        Me.FirstFrame.Controls.Add(Me.Label75)
        Me.FirstFrame.Controls.Add(Me.Label76)
        Me.FirstFrame.Controls.Add(Me.TxtCash)
        Me.FirstFrame.Controls.Add(Me.Label77)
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
        Me.FirstFrame.Controls.Add(Me.TextBox20)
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
        Me.FirstFrame.Controls.Add(Me.TxtRemarks)
        Me.FirstFrame.Controls.Add(Me.ChkPC)
        Me.FirstFrame.Controls.Add(Me.CboOnlineType)
        Me.FirstFrame.Controls.Add(Me.TabEstimate)
        Me.FirstFrame.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.FirstFrame.Location = New System.Drawing.Point(0, 5)
        Me.FirstFrame.Name = "FirstFrame"
        Me.FirstFrame.Size = New System.Drawing.Size(1234, 557)
        Me.FirstFrame.TabIndex = 0
        '
        'PanelFind
        '
        Me.PanelFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelFind.Controls.Add(Me.CboFind)
        Me.PanelFind.Location = New System.Drawing.Point(102, 51)
        Me.PanelFind.Name = "PanelFind"
        Me.PanelFind.Size = New System.Drawing.Size(41, 36)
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
        'Label211
        '
        Me.Label211.AutoSize = True
        Me.Label211.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label211.ForeColor = System.Drawing.Color.Blue
        Me.Label211.Location = New System.Drawing.Point(2, 522)
        Me.Label211.Name = "Label211"
        Me.Label211.Size = New System.Drawing.Size(63, 19)
        Me.Label211.TabIndex = 712
        Me.Label211.Text = "Remarks"
        '
        'cusflx
        '
        Me.cusflx.AllowEditing = False
        Me.cusflx.ColumnInfo = "10,0,0,0,0,115,Columns:"
        Me.cusflx.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cusflx.Location = New System.Drawing.Point(601, 233)
        Me.cusflx.Name = "cusflx"
        Me.cusflx.Rows.DefaultSize = 23
        Me.cusflx.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.cusflx.Size = New System.Drawing.Size(32, 91)
        Me.cusflx.StyleInfo = resources.GetString("cusflx.StyleInfo")
        Me.cusflx.TabIndex = 711
        Me.cusflx.Visible = False
        '
        'TxtNodeId
        '
        Me.TxtNodeId.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtNodeId.Location = New System.Drawing.Point(49, 3)
        Me.TxtNodeId.Name = "TxtNodeId"
        Me.TxtNodeId.Size = New System.Drawing.Size(79, 26)
        Me.TxtNodeId.TabIndex = 710
        '
        'CboOnlineType
        '
        Me.CboOnlineType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboOnlineType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboOnlineType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboOnlineType.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboOnlineType.FormattingEnabled = True
        Me.CboOnlineType.Location = New System.Drawing.Point(200, 94)
        Me.CboOnlineType.Name = "CboOnlineType"
        Me.CboOnlineType.Size = New System.Drawing.Size(294, 26)
        Me.CboOnlineType.TabIndex = 588
        '
        'FrameCustomer
        '
        Me.FrameCustomer.Controls.Add(Me.CboAddressSearch)
        Me.FrameCustomer.Controls.Add(Me.TxtPanNo)
        Me.FrameCustomer.Controls.Add(Me.TxtCusCode)
        Me.FrameCustomer.Controls.Add(Me.LblAddress)
        Me.FrameCustomer.Controls.Add(Me.TxtPhone)
        Me.FrameCustomer.Controls.Add(Me.TxtAddress3)
        Me.FrameCustomer.Controls.Add(Me.TxtAddress2)
        Me.FrameCustomer.Controls.Add(Me.CboCity)
        Me.FrameCustomer.Controls.Add(Me.CboArea)
        Me.FrameCustomer.Controls.Add(Me.TxtAddress1)
        Me.FrameCustomer.Controls.Add(Me.TxtDoorNo)
        Me.FrameCustomer.Controls.Add(Me.TxtCo)
        Me.FrameCustomer.Controls.Add(Me.TxtName)
        Me.FrameCustomer.Controls.Add(Me.TxtPincode)
        Me.FrameCustomer.Controls.Add(Me.TxtCellNo)
        Me.FrameCustomer.Controls.Add(Me.LblCellNo)
        Me.FrameCustomer.Controls.Add(Me.LblPincode)
        Me.FrameCustomer.Controls.Add(Me.LblArea)
        Me.FrameCustomer.Controls.Add(Me.LblDoorNo)
        Me.FrameCustomer.Controls.Add(Me.LblCo)
        Me.FrameCustomer.Controls.Add(Me.Label186)
        Me.FrameCustomer.Controls.Add(Me.Label187)
        Me.FrameCustomer.Controls.Add(Me.Label188)
        Me.FrameCustomer.Controls.Add(Me.Label189)
        Me.FrameCustomer.Controls.Add(Me.Label190)
        Me.FrameCustomer.Controls.Add(Me.LblCity)
        Me.FrameCustomer.Location = New System.Drawing.Point(167, 2)
        Me.FrameCustomer.Name = "FrameCustomer"
        Me.FrameCustomer.Size = New System.Drawing.Size(69, 67)
        Me.FrameCustomer.TabIndex = 58
        Me.FrameCustomer.TabStop = False
        Me.FrameCustomer.Visible = False
        '
        'CboAddressSearch
        '
        Me.CboAddressSearch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboAddressSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboAddressSearch.FormattingEnabled = True
        Me.CboAddressSearch.Location = New System.Drawing.Point(0, 13)
        Me.CboAddressSearch.Name = "CboAddressSearch"
        Me.CboAddressSearch.Size = New System.Drawing.Size(60, 21)
        Me.CboAddressSearch.TabIndex = 521
        '
        'TxtPanNo
        '
        Me.TxtPanNo.AcceptsReturn = True
        Me.TxtPanNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPanNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPanNo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPanNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPanNo.Location = New System.Drawing.Point(335, 215)
        Me.TxtPanNo.MaxLength = 0
        Me.TxtPanNo.Name = "TxtPanNo"
        Me.TxtPanNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPanNo.Size = New System.Drawing.Size(201, 26)
        Me.TxtPanNo.TabIndex = 61
        '
        'TxtCusCode
        '
        Me.TxtCusCode.AcceptsReturn = True
        Me.TxtCusCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCusCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCusCode.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCusCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCusCode.Location = New System.Drawing.Point(443, 11)
        Me.TxtCusCode.MaxLength = 0
        Me.TxtCusCode.Name = "TxtCusCode"
        Me.TxtCusCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCusCode.Size = New System.Drawing.Size(93, 26)
        Me.TxtCusCode.TabIndex = 59
        '
        'LblAddress
        '
        Me.LblAddress.AutoSize = True
        Me.LblAddress.BackColor = System.Drawing.Color.Transparent
        Me.LblAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAddress.ForeColor = System.Drawing.Color.Blue
        Me.LblAddress.Location = New System.Drawing.Point(174, 73)
        Me.LblAddress.Name = "LblAddress"
        Me.LblAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblAddress.Size = New System.Drawing.Size(51, 15)
        Me.LblAddress.TabIndex = 50
        Me.LblAddress.Text = "Address"
        '
        'TxtPhone
        '
        Me.TxtPhone.AcceptsReturn = True
        Me.TxtPhone.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPhone.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPhone.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPhone.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPhone.Location = New System.Drawing.Point(335, 186)
        Me.TxtPhone.MaxLength = 0
        Me.TxtPhone.Name = "TxtPhone"
        Me.TxtPhone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPhone.Size = New System.Drawing.Size(201, 26)
        Me.TxtPhone.TabIndex = 47
        '
        'TxtAddress3
        '
        Me.TxtAddress3.AcceptsReturn = True
        Me.TxtAddress3.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAddress3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAddress3.Location = New System.Drawing.Point(60, 128)
        Me.TxtAddress3.MaxLength = 0
        Me.TxtAddress3.Name = "TxtAddress3"
        Me.TxtAddress3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress3.Size = New System.Drawing.Size(476, 26)
        Me.TxtAddress3.TabIndex = 41
        '
        'TxtAddress2
        '
        Me.TxtAddress2.AcceptsReturn = True
        Me.TxtAddress2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAddress2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAddress2.Location = New System.Drawing.Point(60, 99)
        Me.TxtAddress2.MaxLength = 0
        Me.TxtAddress2.Name = "TxtAddress2"
        Me.TxtAddress2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress2.Size = New System.Drawing.Size(476, 26)
        Me.TxtAddress2.TabIndex = 40
        '
        'CboCity
        '
        Me.CboCity.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboCity.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboCity.Location = New System.Drawing.Point(335, 157)
        Me.CboCity.Name = "CboCity"
        Me.CboCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboCity.Size = New System.Drawing.Size(201, 26)
        Me.CboCity.TabIndex = 44
        '
        'CboArea
        '
        Me.CboArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboArea.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboArea.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboArea.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboArea.Location = New System.Drawing.Point(60, 157)
        Me.CboArea.Name = "CboArea"
        Me.CboArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboArea.Size = New System.Drawing.Size(231, 26)
        Me.CboArea.TabIndex = 43
        '
        'TxtAddress1
        '
        Me.TxtAddress1.AcceptsReturn = True
        Me.TxtAddress1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAddress1.Cursor = System.Windows.Forms.Cursors.IBeam
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
        InitializeComponentPart7()
        InitializeComponentPart8()
        InitializeComponentPart9()
    End Sub

#End Region
End Class
