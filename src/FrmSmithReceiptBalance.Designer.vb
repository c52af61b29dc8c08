Partial Class FrmSmithReceiptBalance
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSmithReceiptBalance))
        Me.Label141 = New System.Windows.Forms.Label
        Me.Label192 = New System.Windows.Forms.Label
        Me.Label140 = New System.Windows.Forms.Label
        Me.Label139 = New System.Windows.Forms.Label
        Me.Label138 = New System.Windows.Forms.Label
        Me.Label137 = New System.Windows.Forms.Label
        Me.TxtMaker = New System.Windows.Forms.TextBox
        Me.TextBox51 = New System.Windows.Forms.TextBox
        Me.TextBox52 = New System.Windows.Forms.TextBox
        Me.TextBox53 = New System.Windows.Forms.TextBox
        Me.TextBox54 = New System.Windows.Forms.TextBox
        Me.TextBox55 = New System.Windows.Forms.TextBox
        Me.TxtOtherAmt = New System.Windows.Forms.TextBox
        Me.FirstFrame = New System.Windows.Forms.Panel
        Me.Label11 = New System.Windows.Forms.Label
        Me.MsfShow = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.CboConvertType = New System.Windows.Forms.ComboBox
        Me.TxtCurAmt = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.TxtCurWt = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.TxtRate = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabOld = New System.Windows.Forms.TabPage
        Me.MsfSaProduct = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.MsfSeperate = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.TabTagNonTag = New System.Windows.Forms.TabPage
        Me.MsfSaTag = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.MsfTagNonTag = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.CboSaTaged = New System.Windows.Forms.ComboBox
        Me.TxtTagNo = New System.Windows.Forms.TextBox
        Me.TabAmount = New System.Windows.Forms.TabPage
        Me.MsfSaAmount = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.MsfAmount = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.CboSaAmount = New System.Windows.Forms.ComboBox
        Me.TxtReceiptAmt = New System.Windows.Forms.TextBox
        Me.TxtReceiptPureWt = New System.Windows.Forms.TextBox
        Me.TxtIssueAmt = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TxtIssuePureWt = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.CboMetal = New System.Windows.Forms.ComboBox
        Me.LstAddress = New System.Windows.Forms.ListView
        Me.TextBox24 = New System.Windows.Forms.TextBox
        Me.TxtOpAmt = New System.Windows.Forms.TextBox
        Me.Label86 = New System.Windows.Forms.Label
        Me.TxtOpWeight = New System.Windows.Forms.TextBox
        Me.Label87 = New System.Windows.Forms.Label
        Me.CmbParty = New System.Windows.Forms.ComboBox
        Me.PanelEstimate = New System.Windows.Forms.Panel
        Me.TxtHMValCheck = New System.Windows.Forms.TextBox
        Me.TxtMCValCheck = New System.Windows.Forms.TextBox
        Me.TxtWasValCheck = New System.Windows.Forms.TextBox
        Me.cusflx = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.PanelOrder = New System.Windows.Forms.GroupBox
        Me.TxtBal = New System.Windows.Forms.TextBox
        Me.TxtDr = New System.Windows.Forms.TextBox
        Me.TxtCr = New System.Windows.Forms.TextBox
        Me.Label183 = New System.Windows.Forms.Label
        Me.Label184 = New System.Windows.Forms.Label
        Me.Label185 = New System.Windows.Forms.Label
        Me.Label182 = New System.Windows.Forms.Label
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.Label181 = New System.Windows.Forms.Label
        Me.CboOrderNo = New System.Windows.Forms.ComboBox
        Me.Label180 = New System.Windows.Forms.Label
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
        Me.PanelFind = New System.Windows.Forms.Panel
        Me.CboFind = New System.Windows.Forms.ComboBox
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
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.DtpBillDate = New System.Windows.Forms.DateTimePicker
        Me.TxtEstTime = New System.Windows.Forms.TextBox
        Me.TxtRemarks = New System.Windows.Forms.TextBox
        Me.TxtRecIssNo = New System.Windows.Forms.TextBox
        Me.RadioShow = New System.Windows.Forms.RadioButton
        Me.RadioModify = New System.Windows.Forms.RadioButton
        Me.RadioNew = New System.Windows.Forms.RadioButton
        Me.cmdSave = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.CboCashCounter = New System.Windows.Forms.ComboBox
        Me.CboSASubName = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label75 = New System.Windows.Forms.Label
        Me.TxtEstNos = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.cmdlogin = New System.Windows.Forms.Button
        Me.FirstFrame.SuspendLayout()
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
        Me.FirstFrame.Controls.Add(Me.Label11)
        Me.FirstFrame.Controls.Add(Me.MsfShow)
        Me.FirstFrame.Controls.Add(Me.CboConvertType)
        Me.FirstFrame.Controls.Add(Me.TxtCurAmt)
        Me.FirstFrame.Controls.Add(Me.Label12)
        Me.FirstFrame.Controls.Add(Me.TxtCurWt)
        Me.FirstFrame.Controls.Add(Me.Label13)
        Me.FirstFrame.Controls.Add(Me.TxtRate)
        Me.FirstFrame.Controls.Add(Me.Label10)
        Me.FirstFrame.Controls.Add(Me.TabControl1)
        Me.FirstFrame.Controls.Add(Me.TxtReceiptAmt)
        Me.FirstFrame.Controls.Add(Me.TxtReceiptPureWt)
        Me.FirstFrame.Controls.Add(Me.TxtIssueAmt)
        Me.FirstFrame.Controls.Add(Me.Label2)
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
        Me.FirstFrame.Controls.Add(Me.CmdPrint)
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
        Me.FirstFrame.Controls.Add(Me.Label9)
        Me.FirstFrame.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.FirstFrame.Location = New System.Drawing.Point(5, 6)
        Me.FirstFrame.Name = "FirstFrame"
        Me.FirstFrame.Size = New System.Drawing.Size(1234, 610)
        Me.FirstFrame.TabIndex = 2
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(3, 6)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(52, 19)
        Me.Label11.TabIndex = 741
        Me.Label11.Text = "Bill No"
        '
        'MsfShow
        '
        Me.MsfShow.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfShow.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfShow.ForeColor = System.Drawing.Color.Black
        Me.MsfShow.Location = New System.Drawing.Point(500, 2)
        Me.MsfShow.Name = "MsfShow"
        Me.MsfShow.Rows.DefaultSize = 19
        Me.MsfShow.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfShow.Size = New System.Drawing.Size(553, 168)
        Me.MsfShow.StyleInfo = resources.GetString("MsfShow.StyleInfo")
        Me.MsfShow.TabIndex = 717
        Me.MsfShow.Visible = False
        '
        'CboConvertType
        '
        Me.CboConvertType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboConvertType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboConvertType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboConvertType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboConvertType.FormattingEnabled = True
        Me.CboConvertType.Location = New System.Drawing.Point(668, 108)
        Me.CboConvertType.Name = "CboConvertType"
        Me.CboConvertType.Size = New System.Drawing.Size(192, 24)
        Me.CboConvertType.TabIndex = 739
        '
        'TxtCurAmt
        '
        Me.TxtCurAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCurAmt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtCurAmt.Location = New System.Drawing.Point(544, 139)
        Me.TxtCurAmt.Name = "TxtCurAmt"
        Me.TxtCurAmt.Size = New System.Drawing.Size(119, 26)
        Me.TxtCurAmt.TabIndex = 738
        Me.TxtCurAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(471, 145)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(75, 15)
        Me.Label12.TabIndex = 737
        Me.Label12.Text = "Cur_Amount"
        '
        'TxtCurWt
        '
        Me.TxtCurWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCurWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtCurWt.Location = New System.Drawing.Point(544, 107)
        Me.TxtCurWt.Name = "TxtCurWt"
        Me.TxtCurWt.Size = New System.Drawing.Size(119, 26)
        Me.TxtCurWt.TabIndex = 736
        Me.TxtCurWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(471, 113)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(71, 15)
        Me.Label13.TabIndex = 735
        Me.Label13.Text = "Cur_Weight"
        '
        'TxtRate
        '
        Me.TxtRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRate.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtRate.Location = New System.Drawing.Point(741, 139)
        Me.TxtRate.Name = "TxtRate"
        Me.TxtRate.Size = New System.Drawing.Size(119, 26)
        Me.TxtRate.TabIndex = 732
        Me.TxtRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(668, 145)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(33, 15)
        Me.Label10.TabIndex = 731
        Me.Label10.Text = "Rate"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabOld)
        Me.TabControl1.Controls.Add(Me.TabTagNonTag)
        Me.TabControl1.Controls.Add(Me.TabAmount)
        Me.TabControl1.Location = New System.Drawing.Point(10, 148)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1215, 255)
        Me.TabControl1.TabIndex = 730
        '
        'TabOld
        '
        Me.TabOld.Controls.Add(Me.MsfSaProduct)
        Me.TabOld.Controls.Add(Me.MsfSeperate)
        Me.TabOld.Controls.Add(Me.ComboBox1)
        Me.TabOld.Location = New System.Drawing.Point(4, 25)
        Me.TabOld.Name = "TabOld"
        Me.TabOld.Padding = New System.Windows.Forms.Padding(3)
        Me.TabOld.Size = New System.Drawing.Size(1207, 226)
        Me.TabOld.TabIndex = 0
        Me.TabOld.Text = "Old"
        Me.TabOld.UseVisualStyleBackColor = True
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
        Me.MsfSeperate.Size = New System.Drawing.Size(1195, 217)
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
        'TabTagNonTag
        '
        Me.TabTagNonTag.Controls.Add(Me.MsfSaTag)
        Me.TabTagNonTag.Controls.Add(Me.MsfTagNonTag)
        Me.TabTagNonTag.Controls.Add(Me.CboSaTaged)
        Me.TabTagNonTag.Controls.Add(Me.TxtTagNo)
        Me.TabTagNonTag.Location = New System.Drawing.Point(4, 25)
        Me.TabTagNonTag.Name = "TabTagNonTag"
        Me.TabTagNonTag.Padding = New System.Windows.Forms.Padding(3)
        Me.TabTagNonTag.Size = New System.Drawing.Size(1207, 226)
        Me.TabTagNonTag.TabIndex = 1
        Me.TabTagNonTag.Text = "Tag & Non Tag"
        Me.TabTagNonTag.UseVisualStyleBackColor = True
        '
        'MsfSaTag
        '
        Me.MsfSaTag.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfSaTag.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfSaTag.ForeColor = System.Drawing.Color.Black
        Me.MsfSaTag.Location = New System.Drawing.Point(558, 68)
        Me.MsfSaTag.Name = "MsfSaTag"
        Me.MsfSaTag.Rows.DefaultSize = 19
        Me.MsfSaTag.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfSaTag.Size = New System.Drawing.Size(91, 90)
        Me.MsfSaTag.StyleInfo = resources.GetString("MsfSaTag.StyleInfo")
        Me.MsfSaTag.TabIndex = 716
        Me.MsfSaTag.Visible = False
        '
        'MsfTagNonTag
        '
        Me.MsfTagNonTag.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfTagNonTag.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfTagNonTag.ForeColor = System.Drawing.Color.Black
        Me.MsfTagNonTag.Location = New System.Drawing.Point(6, 3)
        Me.MsfTagNonTag.Name = "MsfTagNonTag"
        Me.MsfTagNonTag.Rows.DefaultSize = 19
        Me.MsfTagNonTag.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfTagNonTag.Size = New System.Drawing.Size(1195, 217)
        Me.MsfTagNonTag.StyleInfo = resources.GetString("MsfTagNonTag.StyleInfo")
        Me.MsfTagNonTag.TabIndex = 295
        '
        'CboSaTaged
        '
        Me.CboSaTaged.FormattingEnabled = True
        Me.CboSaTaged.Location = New System.Drawing.Point(543, 101)
        Me.CboSaTaged.Name = "CboSaTaged"
        Me.CboSaTaged.Size = New System.Drawing.Size(121, 24)
        Me.CboSaTaged.TabIndex = 717
        '
        'TxtTagNo
        '
        Me.TxtTagNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTagNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTagNo.Location = New System.Drawing.Point(557, 103)
        Me.TxtTagNo.Name = "TxtTagNo"
        Me.TxtTagNo.Size = New System.Drawing.Size(93, 20)
        Me.TxtTagNo.TabIndex = 718
        Me.TxtTagNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TabAmount
        '
        Me.TabAmount.Controls.Add(Me.MsfSaAmount)
        Me.TabAmount.Controls.Add(Me.MsfAmount)
        Me.TabAmount.Controls.Add(Me.CboSaAmount)
        Me.TabAmount.Location = New System.Drawing.Point(4, 25)
        Me.TabAmount.Name = "TabAmount"
        Me.TabAmount.Size = New System.Drawing.Size(1207, 226)
        Me.TabAmount.TabIndex = 2
        Me.TabAmount.Text = "Amount"
        Me.TabAmount.UseVisualStyleBackColor = True
        '
        'MsfSaAmount
        '
        Me.MsfSaAmount.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfSaAmount.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfSaAmount.ForeColor = System.Drawing.Color.Black
        Me.MsfSaAmount.Location = New System.Drawing.Point(558, 68)
        Me.MsfSaAmount.Name = "MsfSaAmount"
        Me.MsfSaAmount.Rows.DefaultSize = 19
        Me.MsfSaAmount.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfSaAmount.Size = New System.Drawing.Size(91, 90)
        Me.MsfSaAmount.StyleInfo = resources.GetString("MsfSaAmount.StyleInfo")
        Me.MsfSaAmount.TabIndex = 716
        Me.MsfSaAmount.Visible = False
        '
        'MsfAmount
        '
        Me.MsfAmount.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfAmount.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfAmount.ForeColor = System.Drawing.Color.Black
        Me.MsfAmount.Location = New System.Drawing.Point(3, 5)
        Me.MsfAmount.Name = "MsfAmount"
        Me.MsfAmount.Rows.DefaultSize = 19
        Me.MsfAmount.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfAmount.Size = New System.Drawing.Size(1201, 217)
        Me.MsfAmount.StyleInfo = resources.GetString("MsfAmount.StyleInfo")
        Me.MsfAmount.TabIndex = 296
        '
        'CboSaAmount
        '
        Me.CboSaAmount.FormattingEnabled = True
        Me.CboSaAmount.Location = New System.Drawing.Point(543, 101)
        Me.CboSaAmount.Name = "CboSaAmount"
        Me.CboSaAmount.Size = New System.Drawing.Size(121, 24)
        Me.CboSaAmount.TabIndex = 717
        '
        'TxtReceiptAmt
        '
        Me.TxtReceiptAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtReceiptAmt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtReceiptAmt.Location = New System.Drawing.Point(931, 70)
        Me.TxtReceiptAmt.Name = "TxtReceiptAmt"
        Me.TxtReceiptAmt.Size = New System.Drawing.Size(119, 26)
        Me.TxtReceiptAmt.TabIndex = 729
        Me.TxtReceiptAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtReceiptPureWt
        '
        Me.TxtReceiptPureWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtReceiptPureWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtReceiptPureWt.Location = New System.Drawing.Point(931, 35)
        Me.TxtReceiptPureWt.Name = "TxtReceiptPureWt"
        Me.TxtReceiptPureWt.Size = New System.Drawing.Size(119, 26)
        Me.TxtReceiptPureWt.TabIndex = 727
        Me.TxtReceiptPureWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtIssueAmt
        '
        Me.TxtIssueAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtIssueAmt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtIssueAmt.Location = New System.Drawing.Point(741, 72)
        Me.TxtIssueAmt.Name = "TxtIssueAmt"
        Me.TxtIssueAmt.Size = New System.Drawing.Size(119, 26)
        Me.TxtIssueAmt.TabIndex = 725
        Me.TxtIssueAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(668, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 15)
        Me.Label2.TabIndex = 724
        Me.Label2.Text = "Issue_Pure"
        '
        'TxtIssuePureWt
        '
        Me.TxtIssuePureWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtIssuePureWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtIssuePureWt.Location = New System.Drawing.Point(741, 37)
        Me.TxtIssuePureWt.Name = "TxtIssuePureWt"
        Me.TxtIssuePureWt.Size = New System.Drawing.Size(119, 26)
        Me.TxtIssuePureWt.TabIndex = 723
        Me.TxtIssuePureWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(668, 78)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 15)
        Me.Label6.TabIndex = 722
        Me.Label6.Text = "Issue_Amt"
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
        Me.LstAddress.Location = New System.Drawing.Point(1033, 3)
        Me.LstAddress.MultiSelect = False
        Me.LstAddress.Name = "LstAddress"
        Me.LstAddress.Size = New System.Drawing.Size(20, 133)
        Me.LstAddress.TabIndex = 716
        Me.LstAddress.UseCompatibleStateImageBehavior = False
        Me.LstAddress.View = System.Windows.Forms.View.Details
        Me.LstAddress.Visible = False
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
        'TxtOpAmt
        '
        Me.TxtOpAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOpAmt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtOpAmt.Location = New System.Drawing.Point(545, 72)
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
        Me.Label86.Location = New System.Drawing.Point(472, 43)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(68, 15)
        Me.Label86.TabIndex = 696
        Me.Label86.Text = "Op_Weight"
        '
        'TxtOpWeight
        '
        Me.TxtOpWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOpWeight.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtOpWeight.Location = New System.Drawing.Point(545, 37)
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
        Me.Label87.Location = New System.Drawing.Point(472, 78)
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
        Me.PanelEstimate.Controls.Add(Me.PanelFind)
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
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub
End Class
