Partial Class FrmSmithReceipt
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSmithReceipt))
        Me.FirstFrame = New System.Windows.Forms.Panel()
        Me.PanelFind = New System.Windows.Forms.Panel()
        Me.CboFind = New System.Windows.Forms.ComboBox()
        Me.TxtSearchParty = New System.Windows.Forms.TextBox()
        Me.MsfFilters = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.MsfOrder = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtRate = New System.Windows.Forms.TextBox()
        Me.CboMetal = New System.Windows.Forms.ComboBox()
        Me.MsfShow = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LstAddress = New System.Windows.Forms.ListView()
        Me.MsfSaProduct = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.MsfDetails = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.TxtTotWt = New System.Windows.Forms.TextBox()
        Me.TxtMC = New System.Windows.Forms.TextBox()
        Me.TxtPureWt = New System.Windows.Forms.TextBox()
        Me.TxtNTPurity = New System.Windows.Forms.TextBox()
        Me.TxtWasP = New System.Windows.Forms.TextBox()
        Me.TxtPuritys = New System.Windows.Forms.TextBox()
        Me.TxtWastage = New System.Windows.Forms.TextBox()
        Me.TxtNetWt = New System.Windows.Forms.TextBox()
        Me.TxtStnWt = New System.Windows.Forms.TextBox()
        Me.TxtGrsWt = New System.Windows.Forms.TextBox()
        Me.TxtQty = New System.Windows.Forms.TextBox()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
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
        Me.TxtMaker = New System.Windows.Forms.TextBox()
        Me.Label192 = New System.Windows.Forms.Label()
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
        Me.DtpBillDate = New System.Windows.Forms.DateTimePicker()
        Me.TxtEstTime = New System.Windows.Forms.TextBox()
        Me.TxtRemarks = New System.Windows.Forms.TextBox()
        Me.TxtRecIssNo = New System.Windows.Forms.TextBox()
        Me.RadioShow = New System.Windows.Forms.RadioButton()
        Me.RadioModify = New System.Windows.Forms.RadioButton()
        Me.RadioNew = New System.Windows.Forms.RadioButton()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdlogin = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CboCashCounter = New System.Windows.Forms.ComboBox()
        Me.MsfSmithTrans = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CboSASubName = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.TxtEstNos = New System.Windows.Forms.TextBox()
        Me.TxtStoneAmt = New System.Windows.Forms.TextBox()
        Me.TxtHM = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtTotalAmt = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CboMethod = New System.Windows.Forms.ComboBox()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.FirstFrame.SuspendLayout()
        Me.PanelFind.SuspendLayout()
        CType(Me.MsfFilters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfShow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfSaProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEstimate.SuspendLayout()
        CType(Me.cusflx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelOrder.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfSmithTrans, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FirstFrame
        '
        Me.FirstFrame.BackColor = System.Drawing.Color.Transparent
        Me.FirstFrame.Controls.Add(Me.PanelFind)
        Me.FirstFrame.Controls.Add(Me.TxtSearchParty)
        Me.FirstFrame.Controls.Add(Me.MsfFilters)
        Me.FirstFrame.Controls.Add(Me.MsfOrder)
        Me.FirstFrame.Controls.Add(Me.Label8)
        Me.FirstFrame.Controls.Add(Me.TxtRate)
        Me.FirstFrame.Controls.Add(Me.CboMetal)
        Me.FirstFrame.Controls.Add(Me.MsfShow)
        Me.FirstFrame.Controls.Add(Me.LstAddress)
        Me.FirstFrame.Controls.Add(Me.MsfSaProduct)
        Me.FirstFrame.Controls.Add(Me.MsfDetails)
        Me.FirstFrame.Controls.Add(Me.TextBox24)
        Me.FirstFrame.Controls.Add(Me.TextBox23)
        Me.FirstFrame.Controls.Add(Me.TxtTotWt)
        Me.FirstFrame.Controls.Add(Me.TxtMC)
        Me.FirstFrame.Controls.Add(Me.TxtPureWt)
        Me.FirstFrame.Controls.Add(Me.TxtNTPurity)
        Me.FirstFrame.Controls.Add(Me.TxtWasP)
        Me.FirstFrame.Controls.Add(Me.TxtPuritys)
        Me.FirstFrame.Controls.Add(Me.TxtWastage)
        Me.FirstFrame.Controls.Add(Me.TxtNetWt)
        Me.FirstFrame.Controls.Add(Me.TxtStnWt)
        Me.FirstFrame.Controls.Add(Me.TxtGrsWt)
        Me.FirstFrame.Controls.Add(Me.TxtQty)
        Me.FirstFrame.Controls.Add(Me.Msf)
        Me.FirstFrame.Controls.Add(Me.TxtOpAmt)
        Me.FirstFrame.Controls.Add(Me.TxtOpWeight)
        Me.FirstFrame.Controls.Add(Me.CmbParty)
        Me.FirstFrame.Controls.Add(Me.PanelEstimate)
        Me.FirstFrame.Controls.Add(Me.Button3)
        Me.FirstFrame.Controls.Add(Me.Button4)
        Me.FirstFrame.Controls.Add(Me.DtpBillDate)
        Me.FirstFrame.Controls.Add(Me.TxtEstTime)
        Me.FirstFrame.Controls.Add(Me.TxtRemarks)
        Me.FirstFrame.Controls.Add(Me.TxtRecIssNo)
        Me.FirstFrame.Controls.Add(Me.RadioShow)
        Me.FirstFrame.Controls.Add(Me.RadioModify)
        Me.FirstFrame.Controls.Add(Me.RadioNew)
        Me.FirstFrame.Controls.Add(Me.cmdSave)
        Me.FirstFrame.Controls.Add(Me.cmdlogin)
        Me.FirstFrame.Controls.Add(Me.Label5)
        Me.FirstFrame.Controls.Add(Me.Label3)
        Me.FirstFrame.Controls.Add(Me.CboCashCounter)
        Me.FirstFrame.Controls.Add(Me.MsfSmithTrans)
        Me.FirstFrame.Controls.Add(Me.CboSASubName)
        Me.FirstFrame.Controls.Add(Me.Label7)
        Me.FirstFrame.Controls.Add(Me.Label1)
        Me.FirstFrame.Controls.Add(Me.Label75)
        Me.FirstFrame.Controls.Add(Me.TxtEstNos)
        Me.FirstFrame.Controls.Add(Me.TxtStoneAmt)
        Me.FirstFrame.Controls.Add(Me.TxtHM)
        Me.FirstFrame.Controls.Add(Me.TextBox3)
        Me.FirstFrame.Controls.Add(Me.Label2)
        Me.FirstFrame.Controls.Add(Me.Label4)
        Me.FirstFrame.Controls.Add(Me.TxtTotalAmt)
        Me.FirstFrame.Controls.Add(Me.CboMethod)
        Me.FirstFrame.Controls.Add(Me.Label86)
        Me.FirstFrame.Controls.Add(Me.Label87)
        Me.FirstFrame.Controls.Add(Me.Label6)
        Me.FirstFrame.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.FirstFrame.Location = New System.Drawing.Point(5, 0)
        Me.FirstFrame.Name = "FirstFrame"
        Me.FirstFrame.Size = New System.Drawing.Size(1234, 610)
        Me.FirstFrame.TabIndex = 1
        '
        'PanelFind
        '
        Me.PanelFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelFind.Controls.Add(Me.CboFind)
        Me.PanelFind.Location = New System.Drawing.Point(754, 3)
        Me.PanelFind.Name = "PanelFind"
        Me.PanelFind.Size = New System.Drawing.Size(381, 144)
        Me.PanelFind.TabIndex = 483
        Me.PanelFind.Visible = False
        '
        'CboFind
        '
        Me.CboFind.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboFind.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboFind.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CboFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboFind.FormattingEnabled = True
        Me.CboFind.Location = New System.Drawing.Point(2, 0)
        Me.CboFind.Name = "CboFind"
        Me.CboFind.Size = New System.Drawing.Size(378, 23)
        Me.CboFind.TabIndex = 11
        '
        'TxtSearchParty
        '
        Me.TxtSearchParty.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtSearchParty.Location = New System.Drawing.Point(64, 72)
        Me.TxtSearchParty.Name = "TxtSearchParty"
        Me.TxtSearchParty.Size = New System.Drawing.Size(405, 26)
        Me.TxtSearchParty.TabIndex = 730
        '
        'MsfFilters
        '
        Me.MsfFilters.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfFilters.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfFilters.ForeColor = System.Drawing.Color.Black
        Me.MsfFilters.Location = New System.Drawing.Point(588, 276)
        Me.MsfFilters.Name = "MsfFilters"
        Me.MsfFilters.Rows.DefaultSize = 19
        Me.MsfFilters.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfFilters.Size = New System.Drawing.Size(91, 90)
        Me.MsfFilters.StyleInfo = resources.GetString("MsfFilters.StyleInfo")
        Me.MsfFilters.TabIndex = 729
        Me.MsfFilters.Visible = False
        '
        'MsfOrder
        '
        Me.MsfOrder.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfOrder.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfOrder.ForeColor = System.Drawing.Color.Black
        Me.MsfOrder.Location = New System.Drawing.Point(580, 268)
        Me.MsfOrder.Name = "MsfOrder"
        Me.MsfOrder.Rows.DefaultSize = 19
        Me.MsfOrder.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfOrder.Size = New System.Drawing.Size(91, 90)
        Me.MsfOrder.StyleInfo = resources.GetString("MsfOrder.StyleInfo")
        Me.MsfOrder.TabIndex = 728
        Me.MsfOrder.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(3, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(52, 19)
        Me.Label8.TabIndex = 727
        Me.Label8.Text = "Bill No"
        '
        'TxtRate
        '
        Me.TxtRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRate.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtRate.Location = New System.Drawing.Point(383, 110)
        Me.TxtRate.Name = "TxtRate"
        Me.TxtRate.Size = New System.Drawing.Size(86, 26)
        Me.TxtRate.TabIndex = 723
        Me.TxtRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboMetal
        '
        Me.CboMetal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboMetal.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMetal.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboMetal.FormattingEnabled = True
        Me.CboMetal.Location = New System.Drawing.Point(64, 37)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Size = New System.Drawing.Size(132, 27)
        Me.CboMetal.TabIndex = 718
        '
        'MsfShow
        '
        Me.MsfShow.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfShow.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfShow.ForeColor = System.Drawing.Color.Black
        Me.MsfShow.Location = New System.Drawing.Point(661, 2)
        Me.MsfShow.Name = "MsfShow"
        Me.MsfShow.Rows.DefaultSize = 19
        Me.MsfShow.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfShow.Size = New System.Drawing.Size(478, 145)
        Me.MsfShow.StyleInfo = resources.GetString("MsfShow.StyleInfo")
        Me.MsfShow.TabIndex = 717
        Me.MsfShow.Visible = False
        '
        'LstAddress
        '
        Me.LstAddress.AllowColumnReorder = True
        Me.LstAddress.AllowDrop = True
        Me.LstAddress.AutoArrange = False
        Me.LstAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstAddress.BackgroundImageTiled = True
        Me.LstAddress.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstAddress.ForeColor = System.Drawing.Color.Black
        Me.LstAddress.FullRowSelect = True
        Me.LstAddress.GridLines = True
        Me.LstAddress.LabelEdit = True
        Me.LstAddress.Location = New System.Drawing.Point(667, 3)
        Me.LstAddress.MultiSelect = False
        Me.LstAddress.Name = "LstAddress"
        Me.LstAddress.Size = New System.Drawing.Size(468, 133)
        Me.LstAddress.TabIndex = 716
        Me.LstAddress.UseCompatibleStateImageBehavior = False
        Me.LstAddress.View = System.Windows.Forms.View.Details
        '
        'MsfSaProduct
        '
        Me.MsfSaProduct.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfSaProduct.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfSaProduct.ForeColor = System.Drawing.Color.Black
        Me.MsfSaProduct.Location = New System.Drawing.Point(572, 260)
        Me.MsfSaProduct.Name = "MsfSaProduct"
        Me.MsfSaProduct.Rows.DefaultSize = 19
        Me.MsfSaProduct.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfSaProduct.Size = New System.Drawing.Size(91, 90)
        Me.MsfSaProduct.StyleInfo = resources.GetString("MsfSaProduct.StyleInfo")
        Me.MsfSaProduct.TabIndex = 714
        Me.MsfSaProduct.Visible = False
        '
        'MsfDetails
        '
        Me.MsfDetails.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfDetails.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfDetails.ForeColor = System.Drawing.Color.Black
        Me.MsfDetails.Location = New System.Drawing.Point(10, 422)
        Me.MsfDetails.Name = "MsfDetails"
        Me.MsfDetails.Rows.DefaultSize = 19
        Me.MsfDetails.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfDetails.Size = New System.Drawing.Size(1215, 176)
        Me.MsfDetails.StyleInfo = resources.GetString("MsfDetails.StyleInfo")
        Me.MsfDetails.TabIndex = 712
        '
        'TextBox24
        '
        Me.TextBox24.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox24.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TextBox24.Location = New System.Drawing.Point(1203, 396)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(22, 20)
        Me.TextBox24.TabIndex = 711
        '
        'TextBox23
        '
        Me.TextBox23.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox23.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TextBox23.Location = New System.Drawing.Point(12, 396)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(149, 20)
        Me.TextBox23.TabIndex = 710
        Me.TextBox23.Text = "RECEIPT DETAILS"
        '
        'TxtTotWt
        '
        Me.TxtTotWt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTotWt.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTotWt.Location = New System.Drawing.Point(566, 396)
        Me.TxtTotWt.Name = "TxtTotWt"
        Me.TxtTotWt.Size = New System.Drawing.Size(90, 20)
        Me.TxtTotWt.TabIndex = 709
        Me.TxtTotWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMC
        '
        Me.TxtMC.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtMC.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMC.Location = New System.Drawing.Point(897, 396)
        Me.TxtMC.Name = "TxtMC"
        Me.TxtMC.Size = New System.Drawing.Size(90, 20)
        Me.TxtMC.TabIndex = 708
        Me.TxtMC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPureWt
        '
        Me.TxtPureWt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtPureWt.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtPureWt.Location = New System.Drawing.Point(807, 396)
        Me.TxtPureWt.Name = "TxtPureWt"
        Me.TxtPureWt.Size = New System.Drawing.Size(90, 20)
        Me.TxtPureWt.TabIndex = 707
        Me.TxtPureWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtNTPurity
        '
        Me.TxtNTPurity.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtNTPurity.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtNTPurity.Location = New System.Drawing.Point(757, 396)
        Me.TxtNTPurity.Name = "TxtNTPurity"
        Me.TxtNTPurity.Size = New System.Drawing.Size(50, 20)
        Me.TxtNTPurity.TabIndex = 706
        Me.TxtNTPurity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtWasP
        '
        Me.TxtWasP.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtWasP.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtWasP.Location = New System.Drawing.Point(707, 396)
        Me.TxtWasP.Name = "TxtWasP"
        Me.TxtWasP.Size = New System.Drawing.Size(50, 20)
        Me.TxtWasP.TabIndex = 705
        Me.TxtWasP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPuritys
        '
        Me.TxtPuritys.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtPuritys.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtPuritys.Location = New System.Drawing.Point(657, 396)
        Me.TxtPuritys.Name = "TxtPuritys"
        Me.TxtPuritys.Size = New System.Drawing.Size(50, 20)
        Me.TxtPuritys.TabIndex = 704
        Me.TxtPuritys.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtWastage
        '
        Me.TxtWastage.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtWastage.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtWastage.Location = New System.Drawing.Point(477, 396)
        Me.TxtWastage.Name = "TxtWastage"
        Me.TxtWastage.Size = New System.Drawing.Size(90, 20)
        Me.TxtWastage.TabIndex = 703
        Me.TxtWastage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtNetWt
        '
        Me.TxtNetWt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtNetWt.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtNetWt.Location = New System.Drawing.Point(387, 396)
        Me.TxtNetWt.Name = "TxtNetWt"
        Me.TxtNetWt.Size = New System.Drawing.Size(90, 20)
        Me.TxtNetWt.TabIndex = 702
        Me.TxtNetWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtStnWt
        '
        Me.TxtStnWt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtStnWt.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtStnWt.Location = New System.Drawing.Point(297, 396)
        Me.TxtStnWt.Name = "TxtStnWt"
        Me.TxtStnWt.Size = New System.Drawing.Size(90, 20)
        Me.TxtStnWt.TabIndex = 701
        Me.TxtStnWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtGrsWt
        '
        Me.TxtGrsWt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtGrsWt.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtGrsWt.Location = New System.Drawing.Point(207, 396)
        Me.TxtGrsWt.Name = "TxtGrsWt"
        Me.TxtGrsWt.Size = New System.Drawing.Size(90, 20)
        Me.TxtGrsWt.TabIndex = 700
        Me.TxtGrsWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtQty
        '
        Me.TxtQty.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtQty.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtQty.Location = New System.Drawing.Point(158, 396)
        Me.TxtQty.Name = "TxtQty"
        Me.TxtQty.Size = New System.Drawing.Size(49, 20)
        Me.TxtQty.TabIndex = 699
        Me.TxtQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Msf
        '
        Me.Msf.ColumnInfo = resources.GetString("Msf.ColumnInfo")
        Me.Msf.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.ForeColor = System.Drawing.Color.Black
        Me.Msf.Location = New System.Drawing.Point(10, 150)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 19
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(1215, 244)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 698
        '
        'TxtOpAmt
        '
        Me.TxtOpAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOpAmt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtOpAmt.Location = New System.Drawing.Point(540, 72)
        Me.TxtOpAmt.Name = "TxtOpAmt"
        Me.TxtOpAmt.Size = New System.Drawing.Size(119, 26)
        Me.TxtOpAmt.TabIndex = 697
        Me.TxtOpAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.ForeColor = System.Drawing.Color.Blue
        Me.Label86.Location = New System.Drawing.Point(466, 43)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(68, 15)
        Me.Label86.TabIndex = 696
        Me.Label86.Text = "Op_Weight"
        '
        'TxtOpWeight
        '
        Me.TxtOpWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOpWeight.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtOpWeight.Location = New System.Drawing.Point(540, 37)
        Me.TxtOpWeight.Name = "TxtOpWeight"
        Me.TxtOpWeight.Size = New System.Drawing.Size(119, 26)
        Me.TxtOpWeight.TabIndex = 695
        Me.TxtOpWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.ForeColor = System.Drawing.Color.Blue
        Me.Label87.Location = New System.Drawing.Point(466, 78)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(72, 15)
        Me.Label87.TabIndex = 694
        Me.Label87.Text = "Op_Amount"
        '
        'CmbParty
        '
        Me.CmbParty.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CmbParty.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbParty.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(64, 72)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(405, 27)
        Me.CmbParty.TabIndex = 693
        '
        'PanelEstimate
        '
        Me.PanelEstimate.BackColor = System.Drawing.Color.Transparent
        Me.PanelEstimate.Controls.Add(Me.TxtHMValCheck)
        Me.PanelEstimate.Controls.Add(Me.TxtMCValCheck)
        Me.PanelEstimate.Controls.Add(Me.TxtWasValCheck)
        Me.PanelEstimate.Controls.Add(Me.cusflx)
        Me.PanelEstimate.Controls.Add(Me.PanelOrder)
        Me.PanelEstimate.Controls.Add(Me.TxtMaker)
        Me.PanelEstimate.Controls.Add(Me.Label192)
        Me.PanelEstimate.Controls.Add(Me.CboBranch)
        Me.PanelEstimate.Controls.Add(Me.Label191)
        Me.PanelEstimate.Controls.Add(Me.TxtStTaxs)
        Me.PanelEstimate.Controls.Add(Me.TxtStAmtWOTax)
        Me.PanelEstimate.Controls.Add(Me.Label166)
        Me.PanelEstimate.Controls.Add(Me.TxtDealerTagID)
        Me.PanelEstimate.Controls.Add(Me.Label165)
        Me.PanelEstimate.Controls.Add(Me.Label163)
        Me.PanelEstimate.Controls.Add(Me.LblTrans)
        Me.PanelEstimate.Controls.Add(Me.Label162)
        Me.PanelEstimate.Controls.Add(Me.Label161)
        Me.PanelEstimate.Controls.Add(Me.Label160)
        Me.PanelEstimate.Controls.Add(Me.Label159)
        Me.PanelEstimate.Controls.Add(Me.CboStSize)
        Me.PanelEstimate.Controls.Add(Me.Label158)
        Me.PanelEstimate.Controls.Add(Me.CboTransactionType)
        Me.PanelEstimate.Controls.Add(Me.TxtPurity)
        Me.PanelEstimate.Controls.Add(Me.lblUserCode)
        Me.PanelEstimate.Controls.Add(Me.Label24)
        Me.PanelEstimate.Controls.Add(Me.LstSt)
        Me.PanelEstimate.Controls.Add(Me.CboSettings)
        Me.PanelEstimate.Controls.Add(Me.TxtPictPath)
        Me.PanelEstimate.Controls.Add(Me.lblUserName)
        Me.PanelEstimate.Controls.Add(Me.Label150)
        Me.PanelEstimate.Controls.Add(Me.CboMC)
        Me.PanelEstimate.Controls.Add(Me.Label147)
        Me.PanelEstimate.Controls.Add(Me.Panel6)
        Me.PanelEstimate.Controls.Add(Me.LstStone)
        Me.PanelEstimate.Controls.Add(Me.ListView1)
        Me.PanelEstimate.Controls.Add(Me.CboStSubcode)
        Me.PanelEstimate.Controls.Add(Me.TxtStAmt)
        Me.PanelEstimate.Controls.Add(Me.Label32)
        Me.PanelEstimate.Controls.Add(Me.TxtStRate)
        Me.PanelEstimate.Controls.Add(Me.TxtStWt)
        Me.PanelEstimate.Controls.Add(Me.TxtStPcs)
        Me.PanelEstimate.Controls.Add(Me.Label29)
        Me.PanelEstimate.Controls.Add(Me.CboPCW)
        Me.PanelEstimate.Controls.Add(Me.Label30)
        Me.PanelEstimate.Controls.Add(Me.CboStProcode)
        Me.PanelEstimate.Controls.Add(Me.Label31)
        Me.PanelEstimate.Controls.Add(Me.TextBox58)
        Me.PanelEstimate.Controls.Add(Me.TextBox59)
        Me.PanelEstimate.Controls.Add(Me.TextBox60)
        Me.PanelEstimate.Controls.Add(Me.Label33)
        Me.PanelEstimate.Controls.Add(Me.Label34)
        Me.PanelEstimate.Controls.Add(Me.TxtWasPcs)
        Me.PanelEstimate.Controls.Add(Me.TxtWasFix)
        Me.PanelEstimate.Controls.Add(Me.TxtWasPer)
        Me.PanelEstimate.Controls.Add(Me.TxtWasgm)
        Me.PanelEstimate.Controls.Add(Me.TxtHMpcs)
        Me.PanelEstimate.Controls.Add(Me.TxtHMfix)
        Me.PanelEstimate.Controls.Add(Me.TxtHMper)
        Me.PanelEstimate.Controls.Add(Me.TxtHMgm)
        Me.PanelEstimate.Controls.Add(Me.TxtMCpcs)
        Me.PanelEstimate.Controls.Add(Me.TxtMCfix)
        Me.PanelEstimate.Controls.Add(Me.TxtMCper)
        Me.PanelEstimate.Controls.Add(Me.TxtMCgm)
        Me.PanelEstimate.Controls.Add(Me.Label35)
        Me.PanelEstimate.Controls.Add(Me.Label36)
        Me.PanelEstimate.Controls.Add(Me.Label37)
        Me.PanelEstimate.Controls.Add(Me.Label38)
        Me.PanelEstimate.Controls.Add(Me.Label39)
        Me.PanelEstimate.Controls.Add(Me.Label40)
        Me.PanelEstimate.Controls.Add(Me.Label41)
        Me.PanelEstimate.Controls.Add(Me.Label42)
        Me.PanelEstimate.Controls.Add(Me.Label43)
        Me.PanelEstimate.Controls.Add(Me.Label45)
        Me.PanelEstimate.Controls.Add(Me.Label46)
        Me.PanelEstimate.Controls.Add(Me.Label47)
        Me.PanelEstimate.Controls.Add(Me.Label130)
        Me.PanelEstimate.Controls.Add(Me.CboSize)
        Me.PanelEstimate.Controls.Add(Me.CboTagType)
        Me.PanelEstimate.Controls.Add(Me.TxtOrdRepNo)
        Me.PanelEstimate.Controls.Add(Me.TxtRateId)
        Me.PanelEstimate.Controls.Add(Me.TextBox61)
        Me.PanelEstimate.Controls.Add(Me.TextBox62)
        Me.PanelEstimate.Controls.Add(Me.TextBox63)
        Me.PanelEstimate.Controls.Add(Me.TextBox64)
        Me.PanelEstimate.Controls.Add(Me.TextBox65)
        Me.PanelEstimate.Controls.Add(Me.CboSubProName)
        Me.PanelEstimate.Controls.Add(Me.CboProName)
        Me.PanelEstimate.Controls.Add(Me.Label48)
        Me.PanelEstimate.Controls.Add(Me.TextBox66)
        Me.PanelEstimate.Controls.Add(Me.Label49)
        Me.PanelEstimate.Controls.Add(Me.Label50)
        Me.PanelEstimate.Controls.Add(Me.Label51)
        Me.PanelEstimate.Controls.Add(Me.Label52)
        Me.PanelEstimate.Controls.Add(Me.TxtSilverBullion)
        Me.PanelEstimate.Controls.Add(Me.TxtGoldBullion)
        Me.PanelEstimate.Controls.Add(Me.Label53)
        Me.PanelEstimate.Controls.Add(Me.Label54)
        Me.PanelEstimate.Controls.Add(Me.Label55)
        Me.PanelEstimate.Controls.Add(Me.txtEstNo)
        Me.PanelEstimate.Controls.Add(Me.TxtDiaTax)
        Me.PanelEstimate.Controls.Add(Me.TxtStnTax)
        Me.PanelEstimate.Controls.Add(Me.Label151)
        Me.PanelEstimate.Controls.Add(Me.Label56)
        Me.PanelEstimate.Controls.Add(Me.Label57)
        Me.PanelEstimate.Controls.Add(Me.Label58)
        Me.PanelEstimate.Controls.Add(Me.Label59)
        Me.PanelEstimate.Controls.Add(Me.Label60)
        Me.PanelEstimate.Controls.Add(Me.Label61)
        Me.PanelEstimate.Controls.Add(Me.Label62)
        Me.PanelEstimate.Controls.Add(Me.Label131)
        Me.PanelEstimate.Controls.Add(Me.Label63)
        Me.PanelEstimate.Controls.Add(Me.Label64)
        Me.PanelEstimate.Controls.Add(Me.CboWas)
        Me.PanelEstimate.Controls.Add(Me.CboHm)
        Me.PanelEstimate.Controls.Add(Me.Label148)
        Me.PanelEstimate.Controls.Add(Me.Label149)
        Me.PanelEstimate.Controls.Add(Me.Label65)
        Me.PanelEstimate.Controls.Add(Me.Label167)
        Me.PanelEstimate.Controls.Add(Me.TxtTagGrsWt)
        Me.PanelEstimate.Controls.Add(Me.TxtTagPcs)
        Me.PanelEstimate.Controls.Add(Me.TxtTagDiaWt)
        Me.PanelEstimate.Controls.Add(Me.TxtTagStWt)
        Me.PanelEstimate.Controls.Add(Me.TxtTagDiaAmt)
        Me.PanelEstimate.Controls.Add(Me.TxtTagStAmt)
        Me.PanelEstimate.Controls.Add(Me.TxtTagNetWt)
        Me.PanelEstimate.Controls.Add(Me.TxtTagRateId)
        Me.PanelEstimate.Controls.Add(Me.TxtTagStPcs)
        Me.PanelEstimate.Controls.Add(Me.TxtTagDiaPcs)
        Me.PanelEstimate.Controls.Add(Me.TxtStonePcs)
        Me.PanelEstimate.Controls.Add(Me.TxtDiamondPcs)
        Me.PanelEstimate.Controls.Add(Me.Label215)
        Me.PanelEstimate.Controls.Add(Me.Label214)
        Me.PanelEstimate.Controls.Add(Me.Label66)
        Me.PanelEstimate.Controls.Add(Me.TxtWasVal)
        Me.PanelEstimate.Controls.Add(Me.TxtWasAmt)
        Me.PanelEstimate.Controls.Add(Me.ChkSalWasGrsWt)
        Me.PanelEstimate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelEstimate.ForeColor = System.Drawing.Color.Blue
        Me.PanelEstimate.Location = New System.Drawing.Point(117, -369)
        Me.PanelEstimate.Name = "PanelEstimate"
        Me.PanelEstimate.Size = New System.Drawing.Size(66, 365)
        Me.PanelEstimate.TabIndex = 663
        Me.PanelEstimate.Visible = False
        '
        'TxtHMValCheck
        '
        Me.TxtHMValCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMValCheck.Enabled = False
        Me.TxtHMValCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHMValCheck.Location = New System.Drawing.Point(436, 334)
        Me.TxtHMValCheck.Name = "TxtHMValCheck"
        Me.TxtHMValCheck.Size = New System.Drawing.Size(144, 20)
        Me.TxtHMValCheck.TabIndex = 597
        Me.TxtHMValCheck.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtHMValCheck.Visible = False
        '
        'TxtMCValCheck
        '
        Me.TxtMCValCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCValCheck.Enabled = False
        Me.TxtMCValCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMCValCheck.Location = New System.Drawing.Point(428, 326)
        Me.TxtMCValCheck.Name = "TxtMCValCheck"
        Me.TxtMCValCheck.Size = New System.Drawing.Size(144, 20)
        Me.TxtMCValCheck.TabIndex = 596
        Me.TxtMCValCheck.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMCValCheck.Visible = False
        '
        'TxtWasValCheck
        '
        Me.TxtWasValCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasValCheck.Enabled = False
        Me.TxtWasValCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWasValCheck.Location = New System.Drawing.Point(626, 135)
        Me.TxtWasValCheck.Name = "TxtWasValCheck"
        Me.TxtWasValCheck.Size = New System.Drawing.Size(144, 20)
        Me.TxtWasValCheck.TabIndex = 595
        Me.TxtWasValCheck.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtWasValCheck.Visible = False
        '
        'cusflx
        '
        Me.cusflx.AllowEditing = False
        Me.cusflx.ColumnInfo = "10,0,0,0,0,115,Columns:"
        Me.cusflx.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cusflx.Location = New System.Drawing.Point(-23, 250)
        Me.cusflx.Name = "cusflx"
        Me.cusflx.Rows.DefaultSize = 23
        Me.cusflx.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.cusflx.Size = New System.Drawing.Size(32, 91)
        Me.cusflx.StyleInfo = resources.GetString("cusflx.StyleInfo")
        Me.cusflx.TabIndex = 521
        Me.cusflx.Visible = False
        '
        'PanelOrder
        '
        Me.PanelOrder.BackColor = System.Drawing.Color.Transparent
        Me.PanelOrder.Controls.Add(Me.TxtBal)
        Me.PanelOrder.Controls.Add(Me.TxtDr)
        Me.PanelOrder.Controls.Add(Me.TxtCr)
        Me.PanelOrder.Controls.Add(Me.Label183)
        Me.PanelOrder.Controls.Add(Me.Label184)
        Me.PanelOrder.Controls.Add(Me.Label185)
        Me.PanelOrder.Controls.Add(Me.Label182)
        Me.PanelOrder.Controls.Add(Me.DtpToDate)
        Me.PanelOrder.Controls.Add(Me.DtpFrDate)
        Me.PanelOrder.Controls.Add(Me.Label181)
        Me.PanelOrder.Controls.Add(Me.CboOrderNo)
        Me.PanelOrder.Controls.Add(Me.Label180)
        Me.PanelOrder.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(8, Byte), Integer))
        Me.PanelOrder.Location = New System.Drawing.Point(29, 82)
        Me.PanelOrder.Name = "PanelOrder"
        Me.PanelOrder.Size = New System.Drawing.Size(25, 101)
        Me.PanelOrder.TabIndex = 573
        Me.PanelOrder.TabStop = False
        Me.PanelOrder.Visible = False
        '
        'TxtBal
        '
        Me.TxtBal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBal.Enabled = False
        Me.TxtBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
    End Sub

End Class
