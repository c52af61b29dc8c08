Partial Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TransactionRecFrm))
        Me.Label59 = New System.Windows.Forms.Label
        Me.CmbStParty = New System.Windows.Forms.ComboBox
        Me.Label58 = New System.Windows.Forms.Label
        Me.TxtPurit = New System.Windows.Forms.TextBox
        Me.CboStSize = New System.Windows.Forms.ComboBox
        Me.TxtStnTax = New System.Windows.Forms.TextBox
        Me.TxtDiaTax = New System.Windows.Forms.TextBox
        Me.Label56 = New System.Windows.Forms.Label
        Me.TxtTaxPer = New System.Windows.Forms.TextBox
        Me.TxtHMfix = New System.Windows.Forms.TextBox
        Me.TxtHMper = New System.Windows.Forms.TextBox
        Me.TxtHMgm = New System.Windows.Forms.TextBox
        Me.TxtMCfix = New System.Windows.Forms.TextBox
        Me.TxtMCper = New System.Windows.Forms.TextBox
        Me.TxtMCgm = New System.Windows.Forms.TextBox
        Me.TxtWasgm = New System.Windows.Forms.TextBox
        Me.TxtWasPer = New System.Windows.Forms.TextBox
        Me.TxtWasFix = New System.Windows.Forms.TextBox
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.TxtStTaxPer = New System.Windows.Forms.TextBox
        Me.TxtStTax = New System.Windows.Forms.TextBox
        Me.Label135 = New System.Windows.Forms.Label
        Me.LstSt = New System.Windows.Forms.ListView
        Me.LstStone = New System.Windows.Forms.ListView
        Me.CboStSubcode = New System.Windows.Forms.ComboBox
        Me.TxtStAmt = New System.Windows.Forms.TextBox
        Me.TxtStRate = New System.Windows.Forms.TextBox
        Me.TxtStWt = New System.Windows.Forms.TextBox
        Me.TxtStPcs = New System.Windows.Forms.TextBox
        Me.CboPCW = New System.Windows.Forms.ComboBox
        Me.CboStProcode = New System.Windows.Forms.ComboBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.TxtRemarks = New System.Windows.Forms.TextBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.TxtHallMark = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.CboRecIss = New System.Windows.Forms.ComboBox
        Me.CboTrantype = New System.Windows.Forms.ComboBox
        Me.cmbParty1 = New System.Windows.Forms.ComboBox
        Me.TxtOthRemarks = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.CmdLot = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdView = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.cmdMain = New System.Windows.Forms.Button
        Me.Label30 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.LstAddress = New System.Windows.Forms.ListView
        Me.TxtTotTds = New System.Windows.Forms.TextBox
        Me.TxtTotTcs = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.TxtOpAmt = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.TxtBalamount = New System.Windows.Forms.TextBox
        Me.TxtCurAmount = New System.Windows.Forms.TextBox
        Me.TxtBalWeight = New System.Windows.Forms.TextBox
        Me.TxtCurWeight = New System.Windows.Forms.TextBox
        Me.TxtOpWeight = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.TxtCurRate = New System.Windows.Forms.TextBox
        Me.TxtCalcAmt = New System.Windows.Forms.TextBox
        Me.TxtTotCAmount = New System.Windows.Forms.TextBox
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.TxtTotStnPcs = New System.Windows.Forms.TextBox
        Me.TxtTotDiaPcs = New System.Windows.Forms.TextBox
        Me.Label156 = New System.Windows.Forms.Label
        Me.TxtTotDiaWtGm = New System.Windows.Forms.TextBox
        Me.TxtTotStWtGm = New System.Windows.Forms.TextBox
        Me.TxtTotDiaWtTot = New System.Windows.Forms.TextBox
        Me.TxtTotStWtTot = New System.Windows.Forms.TextBox
        Me.TxtTotDiaWtCt = New System.Windows.Forms.TextBox
        Me.TxtTotStWtCt = New System.Windows.Forms.TextBox
        Me.TxtPurDiaAmt = New System.Windows.Forms.TextBox
        Me.TxtPurDiaWt = New System.Windows.Forms.TextBox
        Me.Label143 = New System.Windows.Forms.Label
        Me.Label142 = New System.Windows.Forms.Label
        Me.TxtTSalDiaAmt = New System.Windows.Forms.TextBox
        Me.TxtTSalDiaWt = New System.Windows.Forms.TextBox
        Me.TxtTotStWt = New System.Windows.Forms.TextBox
        Me.TxtTotStAmt = New System.Windows.Forms.TextBox
        Me.TxtTotDiaWt = New System.Windows.Forms.TextBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.TxtTotDiaAmt = New System.Windows.Forms.TextBox
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label154 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label155 = New System.Windows.Forms.Label
        Me.Label152 = New System.Windows.Forms.Label
        Me.Label153 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label67 = New System.Windows.Forms.Label
        Me.TxtCreditDays = New System.Windows.Forms.TextBox
        Me.ChkRecIss = New System.Windows.Forms.CheckBox
        Me.ChkLot = New System.Windows.Forms.CheckBox
        Me.CboCategory = New System.Windows.Forms.ComboBox
        Me.Label63 = New System.Windows.Forms.Label
        Me.CboTaxType = New System.Windows.Forms.ComboBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.CboPBranch = New System.Windows.Forms.ComboBox
        Me.CboBranch = New System.Windows.Forms.ComboBox
        Me.TxtOPWt = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TxtBullion = New System.Windows.Forms.TextBox
        Me.TxtBillNo = New System.Windows.Forms.TextBox
        Me.DtpBillDate = New System.Windows.Forms.DateTimePicker
        Me.DtpTranDate = New System.Windows.Forms.DateTimePicker
        Me.CmbParty = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.CboMetalType = New System.Windows.Forms.ComboBox
        Me.ChkOpe = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.LblDateTime = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.LblUserName = New System.Windows.Forms.Label
        Me.CboMC = New System.Windows.Forms.ComboBox
        Me.TxtWasPcs = New System.Windows.Forms.TextBox
        Me.TxtHMpcs = New System.Windows.Forms.TextBox
        Me.TxtMCpcs = New System.Windows.Forms.TextBox
        Me.CboWas = New System.Windows.Forms.ComboBox
        Me.CboHm = New System.Windows.Forms.ComboBox
        Me.Label148 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.TxtThreadWt = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.TxtNetWt = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.TxtLessWt = New System.Windows.Forms.TextBox
        Me.TxtTotWastage = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.TxtTotTax = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TxtWastage = New System.Windows.Forms.TextBox
        Me.TxtTotAm = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.TxtTotal = New System.Windows.Forms.TextBox
        Me.TxtTax = New System.Windows.Forms.TextBox
        Me.ChkAdjustWt = New System.Windows.Forms.CheckBox
        Me.LstAdd = New System.Windows.Forms.ListView
        Me.TxtDummy = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.TxtTotPieces = New System.Windows.Forms.TextBox
        Me.TxtTotWeight = New System.Windows.Forms.TextBox
        Me.TxtTotAmount = New System.Windows.Forms.TextBox
        Me.TxtTotOthers = New System.Windows.Forms.TextBox
        Me.txtTotMc = New System.Windows.Forms.TextBox
        Me.TxtTotPureWeight = New System.Windows.Forms.TextBox
        Me.TxtPurity = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.TxtAmount = New System.Windows.Forms.TextBox
        Me.TxtOthers = New System.Windows.Forms.TextBox
        Me.TxtMc = New System.Windows.Forms.TextBox
        Me.TxtRate = New System.Windows.Forms.TextBox
        Me.TxtPureWeight = New System.Windows.Forms.TextBox
        Me.TxtWeight = New System.Windows.Forms.TextBox
        Me.TxtPieces = New System.Windows.Forms.TextBox
        Me.CmbSubProduct = New System.Windows.Forms.ComboBox
        Me.CmbProduct = New System.Windows.Forms.ComboBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.TxtAlloy = New System.Windows.Forms.TextBox
        Me.ChkVendorProduct = New System.Windows.Forms.CheckBox
        Me.Label64 = New System.Windows.Forms.Label
        Me.TxtTagNo = New System.Windows.Forms.TextBox
        Me.TxtRndOff = New System.Windows.Forms.TextBox
        Me.Label66 = New System.Windows.Forms.Label
        Me.TxtTcs = New System.Windows.Forms.TextBox
        Me.TxtTcsPer = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.TxtTds = New System.Windows.Forms.TextBox
        Me.TxtTdsPer = New System.Windows.Forms.TextBox
        Me.Label74 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.TxtOWt = New System.Windows.Forms.TextBox
        Me.ChkOWt = New System.Windows.Forms.CheckBox
        Me.LblTrans = New System.Windows.Forms.Label
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.cmdReport = New System.Windows.Forms.Button
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.SKPrintB = New System.Drawing.Printing.PrintDocument
        Me.SKOpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog
        Me.SKPrint = New System.Drawing.Printing.PrintDocument
        Me.ChkLazerPrint = New System.Windows.Forms.CheckBox
        Me.MsfSales = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.MSFView = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.CboCashCounter = New System.Windows.Forms.ComboBox
        Me.ChkFilter = New System.Windows.Forms.CheckBox
        Me.CboMetal = New System.Windows.Forms.ComboBox
        Me.Label65 = New System.Windows.Forms.Label
        Me.TxtFilters = New System.Windows.Forms.TextBox
        Me.PhotoPictureLogo = New System.Windows.Forms.PictureBox
        Me.FrameOutStanding = New System.Windows.Forms.Panel
        Me.Label134 = New System.Windows.Forms.Label
        Me.TxtCredit = New System.Windows.Forms.TextBox
        Me.TextBox25 = New System.Windows.Forms.TextBox
        Me.Label68 = New System.Windows.Forms.Label
        Me.TextBox26 = New System.Windows.Forms.TextBox
        Me.TextBox27 = New System.Windows.Forms.TextBox
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label70 = New System.Windows.Forms.Label
        Me.MsfOutStanding = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.CboTranNo = New System.Windows.Forms.ComboBox
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.Label71 = New System.Windows.Forms.Label
        Me.Label72 = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.FrameLot = New System.Windows.Forms.Panel
        Me.Label89 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.Label88 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.RadioWOFixLot = New System.Windows.Forms.RadioButton
        Me.RadioFixLot = New System.Windows.Forms.RadioButton
        Me.RadioAllLot = New System.Windows.Forms.RadioButton
        Me.CmdClear = New System.Windows.Forms.Button
        Me.TxtTagNoLot = New System.Windows.Forms.TextBox
        Me.Label87 = New System.Windows.Forms.Label
        Me.MsfPurchaseDetails = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TxtLotTotAmountSele = New System.Windows.Forms.TextBox
        Me.Label86 = New System.Windows.Forms.Label
        Me.TxtLotTotAmount = New System.Windows.Forms.TextBox
        Me.Label85 = New System.Windows.Forms.Label
        Me.TxtLotTotWeightSele = New System.Windows.Forms.TextBox
        Me.Label84 = New System.Windows.Forms.Label
        Me.TxtLotTotPcsSele = New System.Windows.Forms.TextBox
        Me.Label83 = New System.Windows.Forms.Label
        Me.TxtLotTotWeight = New System.Windows.Forms.TextBox
        Me.Label80 = New System.Windows.Forms.Label
        Me.TxtLotTotPcs = New System.Windows.Forms.TextBox
        Me.Label78 = New System.Windows.Forms.Label
        Me.MsfTaged = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.Label82 = New System.Windows.Forms.Label
        Me.CboTypeLot = New System.Windows.Forms.ComboBox
        Me.TxtRateLot = New System.Windows.Forms.TextBox
        Me.Label81 = New System.Windows.Forms.Label
        Me.Label79 = New System.Windows.Forms.Label
        Me.TxtPurityLot = New System.Windows.Forms.TextBox
        Me.TxtHMLot = New System.Windows.Forms.TextBox
        Me.TxtMCLot = New System.Windows.Forms.TextBox
        Me.TxtWasLot = New System.Windows.Forms.TextBox
        Me.Label75 = New System.Windows.Forms.Label
        Me.CboMCLot = New System.Windows.Forms.ComboBox
        Me.CboWasLot = New System.Windows.Forms.ComboBox
        Me.CboHMLot = New System.Windows.Forms.ComboBox
        Me.Label76 = New System.Windows.Forms.Label
        Me.Label77 = New System.Windows.Forms.Label
        Me.ChkEntrypoint = New System.Windows.Forms.CheckBox
        Me.ChkTranType = New System.Windows.Forms.CheckBox
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfSales, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSFView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoPictureLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameOutStanding.SuspendLayout()
        CType(Me.MsfOutStanding, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameLot.SuspendLayout()
        CType(Me.MsfPurchaseDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfTaged, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.ForeColor = System.Drawing.Color.Blue
        Me.Label59.Location = New System.Drawing.Point(653, 22)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(34, 15)
        Me.Label59.TabIndex = 613
        Me.Label59.Text = "Party"
        '
        'CmbStParty
        '
        Me.CmbStParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbStParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbStParty.FormattingEnabled = True
        Me.CmbStParty.Location = New System.Drawing.Point(718, 19)
        Me.CmbStParty.Name = "CmbStParty"
        Me.CmbStParty.Size = New System.Drawing.Size(278, 23)
        Me.CmbStParty.TabIndex = 612
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.Color.Blue
        Me.Label58.Location = New System.Drawing.Point(497, 36)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(37, 15)
        Me.Label58.TabIndex = 610
        Me.Label58.Text = "Purity"
        '
        'TxtPurit
        '
        Me.TxtPurit.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPurit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurit.Location = New System.Drawing.Point(535, 33)
        Me.TxtPurit.Name = "TxtPurit"
        Me.TxtPurit.Size = New System.Drawing.Size(39, 20)
        Me.TxtPurit.TabIndex = 12
        Me.TxtPurit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboStSize
        '
        Me.CboStSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboStSize.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboStSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboStSize.FormattingEnabled = True
        Me.CboStSize.Location = New System.Drawing.Point(719, 107)
        Me.CboStSize.Name = "CboStSize"
        Me.CboStSize.Size = New System.Drawing.Size(155, 24)
        Me.CboStSize.TabIndex = 39
        '
        'TxtStnTax
        '
        Me.TxtStnTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStnTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStnTax.Location = New System.Drawing.Point(461, 213)
        Me.TxtStnTax.Name = "TxtStnTax"
        Me.TxtStnTax.Size = New System.Drawing.Size(75, 20)
        Me.TxtStnTax.TabIndex = 606
        Me.TxtStnTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtStnTax.Visible = False
        '
        'TxtDiaTax
        '
        Me.TxtDiaTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDiaTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDiaTax.Location = New System.Drawing.Point(461, 235)
        Me.TxtDiaTax.Name = "TxtDiaTax"
        Me.TxtDiaTax.Size = New System.Drawing.Size(75, 20)
        Me.TxtDiaTax.TabIndex = 605
        Me.TxtDiaTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtDiaTax.Visible = False
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.Color.Blue
        Me.Label56.Location = New System.Drawing.Point(497, 89)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(41, 15)
        Me.Label56.TabIndex = 604
        Me.Label56.Text = "Tax %"
        '
        'TxtTaxPer
        '
        Me.TxtTaxPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTaxPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTaxPer.Location = New System.Drawing.Point(535, 86)
        Me.TxtTaxPer.Name = "TxtTaxPer"
        Me.TxtTaxPer.Size = New System.Drawing.Size(39, 20)
        Me.TxtTaxPer.TabIndex = 33
        '
        'TxtHMfix
        '
        Me.TxtHMfix.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMfix.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHMfix.Location = New System.Drawing.Point(405, 86)
        Me.TxtHMfix.Name = "TxtHMfix"
        Me.TxtHMfix.Size = New System.Drawing.Size(91, 20)
        Me.TxtHMfix.TabIndex = 26
        Me.TxtHMfix.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtHMper
        '
        Me.TxtHMper.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMper.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHMper.Location = New System.Drawing.Point(405, 86)
        Me.TxtHMper.Name = "TxtHMper"
        Me.TxtHMper.Size = New System.Drawing.Size(91, 20)
        Me.TxtHMper.TabIndex = 600
        Me.TxtHMper.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtHMgm
        '
        Me.TxtHMgm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMgm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHMgm.Location = New System.Drawing.Point(405, 86)
        Me.TxtHMgm.Name = "TxtHMgm"
        Me.TxtHMgm.Size = New System.Drawing.Size(91, 20)
        Me.TxtHMgm.TabIndex = 599
        Me.TxtHMgm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMCfix
        '
        Me.TxtMCfix.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCfix.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMCfix.Location = New System.Drawing.Point(247, 164)
        Me.TxtMCfix.Name = "TxtMCfix"
        Me.TxtMCfix.Size = New System.Drawing.Size(91, 20)
        Me.TxtMCfix.TabIndex = 23
        Me.TxtMCfix.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMCper
        '
        Me.TxtMCper.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCper.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMCper.Location = New System.Drawing.Point(247, 164)
        Me.TxtMCper.Name = "TxtMCper"
        Me.TxtMCper.Size = New System.Drawing.Size(91, 20)
        Me.TxtMCper.TabIndex = 597
        Me.TxtMCper.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMCgm
        '
        Me.TxtMCgm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCgm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMCgm.Location = New System.Drawing.Point(247, 164)
        Me.TxtMCgm.Name = "TxtMCgm"
        Me.TxtMCgm.Size = New System.Drawing.Size(91, 20)
        Me.TxtMCgm.TabIndex = 596
        Me.TxtMCgm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtWasgm
        '
        Me.TxtWasgm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasgm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWasgm.Location = New System.Drawing.Point(288, 60)
        Me.TxtWasgm.Name = "TxtWasgm"
        Me.TxtWasgm.Size = New System.Drawing.Size(49, 20)
        Me.TxtWasgm.TabIndex = 20
        Me.TxtWasgm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtWasPer
        '
        Me.TxtWasPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWasPer.Location = New System.Drawing.Point(288, 60)
        Me.TxtWasPer.Name = "TxtWasPer"
        Me.TxtWasPer.Size = New System.Drawing.Size(49, 20)
        Me.TxtWasPer.TabIndex = 594
        Me.TxtWasPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtWasFix
        '
        Me.TxtWasFix.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasFix.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWasFix.Location = New System.Drawing.Point(288, 60)
        Me.TxtWasFix.Name = "TxtWasFix"
        Me.TxtWasFix.Size = New System.Drawing.Size(49, 20)
        Me.TxtWasFix.TabIndex = 593
        Me.TxtWasFix.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.Color.Blue
        Me.Label54.Location = New System.Drawing.Point(346, 89)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(27, 15)
        Me.Label54.TabIndex = 592
        Me.Label54.Text = "HM"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.Color.Blue
        Me.Label53.Location = New System.Drawing.Point(346, 115)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(54, 15)
        Me.Label53.TabIndex = 591
        Me.Label53.Text = "Halmark"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.Blue
        Me.Label52.Location = New System.Drawing.Point(346, 62)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(55, 15)
        Me.Label52.TabIndex = 590
        Me.Label52.Text = "HM Sele"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Blue
        Me.Label51.Location = New System.Drawing.Point(184, 192)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(51, 15)
        Me.Label51.TabIndex = 589
        Me.Label51.Text = "Mak Val"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Blue
        Me.Label50.Location = New System.Drawing.Point(184, 168)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(31, 15)
        Me.Label50.TabIndex = 588
        Me.Label50.Text = "Mak"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.Blue
        Me.Label45.Location = New System.Drawing.Point(653, 82)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(60, 15)
        Me.Label45.TabIndex = 586
        Me.Label45.Text = "St_Scode"
        '
        'TxtStTaxPer
        '
        Me.TxtStTaxPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStTaxPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStTaxPer.Location = New System.Drawing.Point(718, 163)
        Me.TxtStTaxPer.Name = "TxtStTaxPer"
        Me.TxtStTaxPer.Size = New System.Drawing.Size(55, 20)
        Me.TxtStTaxPer.TabIndex = 44
        Me.TxtStTaxPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtStTax
        '
        Me.TxtStTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStTax.Location = New System.Drawing.Point(803, 163)
        Me.TxtStTax.Name = "TxtStTax"
        Me.TxtStTax.Size = New System.Drawing.Size(70, 20)
        Me.TxtStTax.TabIndex = 45
        Me.TxtStTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label135
        '
        Me.Label135.AutoSize = True
        Me.Label135.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label135.ForeColor = System.Drawing.Color.Blue
        Me.Label135.Location = New System.Drawing.Point(653, 163)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(41, 15)
        Me.Label135.TabIndex = 583
        Me.Label135.Text = "Tax %"
        '
        'LstSt
        '
        Me.LstSt.AllowColumnReorder = True
        Me.LstSt.AllowDrop = True
        Me.LstSt.AutoArrange = False
        Me.LstSt.BackColor = System.Drawing.Color.PowderBlue
        Me.LstSt.BackgroundImageTiled = True
        Me.LstSt.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstSt.ForeColor = System.Drawing.Color.Black
        Me.LstSt.FullRowSelect = True
        Me.LstSt.GridLines = True
        Me.LstSt.LabelEdit = True
        Me.LstSt.Location = New System.Drawing.Point(139, 235)
        Me.LstSt.MultiSelect = False
        Me.LstSt.Name = "LstSt"
        Me.LstSt.Size = New System.Drawing.Size(776, 119)
        Me.LstSt.TabIndex = 580
        Me.LstSt.UseCompatibleStateImageBehavior = False
        Me.LstSt.View = System.Windows.Forms.View.Details
        Me.LstSt.Visible = False
        '
        'LstStone
        '
        Me.LstStone.AllowColumnReorder = True
        Me.LstStone.AllowDrop = True
        Me.LstStone.AutoArrange = False
        Me.LstStone.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstStone.BackgroundImageTiled = True
        Me.LstStone.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstStone.ForeColor = System.Drawing.Color.Black
        Me.LstStone.FullRowSelect = True
        Me.LstStone.GridLines = True
        Me.LstStone.LabelEdit = True
        Me.LstStone.Location = New System.Drawing.Point(651, 216)
        Me.LstStone.MultiSelect = False
        Me.LstStone.Name = "LstStone"
        Me.LstStone.Size = New System.Drawing.Size(342, 154)
        Me.LstStone.TabIndex = 581
        Me.LstStone.UseCompatibleStateImageBehavior = False
        Me.LstStone.View = System.Windows.Forms.View.Details
        '
        'CboStSubcode
        '
        Me.CboStSubcode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStSubcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboStSubcode.FormattingEnabled = True
        Me.CboStSubcode.Location = New System.Drawing.Point(718, 79)
        Me.CboStSubcode.Name = "CboStSubcode"
        Me.CboStSubcode.Size = New System.Drawing.Size(278, 23)
        Me.CboStSubcode.TabIndex = 38
        '
        'TxtStAmt
        '
        Me.TxtStAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStAmt.Location = New System.Drawing.Point(908, 163)
        Me.TxtStAmt.Name = "TxtStAmt"
        Me.TxtStAmt.Size = New System.Drawing.Size(85, 20)
        Me.TxtStAmt.TabIndex = 46
        Me.TxtStAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtStRate
        '
        Me.TxtStRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStRate.Location = New System.Drawing.Point(908, 137)
        Me.TxtStRate.Name = "TxtStRate"
        Me.TxtStRate.Size = New System.Drawing.Size(85, 20)
        Me.TxtStRate.TabIndex = 43
        Me.TxtStRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtStWt
        '
        Me.TxtStWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStWt.Location = New System.Drawing.Point(803, 137)
        Me.TxtStWt.Name = "TxtStWt"
        Me.TxtStWt.Size = New System.Drawing.Size(70, 20)
        Me.TxtStWt.TabIndex = 42
        Me.TxtStWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtStPcs
        '
        Me.TxtStPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStPcs.Location = New System.Drawing.Point(718, 137)
        Me.TxtStPcs.Name = "TxtStPcs"
        Me.TxtStPcs.Size = New System.Drawing.Size(55, 20)
        Me.TxtStPcs.TabIndex = 41
        Me.TxtStPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboPCW
        '
        Me.CboPCW.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPCW.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboPCW.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboPCW.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPCW.FormattingEnabled = True
        Me.CboPCW.Location = New System.Drawing.Point(908, 108)
        Me.CboPCW.Name = "CboPCW"
        Me.CboPCW.Size = New System.Drawing.Size(85, 23)
        Me.CboPCW.TabIndex = 40
        '
        'CboStProcode
        '
        Me.CboStProcode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStProcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboStProcode.FormattingEnabled = True
        Me.CboStProcode.Location = New System.Drawing.Point(718, 50)
        Me.CboStProcode.Name = "CboStProcode"
        Me.CboStProcode.Size = New System.Drawing.Size(278, 23)
        Me.CboStProcode.TabIndex = 37
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Blue
        Me.Label40.Location = New System.Drawing.Point(875, 165)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(28, 15)
        Me.Label40.TabIndex = 578
        Me.Label40.Text = "Amt"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.Blue
        Me.Label41.Location = New System.Drawing.Point(775, 140)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(21, 15)
        Me.Label41.TabIndex = 576
        Me.Label41.Text = "Wt"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Blue
        Me.Label42.Location = New System.Drawing.Point(653, 140)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(27, 15)
        Me.Label42.TabIndex = 575
        Me.Label42.Text = "Pcs"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Blue
        Me.Label43.Location = New System.Drawing.Point(874, 140)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(33, 15)
        Me.Label43.TabIndex = 577
        Me.Label43.Text = "Rate"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.Blue
        Me.Label37.Location = New System.Drawing.Point(653, 192)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(57, 15)
        Me.Label37.TabIndex = 565
        Me.Label37.Text = "Remarks"
        '
        'TxtRemarks
        '
        Me.TxtRemarks.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRemarks.Location = New System.Drawing.Point(719, 189)
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.Size = New System.Drawing.Size(273, 20)
        Me.TxtRemarks.TabIndex = 46
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Blue
        Me.Label36.Location = New System.Drawing.Point(346, 167)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(57, 15)
        Me.Label36.TabIndex = 563
        Me.Label36.Text = "Remarks"
        '
        'TxtHallMark
        '
        Me.TxtHallMark.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHallMark.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHallMark.Location = New System.Drawing.Point(405, 112)
        Me.TxtHallMark.Name = "TxtHallMark"
        Me.TxtHallMark.ReadOnly = True
        Me.TxtHallMark.Size = New System.Drawing.Size(91, 20)
        Me.TxtHallMark.TabIndex = 27
        Me.TxtHallMark.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(125, 42)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(72, 13)
        Me.Label25.TabIndex = 39
        Me.Label25.Text = "ConvertAmt"
        Me.Label25.Visible = False
        '
        'CboRecIss
        '
        Me.CboRecIss.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboRecIss.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboRecIss.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboRecIss.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboRecIss.FormattingEnabled = True
        Me.CboRecIss.Location = New System.Drawing.Point(371, 39)
        Me.CboRecIss.Name = "CboRecIss"
        Me.CboRecIss.Size = New System.Drawing.Size(150, 23)
        Me.CboRecIss.TabIndex = 3
        '
        'CboTrantype
        '
        Me.CboTrantype.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTrantype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTrantype.FormattingEnabled = True
        Me.CboTrantype.Location = New System.Drawing.Point(625, 11)
        Me.CboTrantype.Name = "CboTrantype"
        Me.CboTrantype.Size = New System.Drawing.Size(220, 23)
        Me.CboTrantype.TabIndex = 1
        '
        'cmbParty1
        '
        Me.cmbParty1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmbParty1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbParty1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmbParty1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbParty1.FormattingEnabled = True
        Me.cmbParty1.Location = New System.Drawing.Point(888, 1)
        Me.cmbParty1.Name = "cmbParty1"
        Me.cmbParty1.Size = New System.Drawing.Size(232, 23)
        Me.cmbParty1.TabIndex = 153
        Me.cmbParty1.Visible = False
        '
        'TxtOthRemarks
        '
        Me.TxtOthRemarks.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOthRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOthRemarks.Location = New System.Drawing.Point(405, 164)
        Me.TxtOthRemarks.Name = "TxtOthRemarks"
        Me.TxtOthRemarks.Size = New System.Drawing.Size(91, 20)
        Me.TxtOthRemarks.TabIndex = 29
        Me.TxtOthRemarks.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Blue
        Me.Label33.Location = New System.Drawing.Point(557, 13)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(58, 15)
        Me.Label33.TabIndex = 155
        Me.Label33.Text = "TranType"
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.ForeColor = System.Drawing.Color.Black
        Me.TextBox2.Location = New System.Drawing.Point(625, 13)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(153, 21)
        Me.TextBox2.TabIndex = 152
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBox2.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox4.Controls.Add(Me.CmdLot)
        Me.GroupBox4.Controls.Add(Me.CmdSave)
        Me.GroupBox4.Controls.Add(Me.CmdView)
        Me.GroupBox4.Controls.Add(Me.CmdAdd)
        Me.GroupBox4.Controls.Add(Me.CmdEdit)
        Me.GroupBox4.Controls.Add(Me.CmdDelete)
        Me.GroupBox4.Controls.Add(Me.CmdExit)
        Me.GroupBox4.Controls.Add(Me.cmdMain)
        Me.GroupBox4.Location = New System.Drawing.Point(7, 22)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(575, 33)
        Me.GroupBox4.TabIndex = 37
        Me.GroupBox4.TabStop = False
        '
        'CmdLot
        '
        Me.CmdLot.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdLot.AutoEllipsis = True
        Me.CmdLot.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdLot.BackColor = System.Drawing.Color.Transparent
        Me.CmdLot.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdLot.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdLot.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdLot.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdLot.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdLot.ForeColor = System.Drawing.Color.Blue
        Me.CmdLot.Image = CType(resources.GetObject("CmdLot.Image"), System.Drawing.Image)
        Me.CmdLot.Location = New System.Drawing.Point(466, 3)
        Me.CmdLot.Name = "CmdLot"
        Me.CmdLot.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdLot.Size = New System.Drawing.Size(76, 26)
        Me.CmdLot.TabIndex = 99
        Me.CmdLot.Text = "Lot_PC"
        Me.CmdLot.UseVisualStyleBackColor = False
        '
        'CmdSave
        '
        Me.CmdSave.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdSave.AutoEllipsis = True
        Me.CmdSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdSave.BackColor = System.Drawing.Color.Transparent
        Me.CmdSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.ForeColor = System.Drawing.Color.Blue
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(81, 3)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(76, 26)
        Me.CmdSave.TabIndex = 1
        Me.CmdSave.Text = "&Save"
        Me.CmdSave.UseVisualStyleBackColor = False
        '
        'CmdView
        '
        Me.CmdView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdView.AutoEllipsis = True
        Me.CmdView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Image = CType(resources.GetObject("CmdView.Image"), System.Drawing.Image)
        Me.CmdView.Location = New System.Drawing.Point(312, 3)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(76, 26)
        Me.CmdView.TabIndex = 4
        Me.CmdView.Text = "&View"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'CmdAdd
        '
        Me.CmdAdd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdAdd.AutoEllipsis = True
        Me.CmdAdd.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdAdd.BackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdAdd.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdAdd.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.ForeColor = System.Drawing.Color.Blue
        Me.CmdAdd.Image = CType(resources.GetObject("CmdAdd.Image"), System.Drawing.Image)
        Me.CmdAdd.Location = New System.Drawing.Point(4, 3)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(76, 26)
        Me.CmdAdd.TabIndex = 0
        Me.CmdAdd.Text = "&Add"
        Me.CmdAdd.UseVisualStyleBackColor = False
        '
        'CmdEdit
        '
        Me.CmdEdit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdEdit.AutoEllipsis = True
        Me.CmdEdit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdEdit.BackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdEdit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdEdit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.ForeColor = System.Drawing.Color.Blue
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(158, 3)
        Me.CmdEdit.Name = "CmdEdit"
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
