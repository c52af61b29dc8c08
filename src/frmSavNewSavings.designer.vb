Partial Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSavNewSavings))
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TxtY = New System.Windows.Forms.TextBox()
        Me.cmdPictureUpdate = New System.Windows.Forms.Button()
        Me.TxtPictPath = New System.Windows.Forms.TextBox()
        Me.TxtX = New System.Windows.Forms.TextBox()
        Me.cbocollectiontype = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cboDubSavNo = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TxtBankcharges = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.cmdPwdClear = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmdPictSet = New System.Windows.Forms.Button()
        Me.cmdphotoclear = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtPortNo = New System.Windows.Forms.TextBox()
        Me.TxtNodeNo = New System.Windows.Forms.TextBox()
        Me.cbohome = New System.Windows.Forms.ComboBox()
        Me.lblUserCode = New System.Windows.Forms.Label()
        Me.TxtInterestPer = New System.Windows.Forms.TextBox()
        Me.TxtIntAmount = New System.Windows.Forms.TextBox()
        Me.cmdCamara = New System.Windows.Forms.Button()
        Me.cmdFile = New System.Windows.Forms.Button()
        Me.PhotoPicture = New System.Windows.Forms.PictureBox()
        Me.DtpChDate = New System.Windows.Forms.DateTimePicker()
        Me.cmdSnap = New System.Windows.Forms.Button()
        Me.CboIntroducer = New System.Windows.Forms.ComboBox()
        Me.CmdName = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtChDDNo = New System.Windows.Forms.TextBox()
        Me.TxtSRate = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TxtGRate = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.DtpRecDate = New System.Windows.Forms.DateTimePicker()
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SKOpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SKPrint = New System.Drawing.Printing.PrintDocument()
        Me.SKSaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.TxtOper_Pass = New System.Windows.Forms.TextBox()
        Me.TxtRecNo = New System.Windows.Forms.TextBox()
        Me.PhotoPicture1 = New System.Windows.Forms.PictureBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cboAgent = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TxtHeight = New System.Windows.Forms.TextBox()
        Me.TxtWidth = New System.Windows.Forms.TextBox()
        Me.TxtLeft = New System.Windows.Forms.TextBox()
        Me.TxtTop = New System.Windows.Forms.TextBox()
        Me.cmdphotoprint = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.RadioOnline = New System.Windows.Forms.RadioButton()
        Me.RadioCredit = New System.Windows.Forms.RadioButton()
        Me.RadioMO = New System.Windows.Forms.RadioButton()
        Me.RadioDD = New System.Windows.Forms.RadioButton()
        Me.DtpMaturity = New System.Windows.Forms.DateTimePicker()
        Me.FrameColl = New System.Windows.Forms.Panel()
        Me.CboIntroducerSavNo = New System.Windows.Forms.ComboBox()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.ChkNewCustomer = New System.Windows.Forms.CheckBox()
        Me.TxtCloseSavNo = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.CboRemain = New System.Windows.Forms.ComboBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.CboRecdType = New System.Windows.Forms.ComboBox()
        Me.ChkGift = New System.Windows.Forms.CheckBox()
        Me.TxtToDay = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TxtFromDay = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.CboCollDay = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.RadioCheque = New System.Windows.Forms.RadioButton()
        Me.RadioCash = New System.Windows.Forms.RadioButton()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.TxtNo_Ins = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CboSavNo = New System.Windows.Forms.ComboBox()
        Me.TxtWeight = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtRemarks = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PanelSavMaster = New System.Windows.Forms.Panel()
        Me.MsfAdvance = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.FrameCreditCard = New System.Windows.Forms.GroupBox()
        Me.Label243 = New System.Windows.Forms.Label()
        Me.TxtCardDet = New System.Windows.Forms.TextBox()
        Me.TxtCreditCardCharge = New System.Windows.Forms.TextBox()
        Me.TxtCreditCardCharges = New System.Windows.Forms.TextBox()
        Me.TxtCreditCardTotNos = New System.Windows.Forms.TextBox()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.TxtCreditCardTotAmt = New System.Windows.Forms.TextBox()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.TxtRoundOff = New System.Windows.Forms.TextBox()
        Me.ListView3 = New System.Windows.Forms.ListView()
        Me.LstCreditCard = New System.Windows.Forms.ListView()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.TxtCreditCardNo = New System.Windows.Forms.TextBox()
        Me.TxtCreditCardAmt = New System.Windows.Forms.TextBox()
        Me.CboCreditCard = New System.Windows.Forms.ComboBox()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.FrameBank = New System.Windows.Forms.GroupBox()
        Me.CboChequeBank = New System.Windows.Forms.ComboBox()
        Me.LstSales = New System.Windows.Forms.ListView()
        Me.LstPurStone = New System.Windows.Forms.ListView()
        Me.LstPurchase = New System.Windows.Forms.ListView()
        Me.LstCollection = New System.Windows.Forms.ListView()
        Me.DtpChqDate = New System.Windows.Forms.DateTimePicker()
        Me.TxtBankTotNos = New System.Windows.Forms.TextBox()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.TxtBankTotAmt = New System.Windows.Forms.TextBox()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.LstBank = New System.Windows.Forms.ListView()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.CboBank = New System.Windows.Forms.ComboBox()
        Me.TxtChqNo = New System.Windows.Forms.TextBox()
        Me.TxtChqAmt = New System.Windows.Forms.TextBox()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.TxtBankCharge = New System.Windows.Forms.TextBox()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.Label217 = New System.Windows.Forms.Label()
        Me.FrameView = New System.Windows.Forms.Panel()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.CmdUpDate = New System.Windows.Forms.Button()
        Me.TxtNoInsTmpTot = New System.Windows.Forms.TextBox()
        Me.TxtWeightTmpTot = New System.Windows.Forms.TextBox()
        Me.TxtRateTmpTot = New System.Windows.Forms.TextBox()
        Me.TxtAmountTmpTot = New System.Windows.Forms.TextBox()
        Me.TxtSavNoLive = New System.Windows.Forms.TextBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.TxtSavNoTmp = New System.Windows.Forms.TextBox()
        Me.TxtGroupTmp = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.TxtNoInsTmp = New System.Windows.Forms.TextBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.TxtWeightTmp = New System.Windows.Forms.TextBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.TxtRateTmp = New System.Windows.Forms.TextBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.TxtAmountTmp = New System.Windows.Forms.TextBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.DtpRecDateTmp = New System.Windows.Forms.DateTimePicker()
        Me.TxtRecIssNoTmp = New System.Windows.Forms.TextBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LblHelp = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.DataProduct = New System.Windows.Forms.DataGridView()
        Me.FrameSelfClose = New System.Windows.Forms.Panel()
        Me.TxtBillNo = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.TxtCopper = New System.Windows.Forms.TextBox()
        Me.TxtTouch = New System.Windows.Forms.TextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.TxtAmountPrint = New System.Windows.Forms.TextBox()
        Me.TxtGPureWt = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.TxtGTotal = New System.Windows.Forms.TextBox()
        Me.TxtGNetWt = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TxtGGrsWt = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TxtGPcs = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.TxtAmt = New System.Windows.Forms.TextBox()
        Me.TxtRate = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TxtPureWt = New System.Windows.Forms.TextBox()
        Me.TxtPurity = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.TxtNetWt = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.TxtLessWt = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.TxtGrosswt = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.TxtDetails = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.TxtPieces = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.C1FlexGrid3 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.PhotoPictureLogo = New System.Windows.Forms.PictureBox()
        Me.PhotoSignature1 = New System.Windows.Forms.PictureBox()
        Me.PhotoSignature = New System.Windows.Forms.PictureBox()
        Me.cmdSignclear = New System.Windows.Forms.Button()
        Me.cmdSignSnap = New System.Windows.Forms.Button()
        Me.cmdSignCamara = New System.Windows.Forms.Button()
        Me.cmdSignFile = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.CboScheme = New System.Windows.Forms.ComboBox()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.PanelColMode = New System.Windows.Forms.Panel()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CboCashCounter = New System.Windows.Forms.ComboBox()
        Me.LstAdd = New System.Windows.Forms.ListView()
        Me.cusflx = New System.Windows.Forms.ListView()
        Me.LstAll = New System.Windows.Forms.ListView()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Txtmonths = New System.Windows.Forms.TextBox()
        Me.cmdNew = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmdfocus = New System.Windows.Forms.Button()
        Me.cmdlostfocus = New System.Windows.Forms.Button()
        Me.cmdCloseCamara = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ChkRestrict = New System.Windows.Forms.CheckBox()
        Me.CboMacSavNo = New System.Windows.Forms.ComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.ChkBalance = New System.Windows.Forms.CheckBox()
        Me.cmdNewAddress = New System.Windows.Forms.Button()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.cmdCell = New System.Windows.Forms.Button()
        Me.TxtCellSearch = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.cmdSignCloseCamara = New System.Windows.Forms.Button()
        Me.CmdPrint = New System.Windows.Forms.Button()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.CboStaff = New System.Windows.Forms.ComboBox()
        Me.lblMaturityDates = New System.Windows.Forms.Label()
        Me.TxtIDProof = New System.Windows.Forms.ComboBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.ChkBranch = New System.Windows.Forms.CheckBox()
        Me.TxtIDDetails = New System.Windows.Forms.TextBox()
        Me.TxtAmount = New System.Windows.Forms.ComboBox()
        Me.FrameCollection = New System.Windows.Forms.Panel()
        Me.TxtAdvance = New System.Windows.Forms.TextBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.TxtCheque = New System.Windows.Forms.TextBox()
        Me.TxtCreditCard = New System.Windows.Forms.TextBox()
        Me.TxtCash = New System.Windows.Forms.TextBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.LblLineName = New System.Windows.Forms.Label()
        Me.TxtNominee = New System.Windows.Forms.TextBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.CboNomineeType = New System.Windows.Forms.ComboBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.TxtIFSCCode = New System.Windows.Forms.TextBox()
        Me.TxtBankAcNo = New System.Windows.Forms.TextBox()
        Me.CboBankName = New System.Windows.Forms.ComboBox()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.TxtMaturityDays = New System.Windows.Forms.TextBox()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.cmdMain = New System.Windows.Forms.Button()
        Me.CmdBack = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.CmdFingerUpDate = New System.Windows.Forms.Button()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.DtpEDate = New System.Windows.Forms.DateTimePicker()
        Me._c1BarCode = New C1.Win.C1BarCode.C1BarCode()
        Me.SKPrintTran = New System.Drawing.Printing.PrintDocument()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoPicture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.FrameColl.SuspendLayout()
        Me.PanelSavMaster.SuspendLayout()
        CType(Me.MsfAdvance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameCreditCard.SuspendLayout()
        Me.FrameBank.SuspendLayout()
        Me.FrameView.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameSelfClose.SuspendLayout()
        CType(Me.C1FlexGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoPictureLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoSignature1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoSignature, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelColMode.SuspendLayout()
        Me.FrameCollection.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(714, 39)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(25, 13)
        Me.Label24.TabIndex = 243
        Me.Label24.Text = "Left"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(646, 39)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(26, 13)
        Me.Label23.TabIndex = 242
        Me.Label23.Text = "Top"
        '
        'TxtY
        '
        Me.TxtY.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtY.Location = New System.Drawing.Point(737, 36)
        Me.TxtY.Name = "TxtY"
        Me.TxtY.Size = New System.Drawing.Size(51, 20)
        Me.TxtY.TabIndex = 241
        Me.TxtY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdPictureUpdate
        '
        Me.cmdPictureUpdate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdPictureUpdate.AutoEllipsis = True
        Me.cmdPictureUpdate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdPictureUpdate.BackColor = System.Drawing.Color.LightGray
        Me.cmdPictureUpdate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdPictureUpdate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPictureUpdate.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdPictureUpdate.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdPictureUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPictureUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPictureUpdate.ForeColor = System.Drawing.Color.Blue
        Me.cmdPictureUpdate.Image = CType(resources.GetObject("cmdPictureUpdate.Image"), System.Drawing.Image)
        Me.cmdPictureUpdate.Location = New System.Drawing.Point(591, 433)
        Me.cmdPictureUpdate.Name = "cmdPictureUpdate"
        Me.cmdPictureUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPictureUpdate.Size = New System.Drawing.Size(99, 26)
        Me.cmdPictureUpdate.TabIndex = 240
        Me.cmdPictureUpdate.Text = "PictureUpdate"
        Me.cmdPictureUpdate.UseVisualStyleBackColor = False
        Me.cmdPictureUpdate.Visible = False
        '
        'TxtPictPath
        '
        Me.TxtPictPath.Location = New System.Drawing.Point(476, 8)
        Me.TxtPictPath.Name = "TxtPictPath"
        Me.TxtPictPath.Size = New System.Drawing.Size(141, 20)
        Me.TxtPictPath.TabIndex = 202
        '
        'TxtX
        '
        Me.TxtX.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtX.Location = New System.Drawing.Point(668, 36)
        Me.TxtX.Name = "TxtX"
        Me.TxtX.Size = New System.Drawing.Size(49, 20)
        Me.TxtX.TabIndex = 239
        Me.TxtX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cbocollectiontype
        '
        Me.cbocollectiontype.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cbocollectiontype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbocollectiontype.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbocollectiontype.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbocollectiontype.FormattingEnabled = True
        Me.cbocollectiontype.Location = New System.Drawing.Point(68, 371)
        Me.cbocollectiontype.Name = "cbocollectiontype"
        Me.cbocollectiontype.Size = New System.Drawing.Size(125, 23)
        Me.cbocollectiontype.TabIndex = 191
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(3, 376)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(53, 13)
        Me.Label22.TabIndex = 190
        Me.Label22.Text = "Collection"
        '
        'cboDubSavNo
        '
        Me.cboDubSavNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboDubSavNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDubSavNo.FormattingEnabled = True
        Me.cboDubSavNo.Location = New System.Drawing.Point(612, 26)
        Me.cboDubSavNo.Name = "cboDubSavNo"
        Me.cboDubSavNo.Size = New System.Drawing.Size(153, 21)
        Me.cboDubSavNo.TabIndex = 188
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(589, 29)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(46, 13)
        Me.Label20.TabIndex = 187
        Me.Label20.Text = "Sav_No"
        '
        'TxtBankcharges
        '
        Me.TxtBankcharges.BackColor = System.Drawing.Color.White
        Me.TxtBankcharges.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TxtBankcharges.Location = New System.Drawing.Point(154, 183)
        Me.TxtBankcharges.Name = "TxtBankcharges"
        Me.TxtBankcharges.Size = New System.Drawing.Size(99, 20)
        Me.TxtBankcharges.TabIndex = 161
        Me.TxtBankcharges.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Blue
        Me.Label31.Location = New System.Drawing.Point(3, 80)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(41, 13)
        Me.Label31.TabIndex = 162
        Me.Label31.Text = "Charge"
        '
        'cmdPwdClear
        '
        Me.cmdPwdClear.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdPwdClear.AutoEllipsis = True
        Me.cmdPwdClear.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdPwdClear.BackColor = System.Drawing.Color.Transparent
        Me.cmdPwdClear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdPwdClear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPwdClear.Enabled = False
        Me.cmdPwdClear.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdPwdClear.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdPwdClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPwdClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPwdClear.ForeColor = System.Drawing.Color.Blue
        Me.cmdPwdClear.Location = New System.Drawing.Point(738, 427)
        Me.cmdPwdClear.Name = "cmdPwdClear"
        Me.cmdPwdClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPwdClear.Size = New System.Drawing.Size(62, 22)
        Me.cmdPwdClear.TabIndex = 69
        Me.cmdPwdClear.Text = "ClearPwd"
        Me.cmdPwdClear.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(3, 105)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(30, 13)
        Me.Label10.TabIndex = 68
        Me.Label10.Text = "Date"
        '
        'cmdPictSet
        '
        Me.cmdPictSet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdPictSet.AutoEllipsis = True
        Me.cmdPictSet.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdPictSet.BackColor = System.Drawing.Color.LightGray
        Me.cmdPictSet.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdPictSet.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPictSet.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdPictSet.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdPictSet.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPictSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPictSet.ForeColor = System.Drawing.Color.Blue
        Me.cmdPictSet.Image = CType(resources.GetObject("cmdPictSet.Image"), System.Drawing.Image)
        Me.cmdPictSet.Location = New System.Drawing.Point(595, 49)
        Me.cmdPictSet.Name = "cmdPictSet"
        Me.cmdPictSet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPictSet.Size = New System.Drawing.Size(95, 22)
        Me.cmdPictSet.TabIndex = 186
        Me.cmdPictSet.Text = "DublicatePicture"
        Me.cmdPictSet.UseVisualStyleBackColor = False
        '
        'cmdphotoclear
        '
        Me.cmdphotoclear.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdphotoclear.AutoEllipsis = True
        Me.cmdphotoclear.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdphotoclear.BackColor = System.Drawing.Color.LightGray
        Me.cmdphotoclear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdphotoclear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdphotoclear.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdphotoclear.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdphotoclear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdphotoclear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdphotoclear.ForeColor = System.Drawing.Color.Blue
        Me.cmdphotoclear.Image = CType(resources.GetObject("cmdphotoclear.Image"), System.Drawing.Image)
        Me.cmdphotoclear.Location = New System.Drawing.Point(729, 175)
        Me.cmdphotoclear.Name = "cmdphotoclear"
        Me.cmdphotoclear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdphotoclear.Size = New System.Drawing.Size(53, 29)
        Me.cmdphotoclear.TabIndex = 184
        Me.cmdphotoclear.Text = "Clear"
        Me.cmdphotoclear.UseVisualStyleBackColor = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(4, 118)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 13)
        Me.Label17.TabIndex = 141
        Me.Label17.Text = "SmsNode"
        '
        'TxtPortNo
        '
        Me.TxtPortNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPortNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPortNo.Location = New System.Drawing.Point(3, 179)
        Me.TxtPortNo.Name = "TxtPortNo"
        Me.TxtPortNo.Size = New System.Drawing.Size(61, 26)
        Me.TxtPortNo.TabIndex = 140
        '
        'TxtNodeNo
        '
        Me.TxtNodeNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNodeNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNodeNo.Location = New System.Drawing.Point(3, 134)
        Me.TxtNodeNo.Name = "TxtNodeNo"
        Me.TxtNodeNo.Size = New System.Drawing.Size(61, 26)
        Me.TxtNodeNo.TabIndex = 139
        '
        'cbohome
        '
        Me.cbohome.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cbohome.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbohome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbohome.FormattingEnabled = True
        Me.cbohome.Location = New System.Drawing.Point(291, 344)
        Me.cbohome.Name = "cbohome"
        Me.cbohome.Size = New System.Drawing.Size(52, 23)
        Me.cbohome.TabIndex = 134
        '
        'lblUserCode
        '
        Me.lblUserCode.BackColor = System.Drawing.Color.Transparent
        Me.lblUserCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserCode.ForeColor = System.Drawing.Color.Blue
        Me.lblUserCode.Location = New System.Drawing.Point(549, 431)
        Me.lblUserCode.Name = "lblUserCode"
        Me.lblUserCode.Size = New System.Drawing.Size(38, 21)
        Me.lblUserCode.TabIndex = 132
        Me.lblUserCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblUserCode.Visible = False
        '
        'TxtInterestPer
        '
        Me.TxtInterestPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtInterestPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtInterestPer.Location = New System.Drawing.Point(155, 344)
        Me.TxtInterestPer.Name = "TxtInterestPer"
        Me.TxtInterestPer.Size = New System.Drawing.Size(43, 20)
        Me.TxtInterestPer.TabIndex = 130
        Me.TxtInterestPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtIntAmount
        '
        Me.TxtIntAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtIntAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtIntAmount.Location = New System.Drawing.Point(68, 344)
        Me.TxtIntAmount.Name = "TxtIntAmount"
        Me.TxtIntAmount.Size = New System.Drawing.Size(57, 20)
        Me.TxtIntAmount.TabIndex = 128
        Me.TxtIntAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdCamara
        '
        Me.cmdCamara.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdCamara.AutoEllipsis = True
        Me.cmdCamara.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdCamara.BackColor = System.Drawing.Color.LightGray
        Me.cmdCamara.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCamara.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdCamara.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdCamara.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdCamara.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCamara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCamara.ForeColor = System.Drawing.Color.Blue
        Me.cmdCamara.Image = CType(resources.GetObject("cmdCamara.Image"), System.Drawing.Image)
        Me.cmdCamara.Location = New System.Drawing.Point(729, 107)
        Me.cmdCamara.Name = "cmdCamara"
        Me.cmdCamara.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCamara.Size = New System.Drawing.Size(53, 29)
        Me.cmdCamara.TabIndex = 179
        Me.cmdCamara.Text = "Camara"
        Me.cmdCamara.UseVisualStyleBackColor = False
        '
        'cmdFile
        '
        Me.cmdFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdFile.AutoEllipsis = True
        Me.cmdFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdFile.BackColor = System.Drawing.Color.LightGray
        Me.cmdFile.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdFile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdFile.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdFile.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFile.ForeColor = System.Drawing.Color.Blue
        Me.cmdFile.Image = CType(resources.GetObject("cmdFile.Image"), System.Drawing.Image)
        Me.cmdFile.Location = New System.Drawing.Point(729, 73)
        Me.cmdFile.Name = "cmdFile"
        Me.cmdFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFile.Size = New System.Drawing.Size(53, 29)
        Me.cmdFile.TabIndex = 178
        Me.cmdFile.Text = "File"
        Me.cmdFile.UseVisualStyleBackColor = False
        '
        'PhotoPicture
        '
        Me.PhotoPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture.Image = CType(resources.GetObject("PhotoPicture.Image"), System.Drawing.Image)
        Me.PhotoPicture.Location = New System.Drawing.Point(595, 73)
        Me.PhotoPicture.Name = "PhotoPicture"
        Me.PhotoPicture.Size = New System.Drawing.Size(132, 131)
        Me.PhotoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture.TabIndex = 177
        Me.PhotoPicture.TabStop = False
        '
        'DtpChDate
        '
        Me.DtpChDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpChDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpChDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpChDate.Location = New System.Drawing.Point(47, 100)
        Me.DtpChDate.Name = "DtpChDate"
        Me.DtpChDate.Size = New System.Drawing.Size(119, 21)
        Me.DtpChDate.TabIndex = 67
        '
        'cmdSnap
        '
        Me.cmdSnap.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdSnap.AutoEllipsis = True
        Me.cmdSnap.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdSnap.BackColor = System.Drawing.Color.LightGray
        Me.cmdSnap.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSnap.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSnap.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdSnap.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdSnap.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSnap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSnap.ForeColor = System.Drawing.Color.Blue
        Me.cmdSnap.Image = CType(resources.GetObject("cmdSnap.Image"), System.Drawing.Image)
        Me.cmdSnap.Location = New System.Drawing.Point(729, 141)
        Me.cmdSnap.Name = "cmdSnap"
        Me.cmdSnap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSnap.Size = New System.Drawing.Size(53, 29)
        Me.cmdSnap.TabIndex = 180
        Me.cmdSnap.Text = "Snap"
        Me.cmdSnap.UseVisualStyleBackColor = False
        '
        'CboIntroducer
        '
        Me.CboIntroducer.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboIntroducer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboIntroducer.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboIntroducer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboIntroducer.FormattingEnabled = True
        Me.CboIntroducer.Location = New System.Drawing.Point(67, 314)
        Me.CboIntroducer.Name = "CboIntroducer"
        Me.CboIntroducer.Size = New System.Drawing.Size(278, 23)
        Me.CboIntroducer.TabIndex = 143
        '
        'CmdName
        '
        Me.CmdName.BackColor = System.Drawing.Color.Transparent
        Me.CmdName.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdName.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdName.ForeColor = System.Drawing.Color.Blue
        Me.CmdName.Location = New System.Drawing.Point(739, 349)
        Me.CmdName.Name = "CmdName"
        Me.CmdName.Size = New System.Drawing.Size(55, 75)
        Me.CmdName.TabIndex = 174
        Me.CmdName.Text = "New Savings"
        Me.CmdName.UseVisualStyleBackColor = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(4, 163)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(46, 13)
        Me.Label16.TabIndex = 142
        Me.Label16.Text = "SmsPort"
        '
        'TxtChDDNo
        '
        Me.TxtChDDNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChDDNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChDDNo.Location = New System.Drawing.Point(102, 76)
        Me.TxtChDDNo.Name = "TxtChDDNo"
        Me.TxtChDDNo.Size = New System.Drawing.Size(130, 20)
        Me.TxtChDDNo.TabIndex = 66
        '
        'TxtSRate
        '
        Me.TxtSRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSRate.Location = New System.Drawing.Point(580, 36)
        Me.TxtSRate.Name = "TxtSRate"
        Me.TxtSRate.Size = New System.Drawing.Size(69, 20)
        Me.TxtSRate.TabIndex = 201
        Me.TxtSRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(544, 39)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(37, 13)
        Me.Label21.TabIndex = 200
        Me.Label21.Text = "SRate"
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Button3.FlatAppearance.BorderSize = 0
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(3, 616)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(1000, 2)
        Me.Button3.TabIndex = 199
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(796, -12)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(2, 536)
        Me.Button2.TabIndex = 198
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(-1, -12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(2, 536)
        Me.Button1.TabIndex = 197
        Me.Button1.UseVisualStyleBackColor = False
        '
        'TxtGRate
        '
        Me.TxtGRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtGRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGRate.Location = New System.Drawing.Point(460, 36)
        Me.TxtGRate.Name = "TxtGRate"
        Me.TxtGRate.Size = New System.Drawing.Size(84, 20)
        Me.TxtGRate.TabIndex = 195
        Me.TxtGRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(422, 39)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 13)
        Me.Label8.TabIndex = 194
        Me.Label8.Text = "GRate"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(263, 39)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 193
        Me.Label7.Text = "Rec_Date"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(86, 79)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(21, 13)
        Me.Label9.TabIndex = 65
        Me.Label9.Text = "No"
        '
        'DtpRecDate
        '
        Me.DtpRecDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpRecDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpRecDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpRecDate.Location = New System.Drawing.Point(317, 36)
        Me.DtpRecDate.Name = "DtpRecDate"
        Me.DtpRecDate.Size = New System.Drawing.Size(107, 21)
        Me.DtpRecDate.TabIndex = 192
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(3, 39)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 191
        Me.Label5.Text = "Password"
        '
        'SKOpenFileDialog
        '
        Me.SKOpenFileDialog.FileName = "OpenFileDialog1"
        '
        'TxtOper_Pass
        '
        Me.TxtOper_Pass.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOper_Pass.Enabled = False
        Me.TxtOper_Pass.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOper_Pass.Location = New System.Drawing.Point(69, 36)
        Me.TxtOper_Pass.Name = "TxtOper_Pass"
        Me.TxtOper_Pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(43)
        Me.TxtOper_Pass.Size = New System.Drawing.Size(73, 20)
        Me.TxtOper_Pass.TabIndex = 190
        Me.TxtOper_Pass.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtRecNo
        '
        Me.TxtRecNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRecNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRecNo.Location = New System.Drawing.Point(187, 36)
        Me.TxtRecNo.Name = "TxtRecNo"
        Me.TxtRecNo.Size = New System.Drawing.Size(78, 20)
        Me.TxtRecNo.TabIndex = 189
        Me.TxtRecNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PhotoPicture1
        '
        Me.PhotoPicture1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture1.Image = CType(resources.GetObject("PhotoPicture1.Image"), System.Drawing.Image)
        Me.PhotoPicture1.Location = New System.Drawing.Point(595, 73)
        Me.PhotoPicture1.Name = "PhotoPicture1"
        Me.PhotoPicture1.Size = New System.Drawing.Size(132, 131)
        Me.PhotoPicture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture1.TabIndex = 185
        Me.PhotoPicture1.TabStop = False
        Me.PhotoPicture1.Visible = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(346, 290)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(35, 13)
        Me.Label19.TabIndex = 181
        Me.Label19.Text = "Agent"
        '
        'cboAgent
        '
        Me.cboAgent.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAgent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAgent.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboAgent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAgent.FormattingEnabled = True
        Me.cboAgent.Location = New System.Drawing.Point(395, 285)
        Me.cboAgent.Name = "cboAgent"
        Me.cboAgent.Size = New System.Drawing.Size(195, 23)
        Me.cboAgent.TabIndex = 189
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.TxtHeight)
        Me.Panel1.Controls.Add(Me.TxtWidth)
        Me.Panel1.Controls.Add(Me.TxtLeft)
        Me.Panel1.Controls.Add(Me.TxtTop)
        Me.Panel1.Controls.Add(Me.cmdphotoprint)
        Me.Panel1.Controls.Add(Me.Label30)
        Me.Panel1.Controls.Add(Me.Label29)
        Me.Panel1.Controls.Add(Me.Label28)
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Location = New System.Drawing.Point(610, 350)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(127, 106)
        Me.Panel1.TabIndex = 250
        '
        'TxtHeight
        '
        Me.TxtHeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHeight.Location = New System.Drawing.Point(44, 80)
        Me.TxtHeight.Name = "TxtHeight"
        Me.TxtHeight.Size = New System.Drawing.Size(64, 20)
        Me.TxtHeight.TabIndex = 255
        Me.TxtHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtWidth
        '
        Me.TxtWidth.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWidth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWidth.Location = New System.Drawing.Point(44, 60)
        Me.TxtWidth.Name = "TxtWidth"
        Me.TxtWidth.Size = New System.Drawing.Size(64, 20)
        Me.TxtWidth.TabIndex = 254
        Me.TxtWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtLeft
        '
        Me.TxtLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLeft.Location = New System.Drawing.Point(44, 40)
        Me.TxtLeft.Name = "TxtLeft"
        Me.TxtLeft.Size = New System.Drawing.Size(64, 20)
        Me.TxtLeft.TabIndex = 253
        Me.TxtLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTop
        '
        Me.TxtTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTop.Location = New System.Drawing.Point(44, 20)
        Me.TxtTop.Name = "TxtTop"
        Me.TxtTop.Size = New System.Drawing.Size(64, 20)
        Me.TxtTop.TabIndex = 252
        Me.TxtTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdphotoprint
        '
        Me.cmdphotoprint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdphotoprint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdphotoprint.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub

End Class
