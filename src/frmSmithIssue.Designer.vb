Partial Class FrmSmithIssue
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSmithIssue))
        Me.Label141 = New System.Windows.Forms.Label()
        Me.Label192 = New System.Windows.Forms.Label()
        Me.Label140 = New System.Windows.Forms.Label()
        Me.Label139 = New System.Windows.Forms.Label()
        Me.Label138 = New System.Windows.Forms.Label()
        Me.Label137 = New System.Windows.Forms.Label()
        Me.TxtMaker = New System.Windows.Forms.TextBox()
        Me.TextBox51 = New System.Windows.Forms.TextBox()
        Me.TextBox52 = New System.Windows.Forms.TextBox()
        Me.TextBox53 = New System.Windows.Forms.TextBox()
        Me.TextBox54 = New System.Windows.Forms.TextBox()
        Me.TextBox55 = New System.Windows.Forms.TextBox()
        Me.TxtOtherAmt = New System.Windows.Forms.TextBox()
        Me.FirstFrame = New System.Windows.Forms.Panel()
        Me.CboCategory = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TxtTDS = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.FrameOutStanding = New System.Windows.Forms.Panel()
        Me.Label134 = New System.Windows.Forms.Label()
        Me.TxtCredit = New System.Windows.Forms.TextBox()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.MsfOutStanding = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CboTranNo = New System.Windows.Forms.ComboBox()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.CboConvertType = New System.Windows.Forms.ComboBox()
        Me.TxtCurAmt = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtCurWt = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtRate = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtReceiptAmt = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.MsfShow = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabOld = New System.Windows.Forms.TabPage()
        Me.TxtPureWeights = New System.Windows.Forms.TextBox()
        Me.TxtWeights = New System.Windows.Forms.TextBox()
        Me.MsfSaProduct = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.MsfSeperate = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TabTagNonTag = New System.Windows.Forms.TabPage()
        Me.TxtAmountO = New System.Windows.Forms.TextBox()
        Me.TxtPureWtO = New System.Windows.Forms.TextBox()
        Me.TxtNetWtO = New System.Windows.Forms.TextBox()
        Me.TxtStoneWtO = New System.Windows.Forms.TextBox()
        Me.TxtGrsWtO = New System.Windows.Forms.TextBox()
        Me.TxtQtyO = New System.Windows.Forms.TextBox()
        Me.MsfSaTag = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.MsfTagNonTag = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CboSaTaged = New System.Windows.Forms.ComboBox()
        Me.TxtTagNo = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TabAmount = New System.Windows.Forms.TabPage()
        Me.TxtAmounts = New System.Windows.Forms.TextBox()
        Me.MsfSaAmount = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.MsfAmount = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CboSaAmount = New System.Windows.Forms.ComboBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.mTxtChqDate = New System.Windows.Forms.MaskedTextBox()
        Me.TxtReceiptPureWt = New System.Windows.Forms.TextBox()
        Me.TxtIssueAmt = New System.Windows.Forms.TextBox()
        Me.TxtIssuePureWt = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CboMetal = New System.Windows.Forms.ComboBox()
        Me.LstAddress = New System.Windows.Forms.ListView()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.TxtOpAmt = New System.Windows.Forms.TextBox()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.TxtOpWeight = New System.Windows.Forms.TextBox()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.CmbParty = New System.Windows.Forms.ComboBox()
        Me.PanelEstimate = New System.Windows.Forms.Panel()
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
        Me.Label182 = New System.Windows.Forms.Label()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.Label181 = New System.Windows.Forms.Label()
        Me.CboOrderNo = New System.Windows.Forms.ComboBox()
        Me.Label180 = New System.Windows.Forms.Label()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.Label191 = New System.Windows.Forms.Label()
        Me.TxtStTaxs = New System.Windows.Forms.TextBox()
        Me.TxtStAmtWOTax = New System.Windows.Forms.TextBox()
        Me.Label166 = New System.Windows.Forms.Label()
        Me.TxtDealerTagID = New System.Windows.Forms.TextBox()
        Me.Label165 = New System.Windows.Forms.Label()
        Me.Label163 = New System.Windows.Forms.Label()
        Me.LblTrans = New System.Windows.Forms.Label()
        Me.Label162 = New System.Windows.Forms.Label()
        Me.Label161 = New System.Windows.Forms.Label()
        Me.Label160 = New System.Windows.Forms.Label()
        Me.Label159 = New System.Windows.Forms.Label()
        Me.CboStSize = New System.Windows.Forms.ComboBox()
        Me.Label158 = New System.Windows.Forms.Label()
        Me.CboTransactionType = New System.Windows.Forms.ComboBox()
        Me.PanelFind = New System.Windows.Forms.Panel()
        Me.CboFind = New System.Windows.Forms.ComboBox()
        Me.TxtPurity = New System.Windows.Forms.TextBox()
        Me.lblUserCode = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.LstSt = New System.Windows.Forms.ListView()
        Me.CboSettings = New System.Windows.Forms.ComboBox()
        Me.TxtPictPath = New System.Windows.Forms.TextBox()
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
        Me.LstStone = New System.Windows.Forms.ListView()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.CboStSubcode = New System.Windows.Forms.ComboBox()
        Me.TxtStAmt = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TxtStRate = New System.Windows.Forms.TextBox()
        Me.TxtStWt = New System.Windows.Forms.TextBox()
        Me.TxtStPcs = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.CboPCW = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.CboStProcode = New System.Windows.Forms.ComboBox()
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
        Me.Label151 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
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
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label167 = New System.Windows.Forms.Label()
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
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.DtpBillDate = New System.Windows.Forms.DateTimePicker()
        Me.TxtEstTime = New System.Windows.Forms.TextBox()
        Me.TxtRemarks = New System.Windows.Forms.TextBox()
        Me.TxtRecIssNo = New System.Windows.Forms.TextBox()
        Me.RadioShow = New System.Windows.Forms.RadioButton()
        Me.RadioModify = New System.Windows.Forms.RadioButton()
        Me.RadioNew = New System.Windows.Forms.RadioButton()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CboCashCounter = New System.Windows.Forms.ComboBox()
        Me.CboSASubName = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.TxtEstNos = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ChkHO = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.FirstFrame.SuspendLayout()
        Me.FrameOutStanding.SuspendLayout()
        CType(Me.MsfOutStanding, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfShow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabOld.SuspendLayout()
        CType(Me.MsfSaProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfSeperate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabTagNonTag.SuspendLayout()
        CType(Me.MsfSaTag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfTagNonTag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabAmount.SuspendLayout()
        CType(Me.MsfSaAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEstimate.SuspendLayout()
        CType(Me.cusflx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOrder.SuspendLayout()
        Me.PanelFind.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label141
        '
        Me.Label141.AutoSize = True
        Me.Label141.BackColor = System.Drawing.Color.Transparent
        Me.Label141.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label141.ForeColor = System.Drawing.Color.Blue
        Me.Label141.Location = New System.Drawing.Point(6, 561)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(43, 16)
        Me.Label141.TabIndex = 528
        Me.Label141.Text = "StAmt"
        '
        'Label192
        '
        Me.Label192.AutoSize = True
        Me.Label192.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label192.ForeColor = System.Drawing.Color.Blue
        Me.Label192.Location = New System.Drawing.Point(635, 287)
        Me.Label192.Name = "Label192"
        Me.Label192.Size = New System.Drawing.Size(42, 15)
        Me.Label192.TabIndex = 589
        Me.Label192.Text = "Maker"
        '
        'Label140
        '
        Me.Label140.AutoSize = True
        Me.Label140.BackColor = System.Drawing.Color.Transparent
        Me.Label140.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label140.ForeColor = System.Drawing.Color.Blue
        Me.Label140.Location = New System.Drawing.Point(6, 528)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(36, 16)
        Me.Label140.TabIndex = 533
        Me.Label140.Text = "StWt"
        '
        'Label139
        '
        Me.Label139.AutoSize = True
        Me.Label139.BackColor = System.Drawing.Color.Transparent
        Me.Label139.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label139.ForeColor = System.Drawing.Color.Blue
        Me.Label139.Location = New System.Drawing.Point(4, 464)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(45, 16)
        Me.Label139.TabIndex = 532
        Me.Label139.Text = "NetWt"
        '
        'Label138
        '
        Me.Label138.AutoSize = True
        Me.Label138.BackColor = System.Drawing.Color.Transparent
        Me.Label138.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label138.ForeColor = System.Drawing.Color.Blue
        Me.Label138.Location = New System.Drawing.Point(4, 431)
        Me.Label138.Name = "Label138"
        Me.Label138.Size = New System.Drawing.Size(45, 16)
        Me.Label138.TabIndex = 531
        Me.Label138.Text = "GrsWt"
        '
        'Label137
        '
        Me.Label137.AutoSize = True
        Me.Label137.BackColor = System.Drawing.Color.Transparent
        Me.Label137.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label137.ForeColor = System.Drawing.Color.Blue
        Me.Label137.Location = New System.Drawing.Point(6, 399)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(31, 16)
        Me.Label137.TabIndex = 534
        Me.Label137.Text = "Pcs"
        '
        'TxtMaker
        '
        Me.TxtMaker.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMaker.Enabled = False
        Me.TxtMaker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMaker.Location = New System.Drawing.Point(673, 285)
        Me.TxtMaker.Name = "TxtMaker"
        Me.TxtMaker.Size = New System.Drawing.Size(104, 20)
        Me.TxtMaker.TabIndex = 588
        Me.TxtMaker.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox51
        '
        Me.TextBox51.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox51.ForeColor = System.Drawing.Color.Black
        Me.TextBox51.Location = New System.Drawing.Point(60, 431)
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.Size = New System.Drawing.Size(81, 22)
        Me.TextBox51.TabIndex = 516
        Me.TextBox51.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox52
        '
        Me.TextBox52.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox52.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox52.ForeColor = System.Drawing.Color.Black
        Me.TextBox52.Location = New System.Drawing.Point(60, 463)
        Me.TextBox52.Name = "TextBox52"
        Me.TextBox52.Size = New System.Drawing.Size(81, 22)
        Me.TextBox52.TabIndex = 517
        Me.TextBox52.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox53
        '
        Me.TextBox53.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox53.ForeColor = System.Drawing.Color.Black
        Me.TextBox53.Location = New System.Drawing.Point(60, 303)
        Me.TextBox53.Name = "TextBox53"
        Me.TextBox53.Size = New System.Drawing.Size(81, 22)
        Me.TextBox53.TabIndex = 524
        Me.TextBox53.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox54
        '
        Me.TextBox54.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox54.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox54.ForeColor = System.Drawing.Color.Black
        Me.TextBox54.Location = New System.Drawing.Point(60, 399)
        Me.TextBox54.Name = "TextBox54"
        Me.TextBox54.Size = New System.Drawing.Size(81, 22)
        Me.TextBox54.TabIndex = 515
        Me.TextBox54.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox55
        '
        Me.TextBox55.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox55.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox55.ForeColor = System.Drawing.Color.Black
        Me.TextBox55.Location = New System.Drawing.Point(60, 335)
        Me.TextBox55.Name = "TextBox55"
        Me.TextBox55.Size = New System.Drawing.Size(81, 22)
        Me.TextBox55.TabIndex = 523
        Me.TextBox55.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtOtherAmt
        '
        Me.TxtOtherAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOtherAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOtherAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtOtherAmt.Location = New System.Drawing.Point(60, 75)
        Me.TxtOtherAmt.Name = "TxtOtherAmt"
        Me.TxtOtherAmt.Size = New System.Drawing.Size(156, 22)
        Me.TxtOtherAmt.TabIndex = 471
        Me.TxtOtherAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FirstFrame
        '
        Me.FirstFrame.BackColor = System.Drawing.Color.Transparent
        Me.FirstFrame.Controls.Add(Me.CboCategory)
        Me.FirstFrame.Controls.Add(Me.Label21)
        Me.FirstFrame.Controls.Add(Me.TxtTDS)
        Me.FirstFrame.Controls.Add(Me.Label20)
        Me.FirstFrame.Controls.Add(Me.FrameOutStanding)
        Me.FirstFrame.Controls.Add(Me.CboConvertType)
        Me.FirstFrame.Controls.Add(Me.TxtCurAmt)
        Me.FirstFrame.Controls.Add(Me.Label12)
        Me.FirstFrame.Controls.Add(Me.TxtCurWt)
        Me.FirstFrame.Controls.Add(Me.Label13)
        Me.FirstFrame.Controls.Add(Me.TxtRate)
        Me.FirstFrame.Controls.Add(Me.Label10)
        Me.FirstFrame.Controls.Add(Me.TxtReceiptAmt)
        Me.FirstFrame.Controls.Add(Me.Label9)
        Me.FirstFrame.Controls.Add(Me.Label11)
        Me.FirstFrame.Controls.Add(Me.MsfShow)
        Me.FirstFrame.Controls.Add(Me.TabControl1)
        Me.FirstFrame.Controls.Add(Me.TxtReceiptPureWt)
        Me.FirstFrame.Controls.Add(Me.TxtIssueAmt)
        Me.FirstFrame.Controls.Add(Me.TxtIssuePureWt)
        Me.FirstFrame.Controls.Add(Me.Label6)
        Me.FirstFrame.Controls.Add(Me.CboMetal)
        Me.FirstFrame.Controls.Add(Me.LstAddress)
        Me.FirstFrame.Controls.Add(Me.TextBox24)
        Me.FirstFrame.Controls.Add(Me.TxtOpAmt)
        Me.FirstFrame.Controls.Add(Me.Label86)
        Me.FirstFrame.Controls.Add(Me.TxtOpWeight)
        Me.FirstFrame.Controls.Add(Me.Label87)
        Me.FirstFrame.Controls.Add(Me.CmbParty)
        Me.FirstFrame.Controls.Add(Me.PanelEstimate)
        Me.FirstFrame.Controls.Add(Me.Button3)
        Me.FirstFrame.Controls.Add(Me.Button4)
        Me.FirstFrame.Controls.Add(Me.Button5)
        Me.FirstFrame.Controls.Add(Me.DtpBillDate)
        Me.FirstFrame.Controls.Add(Me.TxtEstTime)
        Me.FirstFrame.Controls.Add(Me.TxtRemarks)
        Me.FirstFrame.Controls.Add(Me.TxtRecIssNo)
        Me.FirstFrame.Controls.Add(Me.RadioShow)
        Me.FirstFrame.Controls.Add(Me.RadioModify)
        Me.FirstFrame.Controls.Add(Me.RadioNew)
        Me.FirstFrame.Controls.Add(Me.cmdSave)
        Me.FirstFrame.Controls.Add(Me.Button1)
        Me.FirstFrame.Controls.Add(Me.cmdPrint)
        Me.FirstFrame.Controls.Add(Me.Label5)
        Me.FirstFrame.Controls.Add(Me.Label3)
        Me.FirstFrame.Controls.Add(Me.CboCashCounter)
        Me.FirstFrame.Controls.Add(Me.CboSASubName)
        Me.FirstFrame.Controls.Add(Me.Label7)
        Me.FirstFrame.Controls.Add(Me.Label1)
        Me.FirstFrame.Controls.Add(Me.Label75)
        Me.FirstFrame.Controls.Add(Me.TxtEstNos)
        Me.FirstFrame.Controls.Add(Me.Label4)
        Me.FirstFrame.Controls.Add(Me.Label8)
        Me.FirstFrame.Controls.Add(Me.ChkHO)
        Me.FirstFrame.Controls.Add(Me.Label2)
        Me.FirstFrame.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.FirstFrame.Location = New System.Drawing.Point(5, 6)
        Me.FirstFrame.Name = "FirstFrame"
        Me.FirstFrame.Size = New System.Drawing.Size(1234, 610)
        Me.FirstFrame.TabIndex = 2
        '
        'CboCategory
        '
        Me.CboCategory.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCategory.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboCategory.FormattingEnabled = True
        Me.CboCategory.Location = New System.Drawing.Point(540, 36)
        Me.CboCategory.Name = "CboCategory"
        Me.CboCategory.Size = New System.Drawing.Size(119, 27)
        Me.CboCategory.TabIndex = 758
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(470, 40)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(39, 19)
        Me.Label21.TabIndex = 759
        Me.Label21.Text = "Type"
        '
        'TxtTDS
        '
        Me.TxtTDS.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTDS.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTDS.Location = New System.Drawing.Point(344, 145)
        Me.TxtTDS.Name = "TxtTDS"
        Me.TxtTDS.Size = New System.Drawing.Size(125, 26)
        Me.TxtTDS.TabIndex = 743
        Me.TxtTDS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(308, 152)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(29, 13)
        Me.Label20.TabIndex = 744
        Me.Label20.Text = "TDS"
        '
        'FrameOutStanding
        '
        Me.FrameOutStanding.BackColor = System.Drawing.Color.Transparent
        Me.FrameOutStanding.Controls.Add(Me.Label134)
        Me.FrameOutStanding.Controls.Add(Me.TxtCredit)
        Me.FrameOutStanding.Controls.Add(Me.TextBox25)
        Me.FrameOutStanding.Controls.Add(Me.Label14)
        Me.FrameOutStanding.Controls.Add(Me.TextBox26)
        Me.FrameOutStanding.Controls.Add(Me.TextBox27)
        Me.FrameOutStanding.Controls.Add(Me.Label15)
        Me.FrameOutStanding.Controls.Add(Me.Label16)
        Me.FrameOutStanding.Controls.Add(Me.MsfOutStanding)
        Me.FrameOutStanding.Controls.Add(Me.CboTranNo)
        Me.FrameOutStanding.Controls.Add(Me.ComboBox3)
        Me.FrameOutStanding.Controls.Add(Me.Label17)
        Me.FrameOutStanding.Controls.Add(Me.Label18)
        Me.FrameOutStanding.Controls.Add(Me.Label19)
        Me.FrameOutStanding.Location = New System.Drawing.Point(13, 440)
        Me.FrameOutStanding.Name = "FrameOutStanding"
        Me.FrameOutStanding.Size = New System.Drawing.Size(991, 165)
        Me.FrameOutStanding.TabIndex = 742
        '
        'Label134
        '
        Me.Label134.AutoSize = True
        Me.Label134.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label134.ForeColor = System.Drawing.Color.Blue
        Me.Label134.Location = New System.Drawing.Point(708, 9)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(116, 16)
        Me.Label134.TabIndex = 247
        Me.Label134.Text = "Currently Adjusted"
        '
        'TxtCredit
        '
        Me.TxtCredit.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCredit.Enabled = False
        Me.TxtCredit.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCredit.Location = New System.Drawing.Point(848, 4)
        Me.TxtCredit.Name = "TxtCredit"
        Me.TxtCredit.Size = New System.Drawing.Size(133, 26)
        Me.TxtCredit.TabIndex = 246
        Me.TxtCredit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox25
        '
        Me.TextBox25.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox25.Enabled = False
        Me.TextBox25.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox25.ForeColor = System.Drawing.Color.Black
        Me.TextBox25.Location = New System.Drawing.Point(321, 4)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(133, 26)
        Me.TextBox25.TabIndex = 214
        Me.TextBox25.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(473, 9)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(58, 16)
        Me.Label14.TabIndex = 219
        Me.Label14.Text = "Balance"
        '
        'TextBox26
        '
        Me.TextBox26.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox26.Enabled = False
        Me.TextBox26.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox26.ForeColor = System.Drawing.Color.Red
        Me.TextBox26.Location = New System.Drawing.Point(546, 4)
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(133, 26)
        Me.TextBox26.TabIndex = 216
        Me.TextBox26.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox27
        '
        Me.TextBox27.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox27.Enabled = False
        Me.TextBox27.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox27.ForeColor = System.Drawing.Color.Black
        Me.TextBox27.Location = New System.Drawing.Point(96, 4)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(133, 26)
        Me.TextBox27.TabIndex = 215
        Me.TextBox27.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(247, 9)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(55, 16)
        Me.Label15.TabIndex = 218
        Me.Label15.Text = "Receipt"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(21, 9)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(61, 16)
        Me.Label16.TabIndex = 217
        Me.Label16.Text = "Payment"
        '
        'MsfOutStanding
        '
        Me.MsfOutStanding.BackColor = System.Drawing.Color.PowderBlue
        Me.MsfOutStanding.ColumnInfo = "7,1,0,0,0,115,Columns:"
        Me.MsfOutStanding.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfOutStanding.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfOutStanding.Location = New System.Drawing.Point(2, 33)
        Me.MsfOutStanding.Name = "MsfOutStanding"
        Me.MsfOutStanding.Rows.DefaultSize = 23
        Me.MsfOutStanding.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MsfOutStanding.Size = New System.Drawing.Size(982, 123)
        Me.MsfOutStanding.StyleInfo = resources.GetString("MsfOutStanding.StyleInfo")
        Me.MsfOutStanding.TabIndex = 195
        '
        'CboTranNo
        '
        Me.CboTranNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTranNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboTranNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTranNo.FormattingEnabled = True
        Me.CboTranNo.Location = New System.Drawing.Point(100, 100)
        Me.CboTranNo.Name = "CboTranNo"
        Me.CboTranNo.Size = New System.Drawing.Size(199, 23)
        Me.CboTranNo.TabIndex = 46
        '
        'ComboBox3
        '
        Me.ComboBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(101, 88)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(199, 23)
        Me.ComboBox3.TabIndex = 12
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(70, 100)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(62, 13)
        Me.Label17.TabIndex = 43
        Me.Label17.Text = "P_Branch"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(97, 137)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(49, 13)
        Me.Label18.TabIndex = 9
        Me.Label18.Text = "TranNo"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(329, 60)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(47, 13)
        Me.Label19.TabIndex = 213
        Me.Label19.Text = "Project"
        '
        'CboConvertType
        '
        Me.CboConvertType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboConvertType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboConvertType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboConvertType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboConvertType.FormattingEnabled = True
        Me.CboConvertType.Location = New System.Drawing.Point(801, 146)
        Me.CboConvertType.Name = "CboConvertType"
        Me.CboConvertType.Size = New System.Drawing.Size(164, 24)
        Me.CboConvertType.TabIndex = 739
        '
        'TxtCurAmt
        '
        Me.TxtCurAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCurAmt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtCurAmt.Location = New System.Drawing.Point(1015, 145)
        Me.TxtCurAmt.Name = "TxtCurAmt"
        Me.TxtCurAmt.Size = New System.Drawing.Size(99, 26)
        Me.TxtCurAmt.TabIndex = 738
        Me.TxtCurAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(963, 151)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(54, 15)
        Me.Label12.TabIndex = 737
        Me.Label12.Text = "Cur_Amt"
        '
        'TxtCurWt
        '
        Me.TxtCurWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCurWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtCurWt.Location = New System.Drawing.Point(711, 145)
        Me.TxtCurWt.Name = "TxtCurWt"
        Me.TxtCurWt.Size = New System.Drawing.Size(87, 26)
        Me.TxtCurWt.TabIndex = 736
        Me.TxtCurWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(661, 151)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(51, 15)
        Me.Label13.TabIndex = 735
        Me.Label13.Text = "Cur_WT"
        '
        'TxtRate
        '
        Me.TxtRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRate.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtRate.Location = New System.Drawing.Point(1143, 145)
        Me.TxtRate.Name = "TxtRate"
        Me.TxtRate.Size = New System.Drawing.Size(84, 26)
        Me.TxtRate.TabIndex = 732
        Me.TxtRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(1112, 151)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(33, 15)
        Me.Label10.TabIndex = 731
        Me.Label10.Text = "Rate"
        '
        'TxtReceiptAmt
        '
        Me.TxtReceiptAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtReceiptAmt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtReceiptAmt.Location = New System.Drawing.Point(540, 145)
        Me.TxtReceiptAmt.Name = "TxtReceiptAmt"
        Me.TxtReceiptAmt.Size = New System.Drawing.Size(119, 26)
        Me.TxtReceiptAmt.TabIndex = 729
        Me.TxtReceiptAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(472, 151)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(57, 15)
        Me.Label9.TabIndex = 726
        Me.Label9.Text = "Rec_Amt"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(3, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(52, 19)
        Me.Label11.TabIndex = 740
        Me.Label11.Text = "Bill No"
        '
        'MsfShow
        '
        Me.MsfShow.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfShow.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfShow.ForeColor = System.Drawing.Color.Black
        Me.MsfShow.Location = New System.Drawing.Point(661, -1)
        Me.MsfShow.Name = "MsfShow"
        Me.MsfShow.Rows.DefaultSize = 19
        Me.MsfShow.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfShow.Size = New System.Drawing.Size(478, 145)
        Me.MsfShow.StyleInfo = resources.GetString("MsfShow.StyleInfo")
        Me.MsfShow.TabIndex = 717
        Me.MsfShow.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabOld)
        Me.TabControl1.Controls.Add(Me.TabTagNonTag)
        Me.TabControl1.Controls.Add(Me.TabAmount)
        Me.TabControl1.Location = New System.Drawing.Point(10, 148)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1215, 294)
        Me.TabControl1.TabIndex = 730
        '
        'TabOld
        '
        Me.TabOld.Controls.Add(Me.TxtPureWeights)
        Me.TabOld.Controls.Add(Me.TxtWeights)
        Me.TabOld.Controls.Add(Me.MsfSaProduct)
        Me.TabOld.Controls.Add(Me.MsfSeperate)
        Me.TabOld.Controls.Add(Me.ComboBox1)
        Me.TabOld.Controls.Add(Me.TextBox2)
        Me.TabOld.Location = New System.Drawing.Point(4, 25)
        Me.TabOld.Name = "TabOld"
        Me.TabOld.Padding = New System.Windows.Forms.Padding(3)
        Me.TabOld.Size = New System.Drawing.Size(1207, 265)
        Me.TabOld.TabIndex = 0
        Me.TabOld.Text = "Old"
        Me.TabOld.UseVisualStyleBackColor = True
        '
        'TxtPureWeights
        '
        Me.TxtPureWeights.BackColor = System.Drawing.Color.PeachPuff
        Me.TxtPureWeights.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtPureWeights.Location = New System.Drawing.Point(432, 235)
        Me.TxtPureWeights.Name = "TxtPureWeights"
        Me.TxtPureWeights.Size = New System.Drawing.Size(100, 26)
        Me.TxtPureWeights.TabIndex = 720
        Me.TxtPureWeights.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtWeights
        '
        Me.TxtWeights.BackColor = System.Drawing.Color.PeachPuff
        Me.TxtWeights.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtWeights.Location = New System.Drawing.Point(257, 235)
        Me.TxtWeights.Name = "TxtWeights"
        Me.TxtWeights.Size = New System.Drawing.Size(100, 26)
        Me.TxtWeights.TabIndex = 719
        Me.TxtWeights.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MsfSaProduct
        '
        Me.MsfSaProduct.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfSaProduct.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfSaProduct.ForeColor = System.Drawing.Color.Black
        Me.MsfSaProduct.Location = New System.Drawing.Point(558, 68)
        Me.MsfSaProduct.Name = "MsfSaProduct"
        Me.MsfSaProduct.Rows.DefaultSize = 19
        Me.MsfSaProduct.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfSaProduct.Size = New System.Drawing.Size(91, 90)
        Me.MsfSaProduct.StyleInfo = resources.GetString("MsfSaProduct.StyleInfo")
        Me.MsfSaProduct.TabIndex = 715
        Me.MsfSaProduct.Visible = False
        '
        'MsfSeperate
        '
        Me.MsfSeperate.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfSeperate.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfSeperate.ForeColor = System.Drawing.Color.Black
        Me.MsfSeperate.Location = New System.Drawing.Point(6, 3)
        Me.MsfSeperate.Name = "MsfSeperate"
        Me.MsfSeperate.Rows.DefaultSize = 19
        Me.MsfSeperate.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfSeperate.Size = New System.Drawing.Size(1195, 228)
        Me.MsfSeperate.StyleInfo = resources.GetString("MsfSeperate.StyleInfo")
        Me.MsfSeperate.TabIndex = 295
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(204, 81)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 24)
        Me.ComboBox1.TabIndex = 716
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.PeachPuff
        Me.TextBox2.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TextBox2.Location = New System.Drawing.Point(6, 235)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(1195, 26)
        Me.TextBox2.TabIndex = 721
        '
        'TabTagNonTag
        '
        Me.TabTagNonTag.Controls.Add(Me.TxtAmountO)
        Me.TabTagNonTag.Controls.Add(Me.TxtPureWtO)
        Me.TabTagNonTag.Controls.Add(Me.TxtNetWtO)
        Me.TabTagNonTag.Controls.Add(Me.TxtStoneWtO)
        Me.TabTagNonTag.Controls.Add(Me.TxtGrsWtO)
        Me.TabTagNonTag.Controls.Add(Me.TxtQtyO)
        Me.TabTagNonTag.Controls.Add(Me.MsfSaTag)
        Me.TabTagNonTag.Controls.Add(Me.MsfTagNonTag)
        Me.TabTagNonTag.Controls.Add(Me.CboSaTaged)
        Me.TabTagNonTag.Controls.Add(Me.TxtTagNo)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub
End Class
