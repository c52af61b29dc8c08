Partial Class FrmOutstandingsTransferReceived
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOutstandingsTransferReceived))
        Me.ChkSelPurRate = New System.Windows.Forms.CheckBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.CmbParty = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TxtTagNo = New System.Windows.Forms.TextBox()
        Me.ChkSummary = New System.Windows.Forms.CheckBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.CboDivision = New System.Windows.Forms.ComboBox()
        Me.CboDepartment = New System.Windows.Forms.ComboBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.FrameView = New System.Windows.Forms.Panel()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.MsfSummary = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.TxtBillNo = New System.Windows.Forms.TextBox()
        Me.CmbPartyP = New System.Windows.Forms.ComboBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.TxtFormNo = New System.Windows.Forms.TextBox()
        Me.CboRecdType = New System.Windows.Forms.ComboBox()
        Me.TxtBags = New System.Windows.Forms.TextBox()
        Me.CboTransport = New System.Windows.Forms.ComboBox()
        Me.Label137 = New System.Windows.Forms.Label()
        Me.Label136 = New System.Windows.Forms.Label()
        Me.DtpLRDate = New System.Windows.Forms.DateTimePicker()
        Me.TxtLRNO = New System.Windows.Forms.TextBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.LblHelp = New System.Windows.Forms.Label()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TxtPictPath = New System.Windows.Forms.TextBox()
        Me.PhotoPicture = New System.Windows.Forms.PictureBox()
        Me.CboCashCounter = New System.Windows.Forms.ComboBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.cboOnlineType = New System.Windows.Forms.ComboBox()
        Me.cboMetal = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TxtBarTagNo = New System.Windows.Forms.TextBox()
        Me.TxtNode_Id = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.TxtFrTagNo = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.CboSize = New System.Windows.Forms.ComboBox()
        Me.TxtWasPcs = New System.Windows.Forms.TextBox()
        Me.TxtWasFix = New System.Windows.Forms.TextBox()
        Me.TxtWasPer = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DtpBillDate = New System.Windows.Forms.DateTimePicker()
        Me.LblProcessing = New System.Windows.Forms.Label()
        Me.CboToBranch = New System.Windows.Forms.ComboBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.TxtWasgm = New System.Windows.Forms.TextBox()
        Me.TxtHMpcs = New System.Windows.Forms.TextBox()
        Me.TxtHMfix = New System.Windows.Forms.TextBox()
        Me.TxtHMper = New System.Windows.Forms.TextBox()
        Me.TxtHMgm = New System.Windows.Forms.TextBox()
        Me.TxtMCpcs = New System.Windows.Forms.TextBox()
        Me.TxtMCfix = New System.Windows.Forms.TextBox()
        Me.TxtMCper = New System.Windows.Forms.TextBox()
        Me.TxtMCgm = New System.Windows.Forms.TextBox()
        Me.TxtTotStWt = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.TxtTotDiaWt = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtPurCost = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TxtBalPcs = New System.Windows.Forms.TextBox()
        Me.TxtPlusPcs = New System.Windows.Forms.TextBox()
        Me.TxtLotPcs = New System.Windows.Forms.TextBox()
        Me.TxtBalWt = New System.Windows.Forms.TextBox()
        Me.TxtPlusWt = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TxtLotWt = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.CboSubProName = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.CboProName = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.CboLot = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TxtOrdRepNo = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtTotDiaAmt = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtTotStAmt = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CboTagType = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.CboPCounter = New System.Windows.Forms.ComboBox()
        Me.TxtRateId = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtRate = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtPcs = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtLessWt = New System.Windows.Forms.TextBox()
        Me.TxtNetWt = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtGrsWt = New System.Windows.Forms.TextBox()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.TxtToTagNo = New System.Windows.Forms.TextBox()
        Me.lblRno = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.FrameView.SuspendLayout()
        CType(Me.MsfSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ChkSelPurRate
        '
        Me.ChkSelPurRate.AutoSize = True
        Me.ChkSelPurRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSelPurRate.ForeColor = System.Drawing.Color.Blue
        Me.ChkSelPurRate.Location = New System.Drawing.Point(6, -39)
        Me.ChkSelPurRate.Name = "ChkSelPurRate"
        Me.ChkSelPurRate.Size = New System.Drawing.Size(105, 20)
        Me.ChkSelPurRate.TabIndex = 563
        Me.ChkSelPurRate.Text = "SALE_RATE"
        Me.ChkSelPurRate.UseVisualStyleBackColor = True
        Me.ChkSelPurRate.Visible = False
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Blue
        Me.Label31.Location = New System.Drawing.Point(2, 12)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(47, 16)
        Me.Label31.TabIndex = 555
        Me.Label31.Text = "NAME"
        '
        'CmbParty
        '
        Me.CmbParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(104, 6)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(322, 28)
        Me.CmbParty.TabIndex = 5
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Blue
        Me.Label30.Location = New System.Drawing.Point(685, -66)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(63, 16)
        Me.Label30.TabIndex = 553
        Me.Label30.Text = "TAG_NO"
        Me.Label30.Visible = False
        '
        'TxtTagNo
        '
        Me.TxtTagNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTagNo.Location = New System.Drawing.Point(778, -71)
        Me.TxtTagNo.Name = "TxtTagNo"
        Me.TxtTagNo.Size = New System.Drawing.Size(173, 26)
        Me.TxtTagNo.TabIndex = 552
        Me.TxtTagNo.Visible = False
        '
        'ChkSummary
        '
        Me.ChkSummary.AutoSize = True
        Me.ChkSummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSummary.ForeColor = System.Drawing.Color.Blue
        Me.ChkSummary.Location = New System.Drawing.Point(906, 9)
        Me.ChkSummary.Name = "ChkSummary"
        Me.ChkSummary.Size = New System.Drawing.Size(96, 20)
        Me.ChkSummary.TabIndex = 259
        Me.ChkSummary.Text = "SUMMARY"
        Me.ChkSummary.UseVisualStyleBackColor = True
        Me.ChkSummary.Visible = False
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(3, -37)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(478, 37)
        Me.Label29.TabIndex = 258
        Me.Label29.Text = "BRANCH STOCK RECEIPTS"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label29.Visible = False
        '
        'CboDivision
        '
        Me.CboDivision.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDivision.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDivision.FormattingEnabled = True
        Me.CboDivision.Location = New System.Drawing.Point(533, -96)
        Me.CboDivision.Name = "CboDivision"
        Me.CboDivision.Size = New System.Drawing.Size(469, 28)
        Me.CboDivision.TabIndex = 1
        Me.CboDivision.Visible = False
        '
        'CboDepartment
        '
        Me.CboDepartment.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDepartment.FormattingEnabled = True
        Me.CboDepartment.Location = New System.Drawing.Point(104, -96)
        Me.CboDepartment.Name = "CboDepartment"
        Me.CboDepartment.Size = New System.Drawing.Size(322, 28)
        Me.CboDepartment.TabIndex = 256
        Me.CboDepartment.Visible = False
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(429, -90)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(65, 16)
        Me.Label46.TabIndex = 255
        Me.Label46.Text = "DIVISION"
        Me.Label46.Visible = False
        '
        'FrameView
        '
        Me.FrameView.BackColor = System.Drawing.Color.Transparent
        Me.FrameView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.FrameView.Controls.Add(Me.Label54)
        Me.FrameView.Controls.Add(Me.MsfSummary)
        Me.FrameView.Controls.Add(Me.Label53)
        Me.FrameView.Controls.Add(Me.TxtBillNo)
        Me.FrameView.Controls.Add(Me.CmbPartyP)
        Me.FrameView.Controls.Add(Me.Label50)
        Me.FrameView.Controls.Add(Me.TxtFormNo)
        Me.FrameView.Controls.Add(Me.Label30)
        Me.FrameView.Controls.Add(Me.CboRecdType)
        Me.FrameView.Controls.Add(Me.TxtTagNo)
        Me.FrameView.Controls.Add(Me.TxtBags)
        Me.FrameView.Controls.Add(Me.CboTransport)
        Me.FrameView.Controls.Add(Me.Label137)
        Me.FrameView.Controls.Add(Me.Label136)
        Me.FrameView.Controls.Add(Me.DtpLRDate)
        Me.FrameView.Controls.Add(Me.TxtLRNO)
        Me.FrameView.Controls.Add(Me.Label67)
        Me.FrameView.Controls.Add(Me.Label68)
        Me.FrameView.Controls.Add(Me.Label32)
        Me.FrameView.Controls.Add(Me.Label33)
        Me.FrameView.Controls.Add(Me.CmdView)
        Me.FrameView.Controls.Add(Me.Label42)
        Me.FrameView.Controls.Add(Me.CmdExit)
        Me.FrameView.Controls.Add(Me.DtpFrDate)
        Me.FrameView.Controls.Add(Me.LblHelp)
        Me.FrameView.Controls.Add(Me.Msf)
        Me.FrameView.Controls.Add(Me.TxtPictPath)
        Me.FrameView.Controls.Add(Me.PhotoPicture)
        Me.FrameView.Controls.Add(Me.CboCashCounter)
        Me.FrameView.Controls.Add(Me.Label47)
        Me.FrameView.Controls.Add(Me.DtpToDate)
        Me.FrameView.Location = New System.Drawing.Point(0, 78)
        Me.FrameView.Name = "FrameView"
        Me.FrameView.Size = New System.Drawing.Size(1002, 648)
        Me.FrameView.TabIndex = 251
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.Color.Blue
        Me.Label54.Location = New System.Drawing.Point(2, 278)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(52, 13)
        Me.Label54.TabIndex = 641
        Me.Label54.Text = "DETAILS"
        '
        'MsfSummary
        '
        Me.MsfSummary.AllowEditing = False
        Me.MsfSummary.BackColor = System.Drawing.Color.White
        Me.MsfSummary.ColumnInfo = "15,0,0,0,0,85,Columns:"
        Me.MsfSummary.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfSummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfSummary.Location = New System.Drawing.Point(3, 75)
        Me.MsfSummary.Name = "MsfSummary"
        Me.MsfSummary.Rows.DefaultSize = 17
        Me.MsfSummary.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfSummary.Size = New System.Drawing.Size(996, 193)
        Me.MsfSummary.StyleInfo = resources.GetString("MsfSummary.StyleInfo")
        Me.MsfSummary.TabIndex = 640
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.Color.Blue
        Me.Label53.Location = New System.Drawing.Point(2, 45)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(70, 16)
        Me.Label53.TabIndex = 639
        Me.Label53.Text = "BILL_NOS"
        '
        'TxtBillNo
        '
        Me.TxtBillNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBillNo.Location = New System.Drawing.Point(104, 40)
        Me.TxtBillNo.Name = "TxtBillNo"
        Me.TxtBillNo.Size = New System.Drawing.Size(203, 26)
        Me.TxtBillNo.TabIndex = 16
        '
        'CmbPartyP
        '
        Me.CmbPartyP.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbPartyP.Enabled = False
        Me.CmbPartyP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbPartyP.FormattingEnabled = True
        Me.CmbPartyP.Location = New System.Drawing.Point(533, 41)
        Me.CmbPartyP.Name = "CmbPartyP"
        Me.CmbPartyP.Size = New System.Drawing.Size(466, 24)
        Me.CmbPartyP.TabIndex = 19
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Blue
        Me.Label50.Location = New System.Drawing.Point(429, 45)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(74, 16)
        Me.Label50.TabIndex = 633
        Me.Label50.Text = "ACCOUNT"
        '
        'TxtFormNo
        '
        Me.TxtFormNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFormNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFormNo.Location = New System.Drawing.Point(829, -33)
        Me.TxtFormNo.Name = "TxtFormNo"
        Me.TxtFormNo.Size = New System.Drawing.Size(173, 26)
        Me.TxtFormNo.TabIndex = 12
        Me.TxtFormNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtFormNo.Visible = False
        '
        'CboRecdType
        '
        Me.CboRecdType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboRecdType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboRecdType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboRecdType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboRecdType.FormattingEnabled = True
        Me.CboRecdType.Location = New System.Drawing.Point(104, 8)
        Me.CboRecdType.Name = "CboRecdType"
        Me.CboRecdType.Size = New System.Drawing.Size(322, 24)
        Me.CboRecdType.TabIndex = 13
        '
        'TxtBags
        '
        Me.TxtBags.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBags.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBags.Location = New System.Drawing.Point(533, -33)
        Me.TxtBags.Name = "TxtBags"
        Me.TxtBags.Size = New System.Drawing.Size(173, 26)
        Me.TxtBags.TabIndex = 11
        Me.TxtBags.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtBags.Visible = False
        '
        'CboTransport
        '
        Me.CboTransport.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTransport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTransport.FormattingEnabled = True
        Me.CboTransport.Location = New System.Drawing.Point(104, -55)
        Me.CboTransport.Name = "CboTransport"
        Me.CboTransport.Size = New System.Drawing.Size(322, 24)
        Me.CboTransport.TabIndex = 8
        Me.CboTransport.Visible = False
        '
        'Label137
        '
        Me.Label137.AutoSize = True
        Me.Label137.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label137.ForeColor = System.Drawing.Color.Blue
        Me.Label137.Location = New System.Drawing.Point(2, -28)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(69, 16)
        Me.Label137.TabIndex = 628
        Me.Label137.Text = "LR_DATE"
        Me.Label137.Visible = False
        '
        'Label136
        '
        Me.Label136.AutoSize = True
        Me.Label136.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label136.ForeColor = System.Drawing.Color.Blue
        Me.Label136.Location = New System.Drawing.Point(429, -50)
        Me.Label136.Name = "Label136"
        Me.Label136.Size = New System.Drawing.Size(52, 16)
        Me.Label136.TabIndex = 627
        Me.Label136.Text = "LR_NO"
        Me.Label136.Visible = False
        '
        'DtpLRDate
        '
        Me.DtpLRDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpLRDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpLRDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpLRDate.Location = New System.Drawing.Point(104, -33)
        Me.DtpLRDate.Name = "DtpLRDate"
        Me.DtpLRDate.Size = New System.Drawing.Size(322, 26)
        Me.DtpLRDate.TabIndex = 10
        Me.DtpLRDate.Visible = False
        '
        'TxtLRNO
        '
        Me.TxtLRNO.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLRNO.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLRNO.ForeColor = System.Drawing.Color.Black
        Me.TxtLRNO.Location = New System.Drawing.Point(533, -55)
        Me.TxtLRNO.Name = "TxtLRNO"
        Me.TxtLRNO.Size = New System.Drawing.Size(467, 26)
        Me.TxtLRNO.TabIndex = 9
        Me.TxtLRNO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtLRNO.Visible = False
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.Color.Blue
        Me.Label67.Location = New System.Drawing.Point(2, -49)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(93, 16)
        Me.Label67.TabIndex = 624
        Me.Label67.Text = "TRANSPORT"
        Me.Label67.Visible = False
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.ForeColor = System.Drawing.Color.Blue
        Me.Label68.Location = New System.Drawing.Point(429, -28)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(45, 16)
        Me.Label68.TabIndex = 623
        Me.Label68.Text = "BAGS"
        Me.Label68.Visible = False
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(738, -27)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(70, 16)
        Me.Label32.TabIndex = 622
        Me.Label32.Text = "FORM NO"
        Me.Label32.Visible = False
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Blue
        Me.Label33.Location = New System.Drawing.Point(2, 12)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(105, 16)
        Me.Label33.TabIndex = 621
        Me.Label33.Text = "RECEIVE TYPE"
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
        Me.CmdView.Location = New System.Drawing.Point(311, 40)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(57, 26)
        Me.CmdView.TabIndex = 17
        Me.CmdView.Text = "&View"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Blue
        Me.Label42.Location = New System.Drawing.Point(429, 12)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(70, 16)
        Me.Label42.TabIndex = 242
        Me.Label42.Text = "FR_DATE"
        '
        'CmdExit
        '
        Me.CmdExit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdExit.AutoEllipsis = True
        Me.CmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(369, 40)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(57, 26)
        Me.CmdExit.TabIndex = 18
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(533, 9)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(173, 22)
        Me.DtpFrDate.TabIndex = 14
        '
        'LblHelp
        '
        Me.LblHelp.BackColor = System.Drawing.Color.Transparent
        Me.LblHelp.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHelp.ForeColor = System.Drawing.Color.Blue
        Me.LblHelp.Location = New System.Drawing.Point(-3, 617)
        Me.LblHelp.Name = "LblHelp"
        Me.LblHelp.Size = New System.Drawing.Size(1003, 23)
        Me.LblHelp.TabIndex = 620
        Me.LblHelp.Text = " "
        Me.LblHelp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.BackColor = System.Drawing.Color.White
        Me.Msf.ColumnInfo = "15,0,0,0,0,85,Columns:"
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(5, 293)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 17
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(996, 319)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 311
        '
        'TxtPictPath
        '
        Me.TxtPictPath.Location = New System.Drawing.Point(436, 305)
        Me.TxtPictPath.Name = "TxtPictPath"
        Me.TxtPictPath.Size = New System.Drawing.Size(135, 20)
        Me.TxtPictPath.TabIndex = 283
        Me.TxtPictPath.Visible = False
        '
        'PhotoPicture
        '
        Me.PhotoPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture.Image = CType(resources.GetObject("PhotoPicture.Image"), System.Drawing.Image)
        Me.PhotoPicture.Location = New System.Drawing.Point(872, 661)
        Me.PhotoPicture.Name = "PhotoPicture"
        Me.PhotoPicture.Size = New System.Drawing.Size(132, 148)
        Me.PhotoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture.TabIndex = 269
        Me.PhotoPicture.TabStop = False
        Me.PhotoPicture.Visible = False
        '
        'CboCashCounter
        '
        Me.CboCashCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashCounter.FormattingEnabled = True
        Me.CboCashCounter.Location = New System.Drawing.Point(378, 210)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(247, 21)
        Me.CboCashCounter.TabIndex = 635
        Me.CboCashCounter.Visible = False
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.Blue
        Me.Label47.Location = New System.Drawing.Point(738, 12)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(71, 16)
        Me.Label47.TabIndex = 243
        Me.Label47.Text = "TO_DATE"
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(829, 9)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(170, 22)
        Me.DtpToDate.TabIndex = 15
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.Blue
        Me.Label52.Location = New System.Drawing.Point(429, 12)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(91, 16)
        Me.Label52.TabIndex = 637
        Me.Label52.Text = "ISSUE_TYPE"
        '
        'cboOnlineType
        '
        Me.cboOnlineType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboOnlineType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOnlineType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboOnlineType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboOnlineType.FormattingEnabled = True
        Me.cboOnlineType.Items.AddRange(New Object() {"OUTSTANDING", "ADVANCE", "ORDERADVANCE", "WORN OUT"})
        Me.cboOnlineType.Location = New System.Drawing.Point(533, 8)
        Me.cboOnlineType.Name = "cboOnlineType"
        Me.cboOnlineType.Size = New System.Drawing.Size(312, 24)
        Me.cboOnlineType.TabIndex = 0
        '
        'cboMetal
        '
        Me.cboMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboMetal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMetal.FormattingEnabled = True
        Me.cboMetal.Location = New System.Drawing.Point(250, 311)
        Me.cboMetal.Name = "cboMetal"
        Me.cboMetal.Size = New System.Drawing.Size(149, 23)
        Me.cboMetal.TabIndex = 253
        Me.cboMetal.Visible = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(203, 318)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(38, 15)
        Me.Label28.TabIndex = 254
        Me.Label28.Text = "Metal"
        Me.Label28.Visible = False
        '
        'TxtBarTagNo
        '
        Me.TxtBarTagNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBarTagNo.Location = New System.Drawing.Point(5, 225)
        Me.TxtBarTagNo.Name = "TxtBarTagNo"
        Me.TxtBarTagNo.Size = New System.Drawing.Size(129, 26)
        Me.TxtBarTagNo.TabIndex = 252
        Me.TxtBarTagNo.Visible = False
        '
        'TxtNode_Id
        '
        Me.TxtNode_Id.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNode_Id.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNode_Id.Location = New System.Drawing.Point(360, 448)
        Me.TxtNode_Id.Name = "TxtNode_Id"
        Me.TxtNode_Id.Size = New System.Drawing.Size(90, 20)
        Me.TxtNode_Id.TabIndex = 246
        Me.TxtNode_Id.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtNode_Id.Visible = False
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.Blue
        Me.Label49.Location = New System.Drawing.Point(295, 449)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(54, 15)
        Me.Label49.TabIndex = 247
        Me.Label49.Text = "Node_Id"
        Me.Label49.Visible = False
        '
        'TxtFrTagNo
        '
        Me.TxtFrTagNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFrTagNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFrTagNo.Location = New System.Drawing.Point(786, 407)
        Me.TxtFrTagNo.Name = "TxtFrTagNo"
        Me.TxtFrTagNo.Size = New System.Drawing.Size(75, 20)
        Me.TxtFrTagNo.TabIndex = 244
        Me.TxtFrTagNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtFrTagNo.Visible = False
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.Blue
        Me.Label45.Location = New System.Drawing.Point(730, 364)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(31, 15)
        Me.Label45.TabIndex = 238
        Me.Label45.Text = "Size"
        Me.Label45.Visible = False
        '
        'CboSize
        '
        Me.CboSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSize.FormattingEnabled = True
        Me.CboSize.Location = New System.Drawing.Point(724, 329)
        Me.CboSize.Name = "CboSize"
        Me.CboSize.Size = New System.Drawing.Size(191, 23)
        Me.CboSize.TabIndex = 237
        Me.CboSize.Visible = False
        '
        'TxtWasPcs
        '
        Me.TxtWasPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWasPcs.Location = New System.Drawing.Point(592, 412)
        Me.TxtWasPcs.Name = "TxtWasPcs"
        Me.TxtWasPcs.Size = New System.Drawing.Size(75, 20)
        Me.TxtWasPcs.TabIndex = 236
        Me.TxtWasPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtWasPcs.Visible = False
        '
        'TxtWasFix
        '
        Me.TxtWasFix.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasFix.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWasFix.Location = New System.Drawing.Point(444, 412)
        Me.TxtWasFix.Name = "TxtWasFix"
        Me.TxtWasFix.Size = New System.Drawing.Size(75, 20)
        Me.TxtWasFix.TabIndex = 235
        Me.TxtWasFix.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtWasFix.Visible = False
        '
        'TxtWasPer
        '
        Me.TxtWasPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWasPer.Location = New System.Drawing.Point(324, 412)
        Me.TxtWasPer.Name = "TxtWasPer"
        Me.TxtWasPer.Size = New System.Drawing.Size(75, 20)
        Me.TxtWasPer.TabIndex = 234
        Me.TxtWasPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtWasPer.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.DtpBillDate)
        Me.Panel1.Controls.Add(Me.LblProcessing)
        Me.Panel1.Controls.Add(Me.CboToBranch)
        Me.Panel1.Controls.Add(Me.Label51)
        Me.Panel1.Controls.Add(Me.Label52)
        Me.Panel1.Controls.Add(Me.ChkSelPurRate)
        Me.Panel1.Controls.Add(Me.cboOnlineType)
        Me.Panel1.Controls.Add(Me.Label31)
        Me.Panel1.Controls.Add(Me.CmbParty)
        Me.Panel1.Controls.Add(Me.ChkSummary)
        Me.Panel1.Controls.Add(Me.Label29)
        Me.Panel1.Controls.Add(Me.CboDivision)
        Me.Panel1.Controls.Add(Me.CboDepartment)
        Me.Panel1.Controls.Add(Me.Label46)
        Me.Panel1.Controls.Add(Me.FrameView)
        Me.Panel1.Controls.Add(Me.cboMetal)
        Me.Panel1.Controls.Add(Me.Label28)
        Me.Panel1.Controls.Add(Me.TxtBarTagNo)
        Me.Panel1.Controls.Add(Me.TxtNode_Id)
        Me.Panel1.Controls.Add(Me.Label49)
        Me.Panel1.Controls.Add(Me.TxtFrTagNo)
        Me.Panel1.Controls.Add(Me.Label45)
        Me.Panel1.Controls.Add(Me.CboSize)
        Me.Panel1.Controls.Add(Me.TxtWasPcs)
        Me.Panel1.Controls.Add(Me.TxtWasFix)
        Me.Panel1.Controls.Add(Me.TxtWasPer)
        Me.Panel1.Controls.Add(Me.TxtWasgm)
        Me.Panel1.Controls.Add(Me.TxtHMpcs)
        Me.Panel1.Controls.Add(Me.TxtHMfix)
        Me.Panel1.Controls.Add(Me.TxtHMper)
        Me.Panel1.Controls.Add(Me.TxtHMgm)
        Me.Panel1.Controls.Add(Me.TxtMCpcs)
        Me.Panel1.Controls.Add(Me.TxtMCfix)
        Me.Panel1.Controls.Add(Me.TxtMCper)
        Me.Panel1.Controls.Add(Me.TxtMCgm)
        Me.Panel1.Controls.Add(Me.TxtTotStWt)
        Me.Panel1.Controls.Add(Me.Label43)
        Me.Panel1.Controls.Add(Me.Label44)
        Me.Panel1.Controls.Add(Me.TxtTotDiaWt)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.TxtPurCost)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label34)
        Me.Panel1.Controls.Add(Me.Label35)
        Me.Panel1.Controls.Add(Me.Label36)
        Me.Panel1.Controls.Add(Me.Label37)
        Me.Panel1.Controls.Add(Me.Label38)
        Me.Panel1.Controls.Add(Me.Label39)
        Me.Panel1.Controls.Add(Me.Label40)
        Me.Panel1.Controls.Add(Me.Label41)
        Me.Panel1.Controls.Add(Me.TxtBalPcs)
        Me.Panel1.Controls.Add(Me.TxtPlusPcs)
        Me.Panel1.Controls.Add(Me.TxtLotPcs)
        Me.Panel1.Controls.Add(Me.TxtBalWt)
        Me.Panel1.Controls.Add(Me.TxtPlusWt)
        Me.Panel1.Controls.Add(Me.Label24)
        Me.Panel1.Controls.Add(Me.TxtLotWt)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.CboSubProName)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.CboProName)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.CboLot)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.TxtOrdRepNo)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.TxtTotDiaAmt)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.TxtTotStAmt)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.CboTagType)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.CboPCounter)
        Me.Panel1.Controls.Add(Me.TxtRateId)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.TxtRate)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.TxtPcs)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.TxtLessWt)
        Me.Panel1.Controls.Add(Me.TxtNetWt)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.TxtGrsWt)
        Me.Panel1.Controls.Add(Me.CboBranch)
        Me.Panel1.Controls.Add(Me.TxtToTagNo)
        Me.Panel1.Controls.Add(Me.lblRno)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.Label48)
        Me.Panel1.Controls.Add(Me.Label22)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.TextBox1)
        Me.Panel1.Controls.Add(Me.Label26)
        Me.Panel1.Location = New System.Drawing.Point(1, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1007, 729)
        Me.Panel1.TabIndex = 28
        '
        'DtpBillDate
        '
        Me.DtpBillDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpBillDate.Enabled = False
        Me.DtpBillDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpBillDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpBillDate.Location = New System.Drawing.Point(850, 7)
        Me.DtpBillDate.Name = "DtpBillDate"
        Me.DtpBillDate.Size = New System.Drawing.Size(152, 26)
        Me.DtpBillDate.TabIndex = 642
        '
        'LblProcessing
        '
        Me.LblProcessing.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblProcessing.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblProcessing.Location = New System.Drawing.Point(850, 4)
        Me.LblProcessing.Name = "LblProcessing"
        Me.LblProcessing.Size = New System.Drawing.Size(151, 38)
        Me.LblProcessing.TabIndex = 638
        Me.LblProcessing.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CboToBranch
        '
        Me.CboToBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboToBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboToBranch.FormattingEnabled = True
        Me.CboToBranch.Location = New System.Drawing.Point(102, 46)
        Me.CboToBranch.Name = "CboToBranch"
        Me.CboToBranch.Size = New System.Drawing.Size(322, 28)
        Me.CboToBranch.TabIndex = 1
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Blue
        Me.Label51.Location = New System.Drawing.Point(2, 52)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(65, 16)
        Me.Label51.TabIndex = 565
        Me.Label51.Text = "BRANCH"
        '
        'TxtWasgm
        '
        Me.TxtWasgm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasgm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWasgm.Location = New System.Drawing.Point(166, 412)
        Me.TxtWasgm.Name = "TxtWasgm"
        Me.TxtWasgm.Size = New System.Drawing.Size(75, 20)
        Me.TxtWasgm.TabIndex = 233
        Me.TxtWasgm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtWasgm.Visible = False
        '
        'TxtHMpcs
        '
        Me.TxtHMpcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMpcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHMpcs.Location = New System.Drawing.Point(592, 488)
        Me.TxtHMpcs.Name = "TxtHMpcs"
        Me.TxtHMpcs.Size = New System.Drawing.Size(75, 20)
        Me.TxtHMpcs.TabIndex = 232
        Me.TxtHMpcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtHMpcs.Visible = False
        '
        'TxtHMfix
        '
        Me.TxtHMfix.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMfix.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHMfix.Location = New System.Drawing.Point(444, 488)
        Me.TxtHMfix.Name = "TxtHMfix"
        Me.TxtHMfix.Size = New System.Drawing.Size(75, 20)
        Me.TxtHMfix.TabIndex = 231
        Me.TxtHMfix.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtHMfix.Visible = False
        '
        'TxtHMper
        '
        Me.TxtHMper.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMper.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHMper.Location = New System.Drawing.Point(324, 488)
        Me.TxtHMper.Name = "TxtHMper"
        Me.TxtHMper.Size = New System.Drawing.Size(75, 20)
        Me.TxtHMper.TabIndex = 230
        Me.TxtHMper.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtHMper.Visible = False
        '
        'TxtHMgm
        '
        Me.TxtHMgm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMgm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHMgm.Location = New System.Drawing.Point(166, 488)
        Me.TxtHMgm.Name = "TxtHMgm"
        Me.TxtHMgm.Size = New System.Drawing.Size(75, 20)
        Me.TxtHMgm.TabIndex = 229
        Me.TxtHMgm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtHMgm.Visible = False
        '
        'TxtMCpcs
        '
        Me.TxtMCpcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCpcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMCpcs.Location = New System.Drawing.Point(592, 450)
        Me.TxtMCpcs.Name = "TxtMCpcs"
        Me.TxtMCpcs.Size = New System.Drawing.Size(75, 20)
        Me.TxtMCpcs.TabIndex = 228
        Me.TxtMCpcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMCpcs.Visible = False
        '
        'TxtMCfix
        '
        Me.TxtMCfix.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCfix.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMCfix.Location = New System.Drawing.Point(444, 450)
        Me.TxtMCfix.Name = "TxtMCfix"
        Me.TxtMCfix.Size = New System.Drawing.Size(75, 20)
        Me.TxtMCfix.TabIndex = 227
        Me.TxtMCfix.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMCfix.Visible = False
        '
        'TxtMCper
        '
        Me.TxtMCper.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCper.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMCper.Location = New System.Drawing.Point(324, 450)
        Me.TxtMCper.Name = "TxtMCper"
        Me.TxtMCper.Size = New System.Drawing.Size(75, 20)
        Me.TxtMCper.TabIndex = 226
        Me.TxtMCper.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMCper.Visible = False
        '
        'TxtMCgm
        '
        Me.TxtMCgm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCgm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMCgm.Location = New System.Drawing.Point(166, 450)
        Me.TxtMCgm.Name = "TxtMCgm"
        Me.TxtMCgm.Size = New System.Drawing.Size(75, 20)
        Me.TxtMCgm.TabIndex = 225
        Me.TxtMCgm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMCgm.Visible = False
        '
        'TxtTotStWt
        '
        Me.TxtTotStWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotStWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotStWt.Location = New System.Drawing.Point(324, 374)
        Me.TxtTotStWt.Name = "TxtTotStWt"
        Me.TxtTotStWt.Size = New System.Drawing.Size(75, 20)
        Me.TxtTotStWt.TabIndex = 222
        Me.TxtTotStWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotStWt.Visible = False
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Blue
        Me.Label43.Location = New System.Drawing.Point(524, 337)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(28, 15)
        Me.Label43.TabIndex = 224
        Me.Label43.Text = "Dwt"
        Me.Label43.Visible = False
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.Blue
        Me.Label44.Location = New System.Drawing.Point(524, 377)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(37, 15)
        Me.Label44.TabIndex = 223
        Me.Label44.Text = "DAmt"
        Me.Label44.Visible = False
        '
        'TxtTotDiaWt
        '
        Me.TxtTotDiaWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotDiaWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotDiaWt.Location = New System.Drawing.Point(592, 336)
        Me.TxtTotDiaWt.Name = "TxtTotDiaWt"
        Me.TxtTotDiaWt.Size = New System.Drawing.Size(75, 20)
        Me.TxtTotDiaWt.TabIndex = 221
        Me.TxtTotDiaWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotDiaWt.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(524, 300)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 15)
        Me.Label3.TabIndex = 220
        Me.Label3.Text = "Pur_Cost"
        Me.Label3.Visible = False
        '
        'TxtPurCost
        '
        Me.TxtPurCost.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPurCost.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurCost.Location = New System.Drawing.Point(592, 298)
        Me.TxtPurCost.Name = "TxtPurCost"
        Me.TxtPurCost.Size = New System.Drawing.Size(75, 20)
        Me.TxtPurCost.TabIndex = 219
        Me.TxtPurCost.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtPurCost.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(524, 412)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 15)
        Me.Label7.TabIndex = 214
        Me.Label7.Text = "WasPcs"
        Me.Label7.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(398, 412)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 15)
        Me.Label8.TabIndex = 213
        Me.Label8.Text = "WasFix"
        Me.Label8.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(255, 412)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 15)
        Me.Label6.TabIndex = 212
        Me.Label6.Text = "WasPer %"
        Me.Label6.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(101, 412)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(69, 15)
        Me.Label9.TabIndex = 211
        Me.Label9.Text = "Was_Gram"
        Me.Label9.Visible = False
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Blue
        Me.Label34.Location = New System.Drawing.Point(524, 451)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(51, 15)
        Me.Label34.TabIndex = 210
        Me.Label34.Text = "Mc_Pcs"
        Me.Label34.Visible = False
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Blue
        Me.Label35.Location = New System.Drawing.Point(398, 451)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(47, 15)
        Me.Label35.TabIndex = 209
        Me.Label35.Text = "Mc_Fix"
        Me.Label35.Visible = False
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Blue
        Me.Label36.Location = New System.Drawing.Point(255, 451)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(64, 15)
        Me.Label36.TabIndex = 208
        Me.Label36.Text = "Mc_Per %"
        Me.Label36.Visible = False
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.Blue
        Me.Label37.Location = New System.Drawing.Point(101, 451)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(64, 15)
        Me.Label37.TabIndex = 207
        Me.Label37.Text = "MC_Gram"
        Me.Label37.Visible = False
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Blue
        Me.Label38.Location = New System.Drawing.Point(524, 489)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(54, 15)
        Me.Label38.TabIndex = 203
        Me.Label38.Text = "Hm_Pcs"
        Me.Label38.Visible = False
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Blue
        Me.Label39.Location = New System.Drawing.Point(398, 489)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(43, 15)
        Me.Label39.TabIndex = 202
        Me.Label39.Text = "HMFix"
        Me.Label39.Visible = False
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Blue
        Me.Label40.Location = New System.Drawing.Point(255, 489)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(60, 15)
        Me.Label40.TabIndex = 197
        Me.Label40.Text = "HMPer %"
        Me.Label40.Visible = False
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.Blue
        Me.Label41.Location = New System.Drawing.Point(101, 489)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(65, 15)
        Me.Label41.TabIndex = 194
        Me.Label41.Text = "HM_Gram"
        Me.Label41.Visible = False
        '
        'TxtBalPcs
        '
        Me.TxtBalPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBalPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBalPcs.Location = New System.Drawing.Point(638, 448)
        Me.TxtBalPcs.Name = "TxtBalPcs"
        Me.TxtBalPcs.Size = New System.Drawing.Size(75, 20)
        Me.TxtBalPcs.TabIndex = 100
        Me.TxtBalPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtBalPcs.Visible = False
        '
        'TxtPlusPcs
        '
        Me.TxtPlusPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPlusPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPlusPcs.Location = New System.Drawing.Point(507, 448)
        Me.TxtPlusPcs.Name = "TxtPlusPcs"
        Me.TxtPlusPcs.Size = New System.Drawing.Size(86, 20)
        Me.TxtPlusPcs.TabIndex = 98
        Me.TxtPlusPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtPlusPcs.Visible = False
        '
        'TxtLotPcs
        '
        Me.TxtLotPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLotPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLotPcs.Location = New System.Drawing.Point(778, -66)
        Me.TxtLotPcs.Name = "TxtLotPcs"
        Me.TxtLotPcs.Size = New System.Drawing.Size(75, 20)
        Me.TxtLotPcs.TabIndex = 96
        Me.TxtLotPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtLotPcs.Visible = False
        '
        'TxtBalWt
        '
        Me.TxtBalWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBalWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBalWt.Location = New System.Drawing.Point(638, 407)
        Me.TxtBalWt.Name = "TxtBalWt"
        Me.TxtBalWt.Size = New System.Drawing.Size(75, 20)
        Me.TxtBalWt.TabIndex = 94
        Me.TxtBalWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtBalWt.Visible = False
        '
        'TxtPlusWt
        '
        Me.TxtPlusWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPlusWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPlusWt.Location = New System.Drawing.Point(508, 407)
        Me.TxtPlusWt.Name = "TxtPlusWt"
        Me.TxtPlusWt.Size = New System.Drawing.Size(85, 20)
        Me.TxtPlusWt.TabIndex = 92
        Me.TxtPlusWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtPlusWt.Visible = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(870, -61)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(45, 15)
        Me.Label24.TabIndex = 91
        Me.Label24.Text = "Lot_Wt"
        Me.Label24.Visible = False
        '
        'TxtLotWt
        '
        Me.TxtLotWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLotWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLotWt.Location = New System.Drawing.Point(926, 7)
        Me.TxtLotWt.Name = "TxtLotWt"
        Me.TxtLotWt.Size = New System.Drawing.Size(75, 20)
        Me.TxtLotWt.TabIndex = 90
        Me.TxtLotWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtLotWt.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(429, -53)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(82, 16)
        Me.Label20.TabIndex = 89
        Me.Label20.Text = "ITEM NAME"
        Me.Label20.Visible = False
        '
        'CboSubProName
        '
        Me.CboSubProName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSubProName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSubProName.FormattingEnabled = True
        Me.CboSubProName.Location = New System.Drawing.Point(533, -58)
        Me.CboSubProName.Name = "CboSubProName"
        Me.CboSubProName.Size = New System.Drawing.Size(469, 28)
        Me.CboSubProName.TabIndex = 3
        Me.CboSubProName.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(2, -53)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(96, 16)
        Me.Label17.TabIndex = 87
        Me.Label17.Text = "SUB DIVISION"
        Me.Label17.Visible = False
        '
        'CboProName
        '
        Me.CboProName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboProName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboProName.FormattingEnabled = True
        Me.CboProName.Location = New System.Drawing.Point(104, -58)
        Me.CboProName.Name = "CboProName"
        Me.CboProName.Size = New System.Drawing.Size(322, 28)
        Me.CboProName.TabIndex = 2
        Me.CboProName.Visible = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(295, 410)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(40, 15)
        Me.Label19.TabIndex = 85
        Me.Label19.Text = "LotNo"
        Me.Label19.Visible = False
        '
        'CboLot
        '
        Me.CboLot.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboLot.FormattingEnabled = True
        Me.CboLot.Location = New System.Drawing.Point(360, 407)
        Me.CboLot.Name = "CboLot"
        Me.CboLot.Size = New System.Drawing.Size(90, 23)
        Me.CboLot.TabIndex = 84
        Me.CboLot.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(255, 300)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(52, 15)
        Me.Label18.TabIndex = 79
        Me.Label18.Text = "OrReNo"
        Me.Label18.Visible = False
        '
        'TxtOrdRepNo
        '
        Me.TxtOrdRepNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOrdRepNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOrdRepNo.Location = New System.Drawing.Point(324, 298)
        Me.TxtOrdRepNo.Name = "TxtOrdRepNo"
        Me.TxtOrdRepNo.Size = New System.Drawing.Size(75, 20)
        Me.TxtOrdRepNo.TabIndex = 78
        Me.TxtOrdRepNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtOrdRepNo.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(255, 377)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(39, 15)
        Me.Label15.TabIndex = 77
        Me.Label15.Text = "St_Wt"
        Me.Label15.Visible = False
        '
        'TxtTotDiaAmt
        '
        Me.TxtTotDiaAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotDiaAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotDiaAmt.Location = New System.Drawing.Point(592, 374)
        Me.TxtTotDiaAmt.Name = "TxtTotDiaAmt"
        Me.TxtTotDiaAmt.Size = New System.Drawing.Size(75, 20)
        Me.TxtTotDiaAmt.TabIndex = 76
        Me.TxtTotDiaAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotDiaAmt.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(398, 377)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(39, 15)
        Me.Label16.TabIndex = 75
        Me.Label16.Text = "StAmt"
        Me.Label16.Visible = False
        '
        'TxtTotStAmt
        '
        Me.TxtTotStAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotStAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotStAmt.Location = New System.Drawing.Point(444, 374)
        Me.TxtTotStAmt.Name = "TxtTotStAmt"
        Me.TxtTotStAmt.Size = New System.Drawing.Size(75, 20)
        Me.TxtTotStAmt.TabIndex = 74
        Me.TxtTotStAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotStAmt.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(2, -90)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(103, 16)
        Me.Label13.TabIndex = 73
        Me.Label13.Text = "DEPARTMENT"
        Me.Label13.Visible = False
        '
        'CboTagType
        '
        Me.CboTagType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTagType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTagType.FormattingEnabled = True
        Me.CboTagType.Location = New System.Drawing.Point(696, 292)
        Me.CboTagType.Name = "CboTagType"
        Me.CboTagType.Size = New System.Drawing.Size(191, 23)
        Me.CboTagType.TabIndex = 72
        Me.CboTagType.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(754, 264)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(50, 15)
        Me.Label12.TabIndex = 71
        Me.Label12.Text = "Counter"
        Me.Label12.Visible = False
        '
        'CboPCounter
        '
        Me.CboPCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPCounter.FormattingEnabled = True
        Me.CboPCounter.Location = New System.Drawing.Point(672, 256)
        Me.CboPCounter.Name = "CboPCounter"
        Me.CboPCounter.Size = New System.Drawing.Size(243, 23)
        Me.CboPCounter.TabIndex = 70
        Me.CboPCounter.Visible = False
        '
        'TxtRateId
        '
        Me.TxtRateId.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRateId.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRateId.Location = New System.Drawing.Point(444, 298)
        Me.TxtRateId.Name = "TxtRateId"
        Me.TxtRateId.Size = New System.Drawing.Size(75, 20)
        Me.TxtRateId.TabIndex = 68
        Me.TxtRateId.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtRateId.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(101, 377)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(33, 15)
        Me.Label11.TabIndex = 67
        Me.Label11.Text = "Rate"
        Me.Label11.Visible = False
        '
        'TxtRate
        '
        Me.TxtRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRate.Location = New System.Drawing.Point(166, 374)
        Me.TxtRate.Name = "TxtRate"
        Me.TxtRate.Size = New System.Drawing.Size(75, 20)
        Me.TxtRate.TabIndex = 66
        Me.TxtRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtRate.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(101, 300)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 15)
        Me.Label5.TabIndex = 57
        Me.Label5.Text = "Pieces"
        Me.Label5.Visible = False
        '
        'TxtPcs
        '
        Me.TxtPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPcs.Location = New System.Drawing.Point(166, 298)
        Me.TxtPcs.Name = "TxtPcs"
        Me.TxtPcs.Size = New System.Drawing.Size(75, 20)
        Me.TxtPcs.TabIndex = 56
        Me.TxtPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtPcs.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(255, 337)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 15)
        Me.Label4.TabIndex = 55
        Me.Label4.Text = "LessWt"
        Me.Label4.Visible = False
        '
        'TxtLessWt
        '
        Me.TxtLessWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLessWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLessWt.Location = New System.Drawing.Point(324, 336)
        Me.TxtLessWt.Name = "TxtLessWt"
        Me.TxtLessWt.Size = New System.Drawing.Size(75, 20)
        Me.TxtLessWt.TabIndex = 54
        Me.TxtLessWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtLessWt.Visible = False
        '
        'TxtNetWt
        '
        Me.TxtNetWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNetWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNetWt.Location = New System.Drawing.Point(444, 336)
        Me.TxtNetWt.Name = "TxtNetWt"
        Me.TxtNetWt.Size = New System.Drawing.Size(75, 20)
        Me.TxtNetWt.TabIndex = 52
        Me.TxtNetWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtNetWt.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(101, 337)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 15)
        Me.Label1.TabIndex = 51
        Me.Label1.Text = "GrsWeight"
        Me.Label1.Visible = False
        '
        'TxtGrsWt
        '
        Me.TxtGrsWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtGrsWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGrsWt.Location = New System.Drawing.Point(166, 336)
        Me.TxtGrsWt.Name = "TxtGrsWt"
        Me.TxtGrsWt.Size = New System.Drawing.Size(75, 20)
        Me.TxtGrsWt.TabIndex = 50
        Me.TxtGrsWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtGrsWt.Visible = False
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(533, 46)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(469, 28)
        Me.CboBranch.TabIndex = 2
        '
        'TxtToTagNo
        '
        Me.TxtToTagNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtToTagNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtToTagNo.Location = New System.Drawing.Point(786, 448)
        Me.TxtToTagNo.Name = "TxtToTagNo"
        Me.TxtToTagNo.Size = New System.Drawing.Size(75, 20)
        Me.TxtToTagNo.TabIndex = 46
        Me.TxtToTagNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtToTagNo.Visible = False
        '
        'lblRno
        '
        Me.lblRno.AutoSize = True
        Me.lblRno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRno.Location = New System.Drawing.Point(294, 320)
        Me.lblRno.Name = "lblRno"
        Me.lblRno.Size = New System.Drawing.Size(41, 13)
        Me.lblRno.TabIndex = 115
        Me.lblRno.Text = "LotNo"
        Me.lblRno.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(718, 449)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(67, 15)
        Me.Label14.TabIndex = 47
        Me.Label14.Text = "LastTagNo"
        Me.Label14.Visible = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(450, 410)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(52, 15)
        Me.Label23.TabIndex = 93
        Me.Label23.Text = "Plus_Wt"
        Me.Label23.Visible = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(591, 449)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(52, 15)
        Me.Label21.TabIndex = 101
        Me.Label21.Text = "Bal_Pcs"
        Me.Label21.Visible = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(693, -61)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(51, 15)
        Me.Label27.TabIndex = 97
        Me.Label27.Text = "Lot_Pcs"
        Me.Label27.Visible = False
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(450, 449)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(58, 15)
        Me.Label25.TabIndex = 99
        Me.Label25.Text = "Plus_Pcs"
        Me.Label25.Visible = False
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.Color.Blue
        Me.Label48.Location = New System.Drawing.Point(718, 409)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(69, 15)
        Me.Label48.TabIndex = 245
        Me.Label48.Text = "StartTagNo"
        Me.Label48.Visible = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(591, 410)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(46, 15)
        Me.Label22.TabIndex = 95
        Me.Label22.Text = "Bal_Wt"
        Me.Label22.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(398, 300)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(50, 15)
        Me.Label10.TabIndex = 69
        Me.Label10.Text = "Rate_Id"
        Me.Label10.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(398, 337)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 15)
        Me.Label2.TabIndex = 53
        Me.Label2.Text = "ToWt"
        Me.Label2.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(439, 325)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(129, 26)
        Me.TextBox1.TabIndex = 551
        Me.TextBox1.Visible = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(429, 52)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(107, 16)
        Me.Label26.TabIndex = 49
        Me.Label26.Text = "FROM BRANCH"
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'FrmOutstandingsTransferReceived
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmOutstandingsTransferReceived"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OUTSTANDING TRANSFER RECEIPTS"
        Me.FrameView.ResumeLayout(False)
        Me.FrameView.PerformLayout()
        CType(Me.MsfSummary, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
