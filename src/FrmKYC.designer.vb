Partial Class FrmKYC
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmKYC))
        Me.LblEmail = New System.Windows.Forms.Label
        Me.CboCity = New System.Windows.Forms.ComboBox
        Me.CboArea = New System.Windows.Forms.ComboBox
        Me.TxtAddress1 = New System.Windows.Forms.TextBox
        Me.TxtSo = New System.Windows.Forms.TextBox
        Me.CmdSave = New System.Windows.Forms.Button
        Me.TxtDoorNo = New System.Windows.Forms.TextBox
        Me.TxtCo = New System.Windows.Forms.TextBox
        Me.TxtName = New System.Windows.Forms.TextBox
        Me.CmdView = New System.Windows.Forms.Button
        Me.chkBadDebts = New System.Windows.Forms.CheckBox
        Me.TxtAddress2 = New System.Windows.Forms.TextBox
        Me.fraCustomer = New System.Windows.Forms.GroupBox
        Me.cusflx = New System.Windows.Forms.ListView
        Me.TxtPictPath = New System.Windows.Forms.TextBox
        Me.PhotoPicture1 = New System.Windows.Forms.PictureBox
        Me.PhotoPicture = New System.Windows.Forms.PictureBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.cmdFile = New System.Windows.Forms.Button
        Me.cmdSnap = New System.Windows.Forms.Button
        Me.cmdphotoclear = New System.Windows.Forms.Button
        Me.cmdCamara = New System.Windows.Forms.Button
        Me.cmdCloseCamara = New System.Windows.Forms.Button
        Me.TxtIFSCCode = New System.Windows.Forms.TextBox
        Me.TxtBankAcNo = New System.Windows.Forms.TextBox
        Me.TxtKYCNo = New System.Windows.Forms.TextBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.CboLocation = New System.Windows.Forms.ComboBox
        Me.CboDesignation = New System.Windows.Forms.ComboBox
        Me.CboDPBankName = New System.Windows.Forms.ComboBox
        Me.CboBankName = New System.Windows.Forms.ComboBox
        Me.ChkSameAddress = New System.Windows.Forms.CheckBox
        Me.TxtIDProofNo = New System.Windows.Forms.TextBox
        Me.CboIDProofSubmited = New System.Windows.Forms.ComboBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.TxtEmployerName = New System.Windows.Forms.TextBox
        Me.CboSalaryType = New System.Windows.Forms.ComboBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.TxtOthers = New System.Windows.Forms.TextBox
        Me.CboOccupations = New System.Windows.Forms.ComboBox
        Me.CboAnnualIncome = New System.Windows.Forms.ComboBox
        Me.CboQualification = New System.Windows.Forms.ComboBox
        Me.CboCaste = New System.Windows.Forms.ComboBox
        Me.CboStateP = New System.Windows.Forms.ComboBox
        Me.TxtAddress3P = New System.Windows.Forms.TextBox
        Me.TxtAddress2P = New System.Windows.Forms.TextBox
        Me.CboCityP = New System.Windows.Forms.ComboBox
        Me.CboAreaP = New System.Windows.Forms.ComboBox
        Me.TxtAddress1P = New System.Windows.Forms.TextBox
        Me.TxtDoorNoP = New System.Windows.Forms.TextBox
        Me.TxtPincodeP = New System.Windows.Forms.TextBox
        Me.CboDistrictP = New System.Windows.Forms.ComboBox
        Me.CboTalucaP = New System.Windows.Forms.ComboBox
        Me.TxtWhatsappNo = New System.Windows.Forms.TextBox
        Me.TxtGuardianRelationShip = New System.Windows.Forms.TextBox
        Me.TxtGuardianName = New System.Windows.Forms.TextBox
        Me.TxtChildrens = New System.Windows.Forms.TextBox
        Me.TxtSpouseName = New System.Windows.Forms.TextBox
        Me.TxtAge = New System.Windows.Forms.TextBox
        Me.DtpDOB = New System.Windows.Forms.DateTimePicker
        Me.CboSeniorCitizen = New System.Windows.Forms.ComboBox
        Me.CboMinor = New System.Windows.Forms.ComboBox
        Me.CboMaritalStatus = New System.Windows.Forms.ComboBox
        Me.CboGender = New System.Windows.Forms.ComboBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.GBPersonal = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cbomember = New System.Windows.Forms.ComboBox
        Me.lblMember = New System.Windows.Forms.Label
        Me.ChildBirth = New System.Windows.Forms.ListView
        Me.CboOccupation = New System.Windows.Forms.ComboBox
        Me.CboBloodGroup = New System.Windows.Forms.ComboBox
        Me.LblBloodGroup = New System.Windows.Forms.Label
        Me.LblOccupation = New System.Windows.Forms.Label
        Me.DtpChildDob = New System.Windows.Forms.MaskedTextBox
        Me.DtpWeddingDate = New System.Windows.Forms.MaskedTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtChildName = New System.Windows.Forms.TextBox
        Me.LblChildName = New System.Windows.Forms.Label
        Me.LblChildBirthDate = New System.Windows.Forms.Label
        Me.LblWeddingDate = New System.Windows.Forms.Label
        Me.CboState = New System.Windows.Forms.ComboBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.CboAreaMaster = New System.Windows.Forms.ComboBox
        Me.ChkDelete = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.cboAgent = New System.Windows.Forms.ComboBox
        Me.ChkCredit = New System.Windows.Forms.CheckBox
        Me.cbowholesalerate = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.CboSalutation = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.cmdMain = New System.Windows.Forms.Button
        Me.CboReligion = New System.Windows.Forms.ComboBox
        Me.LblReligion = New System.Windows.Forms.Label
        Me.TxtEmail = New System.Windows.Forms.TextBox
        Me.TxtAddress3 = New System.Windows.Forms.TextBox
        Me.TxtPincode = New System.Windows.Forms.TextBox
        Me.TxtPhone = New System.Windows.Forms.TextBox
        Me.TxtCellNo = New System.Windows.Forms.TextBox
        Me.CboCategory = New System.Windows.Forms.ComboBox
        Me.LblPhone = New System.Windows.Forms.Label
        Me.LblCellNo = New System.Windows.Forms.Label
        Me.LblPincode = New System.Windows.Forms.Label
        Me.LblCity = New System.Windows.Forms.Label
        Me.LblArea = New System.Windows.Forms.Label
        Me.LblDoorNo = New System.Windows.Forms.Label
        Me.LblAddress = New System.Windows.Forms.Label
        Me.LblSo = New System.Windows.Forms.Label
        Me.LblName = New System.Windows.Forms.Label
        Me.LblCategory = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.LblCo = New System.Windows.Forms.Label
        Me.TxtPanNo = New System.Windows.Forms.TextBox
        Me.chkSms = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.CboDistrict = New System.Windows.Forms.ComboBox
        Me.CboTaluca = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.ChkKycOnly = New System.Windows.Forms.CheckBox
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.TxtAadharNo = New System.Windows.Forms.TextBox
        Me.TxtGstNo = New System.Windows.Forms.TextBox
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.SKOpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog
        Me.SKPrint = New System.Drawing.Printing.PrintDocument
        Me.SKSaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.fraCustomer.SuspendLayout()
        CType(Me.PhotoPicture1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.GBPersonal.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblEmail
        '
        Me.LblEmail.AutoSize = True
        Me.LblEmail.BackColor = System.Drawing.Color.Transparent
        Me.LblEmail.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblEmail.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblEmail.ForeColor = System.Drawing.Color.Blue
        Me.LblEmail.Location = New System.Drawing.Point(1, 231)
        Me.LblEmail.Name = "LblEmail"
        Me.LblEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblEmail.Size = New System.Drawing.Size(48, 18)
        Me.LblEmail.TabIndex = 58
        Me.LblEmail.Text = "Email"
        '
        'CboCity
        '
        Me.CboCity.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboCity.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboCity.Location = New System.Drawing.Point(136, 486)
        Me.CboCity.Name = "CboCity"
        Me.CboCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboCity.Size = New System.Drawing.Size(374, 24)
        Me.CboCity.TabIndex = 31
        '
        'CboArea
        '
        Me.CboArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboArea.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboArea.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboArea.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboArea.Location = New System.Drawing.Point(136, 455)
        Me.CboArea.Name = "CboArea"
        Me.CboArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboArea.Size = New System.Drawing.Size(374, 24)
        Me.CboArea.TabIndex = 30
        '
        'TxtAddress1
        '
        Me.TxtAddress1.AcceptsReturn = True
        Me.TxtAddress1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAddress1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAddress1.Location = New System.Drawing.Point(237, 368)
        Me.TxtAddress1.MaxLength = 0
        Me.TxtAddress1.Name = "TxtAddress1"
        Me.TxtAddress1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress1.Size = New System.Drawing.Size(273, 22)
        Me.TxtAddress1.TabIndex = 27
        '
        'TxtSo
        '
        Me.TxtSo.AcceptsReturn = True
        Me.TxtSo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtSo.Location = New System.Drawing.Point(136, 142)
        Me.TxtSo.MaxLength = 0
        Me.TxtSo.Name = "TxtSo"
        Me.TxtSo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSo.Size = New System.Drawing.Size(374, 22)
        Me.TxtSo.TabIndex = 14
        '
        'CmdSave
        '
        Me.CmdSave.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSave.AutoEllipsis = True
        Me.CmdSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdSave.BackColor = System.Drawing.Color.Transparent
        Me.CmdSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.Enabled = False
        Me.CmdSave.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSave.ForeColor = System.Drawing.Color.Blue
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(80, 2)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(77, 25)
        Me.CmdSave.TabIndex = 1
        Me.CmdSave.Text = "&Save"
        Me.CmdSave.UseVisualStyleBackColor = False
        '
        'TxtDoorNo
        '
        Me.TxtDoorNo.AcceptsReturn = True
        Me.TxtDoorNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDoorNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDoorNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDoorNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDoorNo.Location = New System.Drawing.Point(136, 368)
        Me.TxtDoorNo.MaxLength = 0
        Me.TxtDoorNo.Name = "TxtDoorNo"
        Me.TxtDoorNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDoorNo.Size = New System.Drawing.Size(100, 22)
        Me.TxtDoorNo.TabIndex = 26
        '
        'TxtCo
        '
        Me.TxtCo.AcceptsReturn = True
        Me.TxtCo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCo.Location = New System.Drawing.Point(129, 11)
        Me.TxtCo.MaxLength = 0
        Me.TxtCo.Name = "TxtCo"
        Me.TxtCo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCo.Size = New System.Drawing.Size(456, 22)
        Me.TxtCo.TabIndex = 8
        Me.TxtCo.Visible = False
        '
        'TxtName
        '
        Me.TxtName.AcceptsReturn = True
        Me.TxtName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtName.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtName.Location = New System.Drawing.Point(136, 80)
        Me.TxtName.MaxLength = 0
        Me.TxtName.Name = "TxtName"
        Me.TxtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtName.Size = New System.Drawing.Size(374, 25)
        Me.TxtName.TabIndex = 7
        '
        'CmdView
        '
        Me.CmdView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.CmdView.Location = New System.Drawing.Point(314, 2)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(77, 25)
        Me.CmdView.TabIndex = 4
        Me.CmdView.Text = "&View"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'chkBadDebts
        '
        Me.chkBadDebts.BackColor = System.Drawing.Color.Transparent
        Me.chkBadDebts.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBadDebts.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBadDebts.ForeColor = System.Drawing.Color.Blue
        Me.chkBadDebts.Location = New System.Drawing.Point(701, 10)
        Me.chkBadDebts.Name = "chkBadDebts"
        Me.chkBadDebts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBadDebts.Size = New System.Drawing.Size(83, 25)
        Me.chkBadDebts.TabIndex = 10
        Me.chkBadDebts.Text = "Bad Debts"
        Me.chkBadDebts.UseVisualStyleBackColor = False
        Me.chkBadDebts.Visible = False
        '
        'TxtAddress2
        '
        Me.TxtAddress2.AcceptsReturn = True
        Me.TxtAddress2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAddress2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAddress2.Location = New System.Drawing.Point(136, 397)
        Me.TxtAddress2.MaxLength = 0
        Me.TxtAddress2.Name = "TxtAddress2"
        Me.TxtAddress2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress2.Size = New System.Drawing.Size(374, 22)
        Me.TxtAddress2.TabIndex = 28
        '
        'fraCustomer
        '
        Me.fraCustomer.BackColor = System.Drawing.Color.Transparent
        Me.fraCustomer.Controls.Add(Me.cusflx)
        Me.fraCustomer.Controls.Add(Me.TxtPictPath)
        Me.fraCustomer.Controls.Add(Me.PhotoPicture1)
        Me.fraCustomer.Controls.Add(Me.PhotoPicture)
        Me.fraCustomer.Controls.Add(Me.Panel2)
        Me.fraCustomer.Controls.Add(Me.TxtIFSCCode)
        Me.fraCustomer.Controls.Add(Me.TxtBankAcNo)
        Me.fraCustomer.Controls.Add(Me.TxtKYCNo)
        Me.fraCustomer.Controls.Add(Me.Label47)
        Me.fraCustomer.Controls.Add(Me.CboLocation)
        Me.fraCustomer.Controls.Add(Me.CboDesignation)
        Me.fraCustomer.Controls.Add(Me.CboDPBankName)
        Me.fraCustomer.Controls.Add(Me.CboBankName)
        Me.fraCustomer.Controls.Add(Me.ChkSameAddress)
        Me.fraCustomer.Controls.Add(Me.TxtIDProofNo)
        Me.fraCustomer.Controls.Add(Me.CboIDProofSubmited)
        Me.fraCustomer.Controls.Add(Me.Label46)
        Me.fraCustomer.Controls.Add(Me.Label45)
        Me.fraCustomer.Controls.Add(Me.Label43)
        Me.fraCustomer.Controls.Add(Me.TxtEmployerName)
        Me.fraCustomer.Controls.Add(Me.CboSalaryType)
        Me.fraCustomer.Controls.Add(Me.Label41)
        Me.fraCustomer.Controls.Add(Me.TxtOthers)
        Me.fraCustomer.Controls.Add(Me.CboOccupations)
        Me.fraCustomer.Controls.Add(Me.CboAnnualIncome)
        Me.fraCustomer.Controls.Add(Me.CboQualification)
        Me.fraCustomer.Controls.Add(Me.CboCaste)
        Me.fraCustomer.Controls.Add(Me.CboStateP)
        Me.fraCustomer.Controls.Add(Me.TxtAddress3P)
        Me.fraCustomer.Controls.Add(Me.TxtAddress2P)
        Me.fraCustomer.Controls.Add(Me.CboCityP)
        Me.fraCustomer.Controls.Add(Me.CboAreaP)
        Me.fraCustomer.Controls.Add(Me.TxtAddress1P)
        Me.fraCustomer.Controls.Add(Me.TxtDoorNoP)
        Me.fraCustomer.Controls.Add(Me.TxtPincodeP)
        Me.fraCustomer.Controls.Add(Me.CboDistrictP)
        Me.fraCustomer.Controls.Add(Me.CboTalucaP)
        Me.fraCustomer.Controls.Add(Me.TxtWhatsappNo)
        Me.fraCustomer.Controls.Add(Me.TxtGuardianRelationShip)
        Me.fraCustomer.Controls.Add(Me.TxtGuardianName)
        Me.fraCustomer.Controls.Add(Me.TxtChildrens)
        Me.fraCustomer.Controls.Add(Me.TxtSpouseName)
        Me.fraCustomer.Controls.Add(Me.TxtAge)
        Me.fraCustomer.Controls.Add(Me.DtpDOB)
        Me.fraCustomer.Controls.Add(Me.CboSeniorCitizen)
        Me.fraCustomer.Controls.Add(Me.CboMinor)
        Me.fraCustomer.Controls.Add(Me.CboMaritalStatus)
        Me.fraCustomer.Controls.Add(Me.CboGender)
        Me.fraCustomer.Controls.Add(Me.Label29)
        Me.fraCustomer.Controls.Add(Me.Label28)
        Me.fraCustomer.Controls.Add(Me.Label27)
        Me.fraCustomer.Controls.Add(Me.Label26)
        Me.fraCustomer.Controls.Add(Me.Label25)
        Me.fraCustomer.Controls.Add(Me.Label22)
        Me.fraCustomer.Controls.Add(Me.Label19)
        Me.fraCustomer.Controls.Add(Me.Label16)
        Me.fraCustomer.Controls.Add(Me.Label13)
        Me.fraCustomer.Controls.Add(Me.Label12)
        Me.fraCustomer.Controls.Add(Me.Label11)
        Me.fraCustomer.Controls.Add(Me.GBPersonal)
        Me.fraCustomer.Controls.Add(Me.CboState)
        Me.fraCustomer.Controls.Add(Me.Label34)
        Me.fraCustomer.Controls.Add(Me.CboAreaMaster)
        Me.fraCustomer.Controls.Add(Me.ChkDelete)
        Me.fraCustomer.Controls.Add(Me.Label7)
        Me.fraCustomer.Controls.Add(Me.cboAgent)
        Me.fraCustomer.Controls.Add(Me.ChkCredit)
        Me.fraCustomer.Controls.Add(Me.cbowholesalerate)
        Me.fraCustomer.Controls.Add(Me.Label4)
        Me.fraCustomer.Controls.Add(Me.CboSalutation)
        Me.fraCustomer.Controls.Add(Me.GroupBox1)
        Me.fraCustomer.Controls.Add(Me.CboReligion)
        Me.fraCustomer.Controls.Add(Me.LblReligion)
        Me.fraCustomer.Controls.Add(Me.TxtEmail)
        Me.fraCustomer.Controls.Add(Me.LblEmail)
        Me.fraCustomer.Controls.Add(Me.chkBadDebts)
        Me.fraCustomer.Controls.Add(Me.TxtAddress3)
        Me.fraCustomer.Controls.Add(Me.TxtAddress2)
        Me.fraCustomer.Controls.Add(Me.CboCity)
        Me.fraCustomer.Controls.Add(Me.CboArea)
        Me.fraCustomer.Controls.Add(Me.TxtAddress1)
        Me.fraCustomer.Controls.Add(Me.TxtDoorNo)
        Me.fraCustomer.Controls.Add(Me.TxtCo)
        Me.fraCustomer.Controls.Add(Me.TxtName)
        Me.fraCustomer.Controls.Add(Me.TxtSo)
        Me.fraCustomer.Controls.Add(Me.TxtPincode)
        Me.fraCustomer.Controls.Add(Me.TxtPhone)
        Me.fraCustomer.Controls.Add(Me.TxtCellNo)
        Me.fraCustomer.Controls.Add(Me.CboCategory)
        Me.fraCustomer.Controls.Add(Me.LblPhone)
        Me.fraCustomer.Controls.Add(Me.LblCellNo)
        Me.fraCustomer.Controls.Add(Me.LblPincode)
        Me.fraCustomer.Controls.Add(Me.LblCity)
        Me.fraCustomer.Controls.Add(Me.LblArea)
        Me.fraCustomer.Controls.Add(Me.LblDoorNo)
        Me.fraCustomer.Controls.Add(Me.LblAddress)
        Me.fraCustomer.Controls.Add(Me.LblSo)
        Me.fraCustomer.Controls.Add(Me.LblName)
        Me.fraCustomer.Controls.Add(Me.LblCategory)
        Me.fraCustomer.Controls.Add(Me.Label15)
        Me.fraCustomer.Controls.Add(Me.LblCo)
        Me.fraCustomer.Controls.Add(Me.TxtPanNo)
        Me.fraCustomer.Controls.Add(Me.chkSms)
        Me.fraCustomer.Controls.Add(Me.Label5)
        Me.fraCustomer.Controls.Add(Me.CboDistrict)
        Me.fraCustomer.Controls.Add(Me.CboTaluca)
        Me.fraCustomer.Controls.Add(Me.Label9)
        Me.fraCustomer.Controls.Add(Me.Label8)
        Me.fraCustomer.Controls.Add(Me.Label31)
        Me.fraCustomer.Controls.Add(Me.Label37)
        Me.fraCustomer.Controls.Add(Me.Label44)
        Me.fraCustomer.Controls.Add(Me.Label39)
        Me.fraCustomer.Controls.Add(Me.Label18)
        Me.fraCustomer.Controls.Add(Me.ChkKycOnly)
        Me.fraCustomer.Controls.Add(Me.Label48)
        Me.fraCustomer.Controls.Add(Me.Label24)
        Me.fraCustomer.Controls.Add(Me.Label10)
        Me.fraCustomer.Controls.Add(Me.Label30)
        Me.fraCustomer.Controls.Add(Me.Label33)
        Me.fraCustomer.Controls.Add(Me.Label32)
        Me.fraCustomer.Controls.Add(Me.Label36)
        Me.fraCustomer.Controls.Add(Me.Label35)
        Me.fraCustomer.Controls.Add(Me.Label50)
        Me.fraCustomer.Controls.Add(Me.Label23)
        Me.fraCustomer.Controls.Add(Me.Label6)
        Me.fraCustomer.Controls.Add(Me.Label21)
        Me.fraCustomer.Controls.Add(Me.Label20)
        Me.fraCustomer.Controls.Add(Me.Label17)
        Me.fraCustomer.Controls.Add(Me.Label14)
        Me.fraCustomer.Controls.Add(Me.Label38)
        Me.fraCustomer.Controls.Add(Me.Label40)
        Me.fraCustomer.Controls.Add(Me.Label42)
        Me.fraCustomer.Controls.Add(Me.TxtAadharNo)
        Me.fraCustomer.Controls.Add(Me.TxtGstNo)
        Me.fraCustomer.Controls.Add(Me.Label49)
        Me.fraCustomer.Controls.Add(Me.Label51)
        Me.fraCustomer.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraCustomer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraCustomer.Location = New System.Drawing.Point(4, -36)
        Me.fraCustomer.Name = "fraCustomer"
        Me.fraCustomer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraCustomer.Size = New System.Drawing.Size(1250, 770)
        Me.fraCustomer.TabIndex = 19
        Me.fraCustomer.TabStop = False
        '
        'cusflx
        '
        Me.cusflx.AllowColumnReorder = True
        Me.cusflx.AllowDrop = True
        Me.cusflx.AutoArrange = False
        Me.cusflx.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cusflx.BackgroundImageTiled = True
        Me.cusflx.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cusflx.ForeColor = System.Drawing.Color.Black
        Me.cusflx.FullRowSelect = True
        Me.cusflx.GridLines = True
        Me.cusflx.LabelEdit = True
        Me.cusflx.Location = New System.Drawing.Point(106, 496)
        Me.cusflx.MultiSelect = False
        Me.cusflx.Name = "cusflx"
        Me.cusflx.Size = New System.Drawing.Size(12, 169)
        Me.cusflx.TabIndex = 35
        Me.cusflx.UseCompatibleStateImageBehavior = False
        Me.cusflx.View = System.Windows.Forms.View.Details
        Me.cusflx.Visible = False
        '
        'TxtPictPath
        '
        Me.TxtPictPath.Location = New System.Drawing.Point(1004, 190)
        Me.TxtPictPath.Name = "TxtPictPath"
        Me.TxtPictPath.Size = New System.Drawing.Size(133, 20)
        Me.TxtPictPath.TabIndex = 321
        '
        'PhotoPicture1
        '
        Me.PhotoPicture1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture1.Image = CType(resources.GetObject("PhotoPicture1.Image"), System.Drawing.Image)
        Me.PhotoPicture1.Location = New System.Drawing.Point(1004, 40)
        Me.PhotoPicture1.Name = "PhotoPicture1"
        Me.PhotoPicture1.Size = New System.Drawing.Size(132, 148)
        Me.PhotoPicture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture1.TabIndex = 320
        Me.PhotoPicture1.TabStop = False
        Me.PhotoPicture1.Visible = False
        '
        'PhotoPicture
        '
        Me.PhotoPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture.Image = CType(resources.GetObject("PhotoPicture.Image"), System.Drawing.Image)
        Me.PhotoPicture.Location = New System.Drawing.Point(1004, 40)
        Me.PhotoPicture.Name = "PhotoPicture"
        Me.PhotoPicture.Size = New System.Drawing.Size(132, 148)
        Me.PhotoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture.TabIndex = 318
        Me.PhotoPicture.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.cmdFile)
        Me.Panel2.Controls.Add(Me.cmdSnap)
        Me.Panel2.Controls.Add(Me.cmdphotoclear)
        Me.Panel2.Controls.Add(Me.cmdCamara)
        Me.Panel2.Controls.Add(Me.cmdCloseCamara)
        Me.Panel2.Location = New System.Drawing.Point(1000, 213)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(141, 45)
        Me.Panel2.TabIndex = 319
        '
        'cmdFile
        '
        Me.cmdFile.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.cmdFile.Location = New System.Drawing.Point(5, 1)
        Me.cmdFile.Name = "cmdFile"
        Me.cmdFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFile.Size = New System.Drawing.Size(65, 22)
        Me.cmdFile.TabIndex = 250
        Me.cmdFile.Text = "File"
        Me.cmdFile.UseVisualStyleBackColor = False
        '
        'cmdSnap
        '
        Me.cmdSnap.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.cmdSnap.Location = New System.Drawing.Point(5, 22)
        Me.cmdSnap.Name = "cmdSnap"
        Me.cmdSnap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSnap.Size = New System.Drawing.Size(65, 22)
        Me.cmdSnap.TabIndex = 241
        Me.cmdSnap.Text = "Snap"
        Me.cmdSnap.UseVisualStyleBackColor = False
        '
        'cmdphotoclear
        '
        Me.cmdphotoclear.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.cmdphotoclear.Location = New System.Drawing.Point(72, 22)
        Me.cmdphotoclear.Name = "cmdphotoclear"
        Me.cmdphotoclear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdphotoclear.Size = New System.Drawing.Size(65, 22)
        Me.cmdphotoclear.TabIndex = 242
        Me.cmdphotoclear.Text = "Clear"
        Me.cmdphotoclear.UseVisualStyleBackColor = False
        '
        'cmdCamara
        '
        Me.cmdCamara.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.cmdCamara.Location = New System.Drawing.Point(72, 1)
        Me.cmdCamara.Name = "cmdCamara"
        Me.cmdCamara.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCamara.Size = New System.Drawing.Size(65, 22)
        Me.cmdCamara.TabIndex = 240
        Me.cmdCamara.Text = "Camara"
        Me.cmdCamara.UseVisualStyleBackColor = False
        '
        'cmdCloseCamara
        '
        Me.cmdCloseCamara.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCloseCamara.AutoEllipsis = True
        Me.cmdCloseCamara.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdCloseCamara.BackColor = System.Drawing.Color.LightGray
        Me.cmdCloseCamara.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdCloseCamara.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdCloseCamara.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdCloseCamara.FlatAppearance.BorderSize = 0
        Me.cmdCloseCamara.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdCloseCamara.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCloseCamara.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCloseCamara.Location = New System.Drawing.Point(73, 1)
        Me.cmdCloseCamara.Name = "cmdCloseCamara"
        Me.cmdCloseCamara.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCloseCamara.Size = New System.Drawing.Size(60, 22)
        Me.cmdCloseCamara.TabIndex = 248
        Me.cmdCloseCamara.Text = "Stop"
        Me.cmdCloseCamara.UseVisualStyleBackColor = False
        '
        'TxtIFSCCode
        '
        Me.TxtIFSCCode.AcceptsReturn = True
        Me.TxtIFSCCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtIFSCCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtIFSCCode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtIFSCCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtIFSCCode.Location = New System.Drawing.Point(624, 287)
        Me.TxtIFSCCode.MaxLength = 0
        Me.TxtIFSCCode.Name = "TxtIFSCCode"
        Me.TxtIFSCCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtIFSCCode.Size = New System.Drawing.Size(374, 22)
        Me.TxtIFSCCode.TabIndex = 314
        '
        'TxtBankAcNo
        '
        Me.TxtBankAcNo.AcceptsReturn = True
        Me.TxtBankAcNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBankAcNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtBankAcNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBankAcNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtBankAcNo.Location = New System.Drawing.Point(136, 287)
        Me.TxtBankAcNo.MaxLength = 0
        Me.TxtBankAcNo.Name = "TxtBankAcNo"
        Me.TxtBankAcNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtBankAcNo.Size = New System.Drawing.Size(374, 22)
        Me.TxtBankAcNo.TabIndex = 313
        '
        'TxtKYCNo
        '
        Me.TxtKYCNo.AcceptsReturn = True
        Me.TxtKYCNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtKYCNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtKYCNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtKYCNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtKYCNo.Location = New System.Drawing.Point(624, 44)
        Me.TxtKYCNo.MaxLength = 0
        Me.TxtKYCNo.Name = "TxtKYCNo"
        Me.TxtKYCNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtKYCNo.Size = New System.Drawing.Size(210, 22)
        Me.TxtKYCNo.TabIndex = 309
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.BackColor = System.Drawing.Color.Transparent
        Me.Label47.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label47.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.Blue
        Me.Label47.Location = New System.Drawing.Point(558, 46)
        Me.Label47.Name = "Label47"
        Me.Label47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label47.Size = New System.Drawing.Size(67, 18)
        Me.Label47.TabIndex = 310
        Me.Label47.Text = "KYC NO"
        '
        'CboLocation
        '
        Me.CboLocation.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboLocation.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboLocation.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboLocation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboLocation.Location = New System.Drawing.Point(624, 671)
        Me.CboLocation.Name = "CboLocation"
        Me.CboLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboLocation.Size = New System.Drawing.Size(374, 24)
        Me.CboLocation.TabIndex = 56
        '
        'CboDesignation
        '
        Me.CboDesignation.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDesignation.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboDesignation.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDesignation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboDesignation.Location = New System.Drawing.Point(136, 671)
        Me.CboDesignation.Name = "CboDesignation"
        Me.CboDesignation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboDesignation.Size = New System.Drawing.Size(374, 24)
        Me.CboDesignation.TabIndex = 55
        '
        'CboDPBankName
        '
        Me.CboDPBankName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDPBankName.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboDPBankName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDPBankName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboDPBankName.Location = New System.Drawing.Point(624, 257)
        Me.CboDPBankName.Name = "CboDPBankName"
        Me.CboDPBankName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboDPBankName.Size = New System.Drawing.Size(374, 24)
        Me.CboDPBankName.TabIndex = 25
        '
        'CboBankName
        '
        Me.CboBankName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBankName.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboBankName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBankName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboBankName.Location = New System.Drawing.Point(136, 257)
        Me.CboBankName.Name = "CboBankName"
        Me.CboBankName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboBankName.Size = New System.Drawing.Size(374, 24)
        Me.CboBankName.TabIndex = 24
        '
        'ChkSameAddress
        '
        Me.ChkSameAddress.AutoSize = True
        Me.ChkSameAddress.ForeColor = System.Drawing.Color.Blue
        Me.ChkSameAddress.Location = New System.Drawing.Point(626, 345)
        Me.ChkSameAddress.Name = "ChkSameAddress"
        Me.ChkSameAddress.Size = New System.Drawing.Size(166, 18)
        Me.ChkSameAddress.TabIndex = 36
        Me.ChkSameAddress.Text = "Same as Permanent Address"
        Me.ChkSameAddress.UseVisualStyleBackColor = True
        Me.ChkSameAddress.Visible = False
        '
        'TxtIDProofNo
        '
        Me.TxtIDProofNo.AcceptsReturn = True
        Me.TxtIDProofNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtIDProofNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtIDProofNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtIDProofNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtIDProofNo.Location = New System.Drawing.Point(624, 702)
        Me.TxtIDProofNo.MaxLength = 0
        Me.TxtIDProofNo.Name = "TxtIDProofNo"
        Me.TxtIDProofNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtIDProofNo.Size = New System.Drawing.Size(374, 22)
        Me.TxtIDProofNo.TabIndex = 58
        '
        'CboIDProofSubmited
        '
        Me.CboIDProofSubmited.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboIDProofSubmited.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboIDProofSubmited.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboIDProofSubmited.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboIDProofSubmited.Location = New System.Drawing.Point(136, 701)
        Me.CboIDProofSubmited.Name = "CboIDProofSubmited"
        Me.CboIDProofSubmited.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboIDProofSubmited.Size = New System.Drawing.Size(374, 24)
        Me.CboIDProofSubmited.TabIndex = 57
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label46.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(509, 704)
        Me.Label46.Name = "Label46"
        Me.Label46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label46.Size = New System.Drawing.Size(89, 18)
        Me.Label46.TabIndex = 308
        Me.Label46.Text = "ID Proof No"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label45.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.Blue
        Me.Label45.Location = New System.Drawing.Point(1, 704)
        Me.Label45.Name = "Label45"
        Me.Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label45.Size = New System.Drawing.Size(136, 18)
        Me.Label45.TabIndex = 307
        Me.Label45.Text = "ID Proof Submited"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label43.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Blue
        Me.Label43.Location = New System.Drawing.Point(1, 674)
        Me.Label43.Name = "Label43"
        Me.Label43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label43.Size = New System.Drawing.Size(92, 18)
        Me.Label43.TabIndex = 304
        Me.Label43.Text = "Designation"
        '
        'TxtEmployerName
        '
        Me.TxtEmployerName.AcceptsReturn = True
        Me.TxtEmployerName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtEmployerName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtEmployerName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEmployerName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtEmployerName.Location = New System.Drawing.Point(624, 642)
        Me.TxtEmployerName.MaxLength = 0
        Me.TxtEmployerName.Name = "TxtEmployerName"
        Me.TxtEmployerName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtEmployerName.Size = New System.Drawing.Size(374, 22)
        Me.TxtEmployerName.TabIndex = 54
        '
        'CboSalaryType
        '
        Me.CboSalaryType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSalaryType.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboSalaryType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSalaryType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboSalaryType.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSalaryType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboSalaryType.Location = New System.Drawing.Point(136, 641)
        Me.CboSalaryType.Name = "CboSalaryType"
        Me.CboSalaryType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboSalaryType.Size = New System.Drawing.Size(374, 24)
        Me.CboSalaryType.TabIndex = 53
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label41.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.Blue
        Me.Label41.Location = New System.Drawing.Point(1, 644)
        Me.Label41.Name = "Label41"
        Me.Label41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label41.Size = New System.Drawing.Size(89, 18)
        Me.Label41.TabIndex = 299
        Me.Label41.Text = "Salary Type"
        '
        'TxtOthers
        '
        Me.TxtOthers.AcceptsReturn = True
        Me.TxtOthers.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOthers.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtOthers.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOthers.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtOthers.Location = New System.Drawing.Point(624, 611)
        Me.TxtOthers.MaxLength = 0
        Me.TxtOthers.Name = "TxtOthers"
        Me.TxtOthers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtOthers.Size = New System.Drawing.Size(374, 22)
        Me.TxtOthers.TabIndex = 52
        '
        'CboOccupations
        '
        Me.CboOccupations.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboOccupations.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboOccupations.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboOccupations.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboOccupations.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboOccupations.Location = New System.Drawing.Point(356, 610)
        Me.CboOccupations.Name = "CboOccupations"
        Me.CboOccupations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboOccupations.Size = New System.Drawing.Size(154, 24)
        Me.CboOccupations.TabIndex = 51
        '
        'CboAnnualIncome
        '
        Me.CboAnnualIncome.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboAnnualIncome.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboAnnualIncome.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboAnnualIncome.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboAnnualIncome.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboAnnualIncome.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboAnnualIncome.Location = New System.Drawing.Point(136, 610)
        Me.CboAnnualIncome.Name = "CboAnnualIncome"
        Me.CboAnnualIncome.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboAnnualIncome.Size = New System.Drawing.Size(169, 24)
        Me.CboAnnualIncome.TabIndex = 50
        '
        'CboQualification
        '
        Me.CboQualification.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboQualification.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboQualification.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboQualification.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboQualification.Location = New System.Drawing.Point(624, 579)
        Me.CboQualification.Name = "CboQualification"
        Me.CboQualification.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboQualification.Size = New System.Drawing.Size(374, 24)
        Me.CboQualification.TabIndex = 49
        '
        'CboCaste
        '
        Me.CboCaste.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCaste.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboCaste.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCaste.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboCaste.Location = New System.Drawing.Point(356, 579)
        Me.CboCaste.Name = "CboCaste"
        Me.CboCaste.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboCaste.Size = New System.Drawing.Size(154, 24)
        Me.CboCaste.TabIndex = 48
        '
        'CboStateP
        '
        Me.CboStateP.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStateP.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboStateP.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboStateP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboStateP.Location = New System.Drawing.Point(624, 548)
        Me.CboStateP.Name = "CboStateP"
        Me.CboStateP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboStateP.Size = New System.Drawing.Size(169, 24)
        Me.CboStateP.TabIndex = 45
        '
        'TxtAddress3P
        '
        Me.TxtAddress3P.AcceptsReturn = True
        Me.TxtAddress3P.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAddress3P.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress3P.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress3P.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAddress3P.Location = New System.Drawing.Point(624, 426)
        Me.TxtAddress3P.MaxLength = 0
        Me.TxtAddress3P.Name = "TxtAddress3P"
        Me.TxtAddress3P.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress3P.Size = New System.Drawing.Size(374, 22)
        Me.TxtAddress3P.TabIndex = 40
        '
        'TxtAddress2P
        '
        Me.TxtAddress2P.AcceptsReturn = True
        Me.TxtAddress2P.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAddress2P.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress2P.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress2P.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAddress2P.Location = New System.Drawing.Point(624, 397)
        Me.TxtAddress2P.MaxLength = 0
        Me.TxtAddress2P.Name = "TxtAddress2P"
        Me.TxtAddress2P.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress2P.Size = New System.Drawing.Size(374, 22)
        Me.TxtAddress2P.TabIndex = 39
        '
        'CboCityP
        '
        Me.CboCityP.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCityP.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboCityP.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCityP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboCityP.Location = New System.Drawing.Point(624, 486)
        Me.CboCityP.Name = "CboCityP"
        Me.CboCityP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboCityP.Size = New System.Drawing.Size(374, 24)
        Me.CboCityP.TabIndex = 42
        '
        'CboAreaP
        '
        Me.CboAreaP.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboAreaP.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboAreaP.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboAreaP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboAreaP.Location = New System.Drawing.Point(624, 455)
        Me.CboAreaP.Name = "CboAreaP"
        Me.CboAreaP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboAreaP.Size = New System.Drawing.Size(374, 24)
        Me.CboAreaP.TabIndex = 41
        '
        'TxtAddress1P
        '
        Me.TxtAddress1P.AcceptsReturn = True
        Me.TxtAddress1P.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAddress1P.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress1P.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress1P.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAddress1P.Location = New System.Drawing.Point(725, 368)
        Me.TxtAddress1P.MaxLength = 0
        Me.TxtAddress1P.Name = "TxtAddress1P"
        Me.TxtAddress1P.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress1P.Size = New System.Drawing.Size(273, 22)
        Me.TxtAddress1P.TabIndex = 38
        '
        'TxtDoorNoP
        '
        Me.TxtDoorNoP.AcceptsReturn = True
        Me.TxtDoorNoP.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDoorNoP.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDoorNoP.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDoorNoP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDoorNoP.Location = New System.Drawing.Point(624, 368)
        Me.TxtDoorNoP.MaxLength = 0
        Me.TxtDoorNoP.Name = "TxtDoorNoP"
        Me.TxtDoorNoP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDoorNoP.Size = New System.Drawing.Size(100, 22)
        Me.TxtDoorNoP.TabIndex = 37
        '
        'TxtPincodeP
        '
        Me.TxtPincodeP.AcceptsReturn = True
        Me.TxtPincodeP.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPincodeP.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPincodeP.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPincodeP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPincodeP.Location = New System.Drawing.Point(844, 549)
        Me.TxtPincodeP.MaxLength = 0
        Me.TxtPincodeP.Name = "TxtPincodeP"
        Me.TxtPincodeP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPincodeP.Size = New System.Drawing.Size(154, 22)
        Me.TxtPincodeP.TabIndex = 46
        '
        'CboDistrictP
        '
        Me.CboDistrictP.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDistrictP.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboDistrictP.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDistrictP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboDistrictP.Location = New System.Drawing.Point(844, 517)
        Me.CboDistrictP.Name = "CboDistrictP"
        Me.CboDistrictP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboDistrictP.Size = New System.Drawing.Size(154, 24)
        Me.CboDistrictP.TabIndex = 44
        '
        'CboTalucaP
        '
        Me.CboTalucaP.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTalucaP.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboTalucaP.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTalucaP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboTalucaP.Location = New System.Drawing.Point(624, 517)
        Me.CboTalucaP.Name = "CboTalucaP"
        Me.CboTalucaP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboTalucaP.Size = New System.Drawing.Size(169, 24)
        Me.CboTalucaP.TabIndex = 43
        '
        'TxtWhatsappNo
        '
        Me.TxtWhatsappNo.AcceptsReturn = True
        Me.TxtWhatsappNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWhatsappNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtWhatsappNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWhatsappNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtWhatsappNo.Location = New System.Drawing.Point(624, 200)
        Me.TxtWhatsappNo.MaxLength = 0
        Me.TxtWhatsappNo.Name = "TxtWhatsappNo"
        Me.TxtWhatsappNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtWhatsappNo.Size = New System.Drawing.Size(374, 22)
        Me.TxtWhatsappNo.TabIndex = 21
        '
        'TxtGuardianRelationShip
        '
        Me.TxtGuardianRelationShip.AcceptsReturn = True
        Me.TxtGuardianRelationShip.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtGuardianRelationShip.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtGuardianRelationShip.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGuardianRelationShip.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtGuardianRelationShip.Location = New System.Drawing.Point(624, 171)
        Me.TxtGuardianRelationShip.MaxLength = 0
        Me.TxtGuardianRelationShip.Name = "TxtGuardianRelationShip"
        Me.TxtGuardianRelationShip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtGuardianRelationShip.Size = New System.Drawing.Size(374, 22)
        Me.TxtGuardianRelationShip.TabIndex = 18
        '
        'TxtGuardianName
        '
        Me.TxtGuardianName.AcceptsReturn = True
        Me.TxtGuardianName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtGuardianName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtGuardianName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGuardianName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtGuardianName.Location = New System.Drawing.Point(136, 171)
        Me.TxtGuardianName.MaxLength = 0
        Me.TxtGuardianName.Name = "TxtGuardianName"
        Me.TxtGuardianName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtGuardianName.Size = New System.Drawing.Size(374, 22)
        Me.TxtGuardianName.TabIndex = 17
        '
        'TxtChildrens
        '
        Me.TxtChildrens.AcceptsReturn = True
        Me.TxtChildrens.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChildrens.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtChildrens.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChildrens.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtChildrens.Location = New System.Drawing.Point(918, 142)
        Me.TxtChildrens.MaxLength = 0
        Me.TxtChildrens.Name = "TxtChildrens"
        Me.TxtChildrens.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtChildrens.Size = New System.Drawing.Size(80, 22)
        Me.TxtChildrens.TabIndex = 16
        '
        'TxtSpouseName
        '
        Me.TxtSpouseName.AcceptsReturn = True
        Me.TxtSpouseName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSpouseName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtSpouseName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSpouseName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtSpouseName.Location = New System.Drawing.Point(624, 142)
        Me.TxtSpouseName.MaxLength = 0
        Me.TxtSpouseName.Name = "TxtSpouseName"
        Me.TxtSpouseName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtSpouseName.Size = New System.Drawing.Size(210, 22)
        Me.TxtSpouseName.TabIndex = 15
        '
        'TxtAge
        '
        Me.TxtAge.AcceptsReturn = True
        Me.TxtAge.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAge.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAge.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAge.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAge.Location = New System.Drawing.Point(918, 112)
        Me.TxtAge.MaxLength = 0
        Me.TxtAge.Name = "TxtAge"
        Me.TxtAge.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAge.Size = New System.Drawing.Size(80, 22)
        Me.TxtAge.TabIndex = 13
        '
        'DtpDOB
        '
        Me.DtpDOB.CustomFormat = "dd/MMM/yyyy"
        Me.DtpDOB.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpDOB.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDOB.Location = New System.Drawing.Point(624, 112)
        Me.DtpDOB.Name = "DtpDOB"
        Me.DtpDOB.Size = New System.Drawing.Size(210, 22)
        Me.DtpDOB.TabIndex = 12
        '
        'CboSeniorCitizen
        '
        Me.CboSeniorCitizen.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSeniorCitizen.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboSeniorCitizen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSeniorCitizen.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboSeniorCitizen.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSeniorCitizen.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboSeniorCitizen.Location = New System.Drawing.Point(399, 111)
        Me.CboSeniorCitizen.Name = "CboSeniorCitizen"
        Me.CboSeniorCitizen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboSeniorCitizen.Size = New System.Drawing.Size(111, 24)
        Me.CboSeniorCitizen.TabIndex = 11
        '
        'CboMinor
        '
        Me.CboMinor.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMinor.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboMinor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboMinor.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboMinor.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboMinor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboMinor.Location = New System.Drawing.Point(918, 80)
        Me.CboMinor.Name = "CboMinor"
        Me.CboMinor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboMinor.Size = New System.Drawing.Size(80, 24)
        Me.CboMinor.TabIndex = 9
        '
        'CboMaritalStatus
        '
        Me.CboMaritalStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMaritalStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboMaritalStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboMaritalStatus.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboMaritalStatus.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboMaritalStatus.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboMaritalStatus.Location = New System.Drawing.Point(136, 111)
        Me.CboMaritalStatus.Name = "CboMaritalStatus"
        Me.CboMaritalStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboMaritalStatus.Size = New System.Drawing.Size(158, 24)
        Me.CboMaritalStatus.TabIndex = 10
        '
        'CboGender
        '
        Me.CboGender.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboGender.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboGender.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboGender.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboGender.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboGender.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboGender.Location = New System.Drawing.Point(624, 80)
        Me.CboGender.Name = "CboGender"
        Me.CboGender.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboGender.Size = New System.Drawing.Size(210, 24)
        Me.CboGender.TabIndex = 8
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(1, 613)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(109, 18)
        Me.Label29.TabIndex = 260
        Me.Label29.Text = "Annual Income"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(509, 582)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(94, 18)
        Me.Label28.TabIndex = 259
        Me.Label28.Text = "Qualification"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(302, 582)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(50, 18)
        Me.Label27.TabIndex = 258
        Me.Label27.Text = "Caste"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(819, 344)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(179, 18)
        Me.Label26.TabIndex = 257
        Me.Label26.Text = "Communication Address"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(136, 344)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(146, 18)
        Me.Label25.TabIndex = 256
        Me.Label25.Text = "Permanent Address"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(1, 260)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(90, 18)
        Me.Label22.TabIndex = 253
        Me.Label22.Text = "Bank Name"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(1, 171)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(135, 18)
        Me.Label19.TabIndex = 250
        Me.Label19.Text = "Name of Guardian"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(857, 114)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(37, 18)
        Me.Label16.TabIndex = 247
        Me.Label16.Text = "Age"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(293, 114)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(106, 18)
        Me.Label13.TabIndex = 245
        Me.Label13.Text = "Senior Citizen"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(1, 114)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(103, 18)
        Me.Label12.TabIndex = 244
        Me.Label12.Text = "Marital Status"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(852, 83)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(47, 18)
        Me.Label11.TabIndex = 243
        Me.Label11.Text = "Minor"
        '
        'GBPersonal
        '
        Me.GBPersonal.BackColor = System.Drawing.Color.Transparent
        Me.GBPersonal.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GBPersonal.Controls.Add(Me.Label3)
        Me.GBPersonal.Controls.Add(Me.cbomember)
        Me.GBPersonal.Controls.Add(Me.lblMember)
        Me.GBPersonal.Controls.Add(Me.ChildBirth)
        Me.GBPersonal.Controls.Add(Me.CboOccupation)
        Me.GBPersonal.Controls.Add(Me.CboBloodGroup)
        Me.GBPersonal.Controls.Add(Me.LblBloodGroup)
        Me.GBPersonal.Controls.Add(Me.LblOccupation)
        Me.GBPersonal.Controls.Add(Me.DtpChildDob)
        Me.GBPersonal.Controls.Add(Me.DtpWeddingDate)
        Me.GBPersonal.Controls.Add(Me.Label2)
        Me.GBPersonal.Controls.Add(Me.Label1)
        Me.GBPersonal.Controls.Add(Me.TxtChildName)
        Me.GBPersonal.Controls.Add(Me.LblChildName)
        Me.GBPersonal.Controls.Add(Me.LblChildBirthDate)
        Me.GBPersonal.Controls.Add(Me.LblWeddingDate)
        Me.GBPersonal.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBPersonal.ForeColor = System.Drawing.Color.Blue
        Me.GBPersonal.Location = New System.Drawing.Point(508, 179)
        Me.GBPersonal.Name = "GBPersonal"
        Me.GBPersonal.Size = New System.Drawing.Size(3, 24)
        Me.GBPersonal.TabIndex = 97
        Me.GBPersonal.TabStop = False
        Me.GBPersonal.Text = "******************  Personal Details  ****************** ***********************" & _
            "************************************"
        Me.GBPersonal.Visible = False
        '
        'Label3
        '
        Me.Label3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(110, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(114, 14)
        Me.Label3.TabIndex = 98
        Me.Label3.Text = "Press Escape to Save"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbomember
        '
        Me.cbomember.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cbomember.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbomember.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbomember.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbomember.Location = New System.Drawing.Point(111, 46)
        Me.cbomember.Name = "cbomember"
        Me.cbomember.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbomember.Size = New System.Drawing.Size(202, 24)
        Me.cbomember.TabIndex = 96
        '
        'lblMember
        '
        Me.lblMember.AutoSize = True
        Me.lblMember.BackColor = System.Drawing.Color.Transparent
        Me.lblMember.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMember.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMember.ForeColor = System.Drawing.Color.Blue
        Me.lblMember.Location = New System.Drawing.Point(8, 49)
        Me.lblMember.Name = "lblMember"
        Me.lblMember.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMember.Size = New System.Drawing.Size(55, 16)
        Me.lblMember.TabIndex = 97
        Me.lblMember.Text = "Member"
        '
        'ChildBirth
        '
        Me.ChildBirth.AllowColumnReorder = True
        Me.ChildBirth.AllowDrop = True
        Me.ChildBirth.AutoArrange = False
        Me.ChildBirth.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ChildBirth.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChildBirth.ForeColor = System.Drawing.Color.Black
        Me.ChildBirth.FullRowSelect = True
        Me.ChildBirth.GridLines = True
        Me.ChildBirth.LabelEdit = True
        Me.ChildBirth.Location = New System.Drawing.Point(11, 237)
        Me.ChildBirth.MultiSelect = False
        Me.ChildBirth.Name = "ChildBirth"
        Me.ChildBirth.Size = New System.Drawing.Size(301, 132)
        Me.ChildBirth.TabIndex = 95
        Me.ChildBirth.UseCompatibleStateImageBehavior = False
        Me.ChildBirth.View = System.Windows.Forms.View.Details
        '
        'CboOccupation
        '
        Me.CboOccupation.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboOccupation.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboOccupation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboOccupation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboOccupation.Location = New System.Drawing.Point(111, 174)
        Me.CboOccupation.Name = "CboOccupation"
        Me.CboOccupation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboOccupation.Size = New System.Drawing.Size(202, 24)
        Me.CboOccupation.TabIndex = 90
        '
        'CboBloodGroup
        '
        Me.CboBloodGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBloodGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboBloodGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBloodGroup.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboBloodGroup.Location = New System.Drawing.Point(111, 141)
        Me.CboBloodGroup.Name = "CboBloodGroup"
        Me.CboBloodGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboBloodGroup.Size = New System.Drawing.Size(202, 24)
        Me.CboBloodGroup.TabIndex = 89
        '
        'LblBloodGroup
        '
        Me.LblBloodGroup.AutoSize = True
        Me.LblBloodGroup.BackColor = System.Drawing.Color.Transparent
        Me.LblBloodGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblBloodGroup.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblBloodGroup.ForeColor = System.Drawing.Color.Blue
        Me.LblBloodGroup.Location = New System.Drawing.Point(8, 143)
        Me.LblBloodGroup.Name = "LblBloodGroup"
        Me.LblBloodGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblBloodGroup.Size = New System.Drawing.Size(76, 16)
        Me.LblBloodGroup.TabIndex = 94
        Me.LblBloodGroup.Text = "BloodGroup"
        '
        'LblOccupation
        '
        Me.LblOccupation.AutoSize = True
        Me.LblOccupation.BackColor = System.Drawing.Color.Transparent
        Me.LblOccupation.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblOccupation.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOccupation.ForeColor = System.Drawing.Color.Blue
        Me.LblOccupation.Location = New System.Drawing.Point(8, 176)
        Me.LblOccupation.Name = "LblOccupation"
        Me.LblOccupation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblOccupation.Size = New System.Drawing.Size(74, 16)
        Me.LblOccupation.TabIndex = 91
        Me.LblOccupation.Text = "Occupation"
        '
        'DtpChildDob
        '
        Me.DtpChildDob.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DtpChildDob.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpChildDob.Location = New System.Drawing.Point(111, 110)
        Me.DtpChildDob.Mask = "##-##-####"
        Me.DtpChildDob.Name = "DtpChildDob"
        Me.DtpChildDob.Size = New System.Drawing.Size(85, 22)
        Me.DtpChildDob.TabIndex = 28
        Me.DtpChildDob.ValidatingType = GetType(Date)
        '
        'DtpWeddingDate
        '
        Me.DtpWeddingDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DtpWeddingDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpWeddingDate.Location = New System.Drawing.Point(110, 207)
        Me.DtpWeddingDate.Mask = "##-##-####"
        Me.DtpWeddingDate.Name = "DtpWeddingDate"
        Me.DtpWeddingDate.Size = New System.Drawing.Size(85, 22)
        Me.DtpWeddingDate.TabIndex = 24
        Me.DtpWeddingDate.ValidatingType = GetType(Date)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(223, 112)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(92, 16)
        Me.Label2.TabIndex = 80
        Me.Label2.Text = "DD/MM/YYYY"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(223, 210)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(92, 16)
        Me.Label1.TabIndex = 79
        Me.Label1.Text = "DD/MM/YYYY"
        '
        'TxtChildName
        '
        Me.TxtChildName.AcceptsReturn = True
        Me.TxtChildName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChildName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtChildName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChildName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtChildName.Location = New System.Drawing.Point(111, 79)
        Me.TxtChildName.MaxLength = 0
        Me.TxtChildName.Name = "TxtChildName"
        Me.TxtChildName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtChildName.Size = New System.Drawing.Size(200, 22)
        Me.TxtChildName.TabIndex = 27
        '
        'LblChildName
        '
        Me.LblChildName.AutoSize = True
        Me.LblChildName.BackColor = System.Drawing.Color.Transparent
        Me.LblChildName.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblChildName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblChildName.ForeColor = System.Drawing.Color.Blue
        Me.LblChildName.Location = New System.Drawing.Point(8, 81)
        Me.LblChildName.Name = "LblChildName"
        Me.LblChildName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblChildName.Size = New System.Drawing.Size(93, 16)
        Me.LblChildName.TabIndex = 65
        Me.LblChildName.Text = "Member Name"
        '
        'LblChildBirthDate
        '
        Me.LblChildBirthDate.AutoSize = True
        Me.LblChildBirthDate.BackColor = System.Drawing.Color.Transparent
        Me.LblChildBirthDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblChildBirthDate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblChildBirthDate.ForeColor = System.Drawing.Color.Blue
        Me.LblChildBirthDate.Location = New System.Drawing.Point(8, 112)
        Me.LblChildBirthDate.Name = "LblChildBirthDate"
        Me.LblChildBirthDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblChildBirthDate.Size = New System.Drawing.Size(87, 16)
        Me.LblChildBirthDate.TabIndex = 64
        Me.LblChildBirthDate.Text = "Member DOB"
        '
        'LblWeddingDate
        '
        Me.LblWeddingDate.AutoSize = True
        Me.LblWeddingDate.BackColor = System.Drawing.Color.Transparent
        Me.LblWeddingDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblWeddingDate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblWeddingDate.ForeColor = System.Drawing.Color.Blue
        Me.LblWeddingDate.Location = New System.Drawing.Point(8, 210)
        Me.LblWeddingDate.Name = "LblWeddingDate"
        Me.LblWeddingDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblWeddingDate.Size = New System.Drawing.Size(90, 16)
        Me.LblWeddingDate.TabIndex = 63
        Me.LblWeddingDate.Text = "Wedding Date"
        '
        'CboState
        '
        Me.CboState.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboState.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboState.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboState.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboState.Location = New System.Drawing.Point(136, 548)
        Me.CboState.Name = "CboState"
        Me.CboState.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboState.Size = New System.Drawing.Size(169, 24)
        Me.CboState.TabIndex = 34
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Blue
        Me.Label34.Location = New System.Drawing.Point(1, 552)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label34.Size = New System.Drawing.Size(53, 16)
        Me.Label34.TabIndex = 237
        Me.Label34.Text = "STATE"
        '
        'CboAreaMaster
        '
        Me.CboAreaMaster.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboAreaMaster.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboAreaMaster.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboAreaMaster.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboAreaMaster.Location = New System.Drawing.Point(110, 790)
        Me.CboAreaMaster.Name = "CboAreaMaster"
        Me.CboAreaMaster.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboAreaMaster.Size = New System.Drawing.Size(456, 24)
        Me.CboAreaMaster.TabIndex = 219
        Me.CboAreaMaster.Visible = False
        '
        'ChkDelete
        '
        Me.ChkDelete.BackColor = System.Drawing.Color.Transparent
        Me.ChkDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkDelete.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkDelete.ForeColor = System.Drawing.Color.Blue
        Me.ChkDelete.Location = New System.Drawing.Point(593, 41)
        Me.ChkDelete.Name = "ChkDelete"
        Me.ChkDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkDelete.Size = New System.Drawing.Size(119, 33)
        Me.ChkDelete.TabIndex = 218
        Me.ChkDelete.Text = "With Deleted"
        Me.ChkDelete.UseVisualStyleBackColor = False
        Me.ChkDelete.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(10, 796)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(76, 18)
        Me.Label7.TabIndex = 194
        Me.Label7.Text = "Introducer"
        Me.Label7.Visible = False
        '
        'cboAgent
        '
        Me.cboAgent.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboAgent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAgent.FormattingEnabled = True
        Me.cboAgent.Location = New System.Drawing.Point(127, 795)
        Me.cboAgent.Name = "cboAgent"
        Me.cboAgent.Size = New System.Drawing.Size(456, 23)
        Me.cboAgent.TabIndex = 193
        Me.cboAgent.Visible = False
        '
        'ChkCredit
        '
        Me.ChkCredit.AutoSize = True
        Me.ChkCredit.ForeColor = System.Drawing.Color.Blue
        Me.ChkCredit.Location = New System.Drawing.Point(405, 645)
        Me.ChkCredit.Name = "ChkCredit"
        Me.ChkCredit.Size = New System.Drawing.Size(84, 18)
        Me.ChkCredit.TabIndex = 112
        Me.ChkCredit.Text = "Credit Allow"
        Me.ChkCredit.UseVisualStyleBackColor = True
        Me.ChkCredit.Visible = False
        '
        'cbowholesalerate
        '
        Me.cbowholesalerate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cbowholesalerate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbowholesalerate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbowholesalerate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbowholesalerate.Location = New System.Drawing.Point(127, 852)
        Me.cbowholesalerate.Name = "cbowholesalerate"
        Me.cbowholesalerate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbowholesalerate.Size = New System.Drawing.Size(372, 24)
        Me.cbowholesalerate.TabIndex = 110
        Me.cbowholesalerate.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(8, 858)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(54, 18)
        Me.Label4.TabIndex = 111
        Me.Label4.Text = "Others"
        Me.Label4.Visible = False
        '
        'CboSalutation
        '
        Me.CboSalutation.BackColor = System.Drawing.Color.White
        Me.CboSalutation.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboSalutation.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSalutation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboSalutation.Location = New System.Drawing.Point(60, 80)
        Me.CboSalutation.Name = "CboSalutation"
        Me.CboSalutation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboSalutation.Size = New System.Drawing.Size(76, 24)
        Me.CboSalutation.TabIndex = 6
        '
        'GroupBox1
        '
        Me.GroupBox1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox1.Controls.Add(Me.CmdPrint)
        Me.GroupBox1.Controls.Add(Me.CmdSave)
        Me.GroupBox1.Controls.Add(Me.CmdView)
        Me.GroupBox1.Controls.Add(Me.CmdAdd)
        Me.GroupBox1.Controls.Add(Me.CmdEdit)
        Me.GroupBox1.Controls.Add(Me.CmdDelete)
        Me.GroupBox1.Controls.Add(Me.CmdExit)
        Me.GroupBox1.Controls.Add(Me.cmdMain)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 41)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(550, 28)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'CmdPrint
        '
        Me.CmdPrint.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdPrint.AutoEllipsis = True
        Me.CmdPrint.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdPrint.BackColor = System.Drawing.Color.Transparent
        Me.CmdPrint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdPrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdPrint.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdPrint.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPrint.ForeColor = System.Drawing.Color.Blue
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(392, 2)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdPrint.Size = New System.Drawing.Size(77, 25)
        Me.CmdPrint.TabIndex = 99
        Me.CmdPrint.Text = "&Print"
        Me.CmdPrint.UseVisualStyleBackColor = False
        '
        'CmdAdd
        '
        Me.CmdAdd.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.CmdAdd.Location = New System.Drawing.Point(2, 2)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(77, 25)
        Me.CmdAdd.TabIndex = 0
        Me.CmdAdd.Text = "&Add"
        Me.CmdAdd.UseVisualStyleBackColor = False
        '
        'CmdEdit
        '
        Me.CmdEdit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdEdit.AutoEllipsis = True
        Me.CmdEdit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdEdit.BackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdEdit.Enabled = False
        Me.CmdEdit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdEdit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.ForeColor = System.Drawing.Color.Blue
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(158, 2)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(77, 25)
        Me.CmdEdit.TabIndex = 2
        Me.CmdEdit.Text = "&Edit"
        Me.CmdEdit.UseVisualStyleBackColor = False
        '
        'CmdDelete
        '
        Me.CmdDelete.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdDelete.AutoEllipsis = True
        Me.CmdDelete.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdDelete.BackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDelete.Enabled = False
        Me.CmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdDelete.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.ForeColor = System.Drawing.Color.Blue
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(236, 2)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(77, 25)
        Me.CmdDelete.TabIndex = 3
        Me.CmdDelete.Text = "&Delete"
        Me.CmdDelete.UseVisualStyleBackColor = False
        '
        'CmdExit
        '
        Me.CmdExit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.CmdExit.Location = New System.Drawing.Point(470, 2)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(77, 25)
        Me.CmdExit.TabIndex = 5
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'cmdMain
        '
        Me.cmdMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMain.AutoEllipsis = True
        Me.cmdMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdMain.BackColor = System.Drawing.Color.Transparent
        Me.cmdMain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdMain.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMain.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdMain.FlatAppearance.BorderSize = 0
        Me.cmdMain.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.cmdMain.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdMain.Location = New System.Drawing.Point(53, 25)
        Me.cmdMain.Name = "cmdMain"
        Me.cmdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMain.Size = New System.Drawing.Size(18, 10)
        Me.cmdMain.TabIndex = 98
        Me.cmdMain.Text = "Main"
        Me.cmdMain.UseVisualStyleBackColor = False
        '
        'CboReligion
        '
        Me.CboReligion.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboReligion.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboReligion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboReligion.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboReligion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboReligion.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboReligion.Location = New System.Drawing.Point(136, 579)
        Me.CboReligion.Name = "CboReligion"
        Me.CboReligion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboReligion.Size = New System.Drawing.Size(169, 24)
        Me.CboReligion.TabIndex = 47
        '
        'LblReligion
        '
        Me.LblReligion.AutoSize = True
        Me.LblReligion.BackColor = System.Drawing.Color.Transparent
        Me.LblReligion.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblReligion.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblReligion.ForeColor = System.Drawing.Color.Blue
        Me.LblReligion.Location = New System.Drawing.Point(1, 582)
        Me.LblReligion.Name = "LblReligion"
        Me.LblReligion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblReligion.Size = New System.Drawing.Size(65, 18)
        Me.LblReligion.TabIndex = 67
        Me.LblReligion.Text = "Religion"
        '
        'TxtEmail
        '
        Me.TxtEmail.AcceptsReturn = True
        Me.TxtEmail.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtEmail.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtEmail.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEmail.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtEmail.Location = New System.Drawing.Point(136, 229)
        Me.TxtEmail.MaxLength = 0
        Me.TxtEmail.Name = "TxtEmail"
        Me.TxtEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtEmail.Size = New System.Drawing.Size(374, 22)
        Me.TxtEmail.TabIndex = 22
        '
        'TxtAddress3
        '
        Me.TxtAddress3.AcceptsReturn = True
        Me.TxtAddress3.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAddress3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAddress3.Location = New System.Drawing.Point(136, 426)
        Me.TxtAddress3.MaxLength = 0
        Me.TxtAddress3.Name = "TxtAddress3"
        Me.TxtAddress3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress3.Size = New System.Drawing.Size(374, 22)
        Me.TxtAddress3.TabIndex = 29
        '
        'TxtPincode
        '
        Me.TxtPincode.AcceptsReturn = True
        Me.TxtPincode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPincode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPincode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPincode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPincode.Location = New System.Drawing.Point(356, 549)
        Me.TxtPincode.MaxLength = 0
        Me.TxtPincode.Name = "TxtPincode"
        Me.TxtPincode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPincode.Size = New System.Drawing.Size(154, 22)
        Me.TxtPincode.TabIndex = 35
        '
        'TxtPhone
        '
        Me.TxtPhone.AcceptsReturn = True
        Me.TxtPhone.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPhone.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPhone.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPhone.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPhone.Location = New System.Drawing.Point(136, 200)
        Me.TxtPhone.MaxLength = 0
        Me.TxtPhone.Name = "TxtPhone"
        Me.TxtPhone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPhone.Size = New System.Drawing.Size(158, 22)
        Me.TxtPhone.TabIndex = 19
        '
        'TxtCellNo
        '
        Me.TxtCellNo.AcceptsReturn = True
        Me.TxtCellNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCellNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCellNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCellNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCellNo.Location = New System.Drawing.Point(356, 200)
        Me.TxtCellNo.MaxLength = 0
        Me.TxtCellNo.Name = "TxtCellNo"
        Me.TxtCellNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCellNo.Size = New System.Drawing.Size(154, 22)
        Me.TxtCellNo.TabIndex = 20
        '
        'CboCategory
        '
        Me.CboCategory.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCategory.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboCategory.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCategory.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboCategory.Location = New System.Drawing.Point(127, 766)
        Me.CboCategory.Name = "CboCategory"
        Me.CboCategory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboCategory.Size = New System.Drawing.Size(456, 24)
        Me.CboCategory.TabIndex = 19
        Me.CboCategory.Visible = False
        '
        'LblPhone
        '
        Me.LblPhone.AutoSize = True
        Me.LblPhone.BackColor = System.Drawing.Color.Transparent
        Me.LblPhone.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblPhone.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPhone.ForeColor = System.Drawing.Color.Blue
        Me.LblPhone.Location = New System.Drawing.Point(1, 202)
        Me.LblPhone.Name = "LblPhone"
        Me.LblPhone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblPhone.Size = New System.Drawing.Size(53, 18)
        Me.LblPhone.TabIndex = 30
        Me.LblPhone.Text = "Phone"
        '
        'LblCellNo
        '
        Me.LblCellNo.AutoSize = True
        Me.LblCellNo.BackColor = System.Drawing.Color.Transparent
        Me.LblCellNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCellNo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCellNo.ForeColor = System.Drawing.Color.Blue
        Me.LblCellNo.Location = New System.Drawing.Point(293, 202)
        Me.LblCellNo.Name = "LblCellNo"
        Me.LblCellNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCellNo.Size = New System.Drawing.Size(59, 18)
        Me.LblCellNo.TabIndex = 29
        Me.LblCellNo.Text = "Cell No"
        '
        'LblPincode
        '
        Me.LblPincode.AutoSize = True
        Me.LblPincode.BackColor = System.Drawing.Color.Transparent
        Me.LblPincode.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblPincode.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPincode.ForeColor = System.Drawing.Color.Blue
        Me.LblPincode.Location = New System.Drawing.Point(302, 551)
        Me.LblPincode.Name = "LblPincode"
        Me.LblPincode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblPincode.Size = New System.Drawing.Size(66, 18)
        Me.LblPincode.TabIndex = 28
        Me.LblPincode.Text = "Pincode"
        '
        'LblCity
        '
        Me.LblCity.AutoSize = True
        Me.LblCity.BackColor = System.Drawing.Color.Transparent
        Me.LblCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCity.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCity.ForeColor = System.Drawing.Color.Blue
        Me.LblCity.Location = New System.Drawing.Point(1, 489)
        Me.LblCity.Name = "LblCity"
        Me.LblCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCity.Size = New System.Drawing.Size(35, 18)
        Me.LblCity.TabIndex = 27
        Me.LblCity.Text = "City"
        '
        'LblArea
        '
        Me.LblArea.AutoSize = True
        Me.LblArea.BackColor = System.Drawing.Color.Transparent
        Me.LblArea.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblArea.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblArea.ForeColor = System.Drawing.Color.Blue
        Me.LblArea.Location = New System.Drawing.Point(1, 458)
        Me.LblArea.Name = "LblArea"
        Me.LblArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblArea.Size = New System.Drawing.Size(42, 18)
        Me.LblArea.TabIndex = 26
        Me.LblArea.Text = "Area"
        '
        'LblDoorNo
        '
        Me.LblDoorNo.AutoSize = True
        Me.LblDoorNo.BackColor = System.Drawing.Color.Transparent
        Me.LblDoorNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblDoorNo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDoorNo.ForeColor = System.Drawing.Color.Blue
        Me.LblDoorNo.Location = New System.Drawing.Point(1, 370)
        Me.LblDoorNo.Name = "LblDoorNo"
        Me.LblDoorNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblDoorNo.Size = New System.Drawing.Size(67, 18)
        Me.LblDoorNo.TabIndex = 25
        Me.LblDoorNo.Text = "Door No"
        '
        'LblAddress
        '
        Me.LblAddress.AutoSize = True
        Me.LblAddress.BackColor = System.Drawing.Color.Transparent
        Me.LblAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblAddress.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAddress.ForeColor = System.Drawing.Color.Blue
        Me.LblAddress.Location = New System.Drawing.Point(1, 399)
        Me.LblAddress.Name = "LblAddress"
        Me.LblAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblAddress.Size = New System.Drawing.Size(67, 18)
        Me.LblAddress.TabIndex = 24
        Me.LblAddress.Text = "Address"
        '
        'LblSo
        '
        Me.LblSo.AutoSize = True
        Me.LblSo.BackColor = System.Drawing.Color.Transparent
        Me.LblSo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblSo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblSo.ForeColor = System.Drawing.Color.Blue
        Me.LblSo.Location = New System.Drawing.Point(1, 144)
        Me.LblSo.Name = "LblSo"
        Me.LblSo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblSo.Size = New System.Drawing.Size(99, 18)
        Me.LblSo.TabIndex = 23
        Me.LblSo.Text = "Father Name"
        '
        'LblName
        '
        Me.LblName.AutoSize = True
        Me.LblName.BackColor = System.Drawing.Color.Transparent
        Me.LblName.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblName.ForeColor = System.Drawing.Color.Blue
        Me.LblName.Location = New System.Drawing.Point(1, 83)
        Me.LblName.Name = "LblName"
        Me.LblName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblName.Size = New System.Drawing.Size(50, 18)
        Me.LblName.TabIndex = 22
        Me.LblName.Text = "Name"
        '
        'LblCategory
        '
        Me.LblCategory.AutoSize = True
        Me.LblCategory.BackColor = System.Drawing.Color.Transparent
        Me.LblCategory.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCategory.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCategory.ForeColor = System.Drawing.Color.Blue
        Me.LblCategory.Location = New System.Drawing.Point(7, 767)
        Me.LblCategory.Name = "LblCategory"
        Me.LblCategory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCategory.Size = New System.Drawing.Size(72, 18)
        Me.LblCategory.TabIndex = 21
        Me.LblCategory.Text = "Category"
        Me.LblCategory.Visible = False
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Blue
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(2, 734)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(999, 18)
        Me.Label15.TabIndex = 20
        Me.Label15.Text = "Developed by Sample Developer.,       ☻ 00000 00000, 00000 00000"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblCo
        '
        Me.LblCo.AutoSize = True
        Me.LblCo.BackColor = System.Drawing.Color.Transparent
        Me.LblCo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCo.ForeColor = System.Drawing.Color.Blue
        Me.LblCo.Location = New System.Drawing.Point(-37, 194)
        Me.LblCo.Name = "LblCo"
        Me.LblCo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCo.Size = New System.Drawing.Size(33, 18)
        Me.LblCo.TabIndex = 19
        Me.LblCo.Text = "C/o"
        Me.LblCo.Visible = False
        '
        'TxtPanNo
        '
        Me.TxtPanNo.AcceptsReturn = True
        Me.TxtPanNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPanNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPanNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPanNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPanNo.Location = New System.Drawing.Point(624, 229)
        Me.TxtPanNo.MaxLength = 0
        Me.TxtPanNo.Name = "TxtPanNo"
        Me.TxtPanNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPanNo.Size = New System.Drawing.Size(374, 22)
        Me.TxtPanNo.TabIndex = 23
        '
        'chkSms
        '
        Me.chkSms.AutoSize = True
        Me.chkSms.Checked = True
        Me.chkSms.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSms.ForeColor = System.Drawing.Color.Blue
        Me.chkSms.Location = New System.Drawing.Point(636, 616)
        Me.chkSms.Name = "chkSms"
        Me.chkSms.Size = New System.Drawing.Size(76, 18)
        Me.chkSms.TabIndex = 109
        Me.chkSms.Text = "Send SMS"
        Me.chkSms.UseVisualStyleBackColor = True
        Me.chkSms.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(8, 785)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(81, 18)
        Me.Label5.TabIndex = 220
        Me.Label5.Text = "AreaCode"
        Me.Label5.Visible = False
        '
        'CboDistrict
        '
        Me.CboDistrict.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDistrict.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboDistrict.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDistrict.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboDistrict.Location = New System.Drawing.Point(356, 517)
        Me.CboDistrict.Name = "CboDistrict"
        Me.CboDistrict.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboDistrict.Size = New System.Drawing.Size(154, 24)
        Me.CboDistrict.TabIndex = 33
        '
        'CboTaluca
        '
        Me.CboTaluca.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTaluca.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboTaluca.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTaluca.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboTaluca.Location = New System.Drawing.Point(136, 517)
        Me.CboTaluca.Name = "CboTaluca"
        Me.CboTaluca.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboTaluca.Size = New System.Drawing.Size(169, 24)
        Me.CboTaluca.TabIndex = 32
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(1, 521)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(61, 16)
        Me.Label9.TabIndex = 241
        Me.Label9.Text = "TALUCA"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(302, 520)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(57, 18)
        Me.Label8.TabIndex = 239
        Me.Label8.Text = "District"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Blue
        Me.Label31.Location = New System.Drawing.Point(790, 551)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(66, 18)
        Me.Label31.TabIndex = 285
        Me.Label31.Text = "Pincode"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label37.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.Blue
        Me.Label37.Location = New System.Drawing.Point(790, 520)
        Me.Label37.Name = "Label37"
        Me.Label37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label37.Size = New System.Drawing.Size(57, 18)
        Me.Label37.TabIndex = 289
        Me.Label37.Text = "District"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label44.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.Blue
        Me.Label44.Location = New System.Drawing.Point(509, 674)
        Me.Label44.Name = "Label44"
        Me.Label44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label44.Size = New System.Drawing.Size(68, 18)
        Me.Label44.TabIndex = 306
        Me.Label44.Text = "Location"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label39.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Blue
        Me.Label39.Location = New System.Drawing.Point(302, 613)
        Me.Label39.Name = "Label39"
        Me.Label39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label39.Size = New System.Drawing.Size(87, 18)
        Me.Label39.TabIndex = 297
        Me.Label39.Text = "Occupation"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(833, 144)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(85, 18)
        Me.Label18.TabIndex = 249
        Me.Label18.Text = "No of Child"
        '
        'ChkKycOnly
        '
        Me.ChkKycOnly.BackColor = System.Drawing.Color.Transparent
        Me.ChkKycOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkKycOnly.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkKycOnly.ForeColor = System.Drawing.Color.Blue
        Me.ChkKycOnly.Location = New System.Drawing.Point(860, 40)
        Me.ChkKycOnly.Name = "ChkKycOnly"
        Me.ChkKycOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkKycOnly.Size = New System.Drawing.Size(138, 33)
        Me.ChkKycOnly.TabIndex = 311
        Me.ChkKycOnly.Text = "KYC CUSTOMER ONLY"
        Me.ChkKycOnly.UseVisualStyleBackColor = False
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.BackColor = System.Drawing.Color.Transparent
        Me.Label48.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label48.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label48.ForeColor = System.Drawing.Color.Blue
        Me.Label48.Location = New System.Drawing.Point(1, 289)
        Me.Label48.Name = "Label48"
        Me.Label48.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label48.Size = New System.Drawing.Size(98, 18)
        Me.Label48.TabIndex = 316
        Me.Label48.Text = "Bank A/C No"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label24.Location = New System.Drawing.Point(722, 220)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(170, 18)
        Me.Label24.TabIndex = 255
        Me.Label24.Text = "Communication Details"
        Me.Label24.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(509, 83)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(60, 18)
        Me.Label10.TabIndex = 242
        Me.Label10.Text = "Gender"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Blue
        Me.Label30.Location = New System.Drawing.Point(509, 552)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(53, 16)
        Me.Label30.TabIndex = 287
        Me.Label30.Text = "STATE"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Blue
        Me.Label33.Location = New System.Drawing.Point(509, 458)
        Me.Label33.Name = "Label33"
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label33.Size = New System.Drawing.Size(42, 18)
        Me.Label33.TabIndex = 283
        Me.Label33.Text = "Area"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(509, 489)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(35, 18)
        Me.Label32.TabIndex = 284
        Me.Label32.Text = "City"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label36.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Blue
        Me.Label36.Location = New System.Drawing.Point(509, 399)
        Me.Label36.Name = "Label36"
        Me.Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label36.Size = New System.Drawing.Size(67, 18)
        Me.Label36.TabIndex = 281
        Me.Label36.Text = "Address"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label35.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Blue
        Me.Label35.Location = New System.Drawing.Point(509, 370)
        Me.Label35.Name = "Label35"
        Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label35.Size = New System.Drawing.Size(67, 18)
        Me.Label35.TabIndex = 282
        Me.Label35.Text = "Door No"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label50.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label50.ForeColor = System.Drawing.Color.Blue
        Me.Label50.Location = New System.Drawing.Point(509, 289)
        Me.Label50.Name = "Label50"
        Me.Label50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label50.Size = New System.Drawing.Size(87, 18)
        Me.Label50.TabIndex = 317
        Me.Label50.Text = "IFSC Code"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(509, 260)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(117, 18)
        Me.Label23.TabIndex = 254
        Me.Label23.Text = "DP Bank Name"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(509, 231)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(56, 18)
        Me.Label6.TabIndex = 108
        Me.Label6.Text = "PanNo"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(509, 202)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(103, 18)
        Me.Label21.TabIndex = 252
        Me.Label21.Text = "Whatsapp No"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(509, 173)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(97, 18)
        Me.Label20.TabIndex = 251
        Me.Label20.Text = "RelationShip"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(509, 144)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(108, 18)
        Me.Label17.TabIndex = 248
        Me.Label17.Text = "Spouse Name"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(509, 114)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(95, 18)
        Me.Label14.TabIndex = 246
        Me.Label14.Text = "Date of Birth"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Blue
        Me.Label38.Location = New System.Drawing.Point(509, 521)
        Me.Label38.Name = "Label38"
        Me.Label38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label38.Size = New System.Drawing.Size(61, 16)
        Me.Label38.TabIndex = 291
        Me.Label38.Text = "TALUCA"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label40.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Blue
        Me.Label40.Location = New System.Drawing.Point(509, 613)
        Me.Label40.Name = "Label40"
        Me.Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label40.Size = New System.Drawing.Size(54, 18)
        Me.Label40.TabIndex = 298
        Me.Label40.Text = "Others"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label42.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Blue
        Me.Label42.Location = New System.Drawing.Point(509, 644)
        Me.Label42.Name = "Label42"
        Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label42.Size = New System.Drawing.Size(120, 18)
        Me.Label42.TabIndex = 302
        Me.Label42.Text = "Employer Name"
        '
        'TxtAadharNo
        '
        Me.TxtAadharNo.AcceptsReturn = True
        Me.TxtAadharNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAadharNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAadharNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAadharNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAadharNo.Location = New System.Drawing.Point(624, 315)
        Me.TxtAadharNo.MaxLength = 0
        Me.TxtAadharNo.Name = "TxtAadharNo"
        Me.TxtAadharNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAadharNo.Size = New System.Drawing.Size(374, 22)
        Me.TxtAadharNo.TabIndex = 323
        '
        'TxtGstNo
        '
        Me.TxtGstNo.AcceptsReturn = True
        Me.TxtGstNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtGstNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtGstNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGstNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtGstNo.Location = New System.Drawing.Point(136, 315)
        Me.TxtGstNo.MaxLength = 0
        Me.TxtGstNo.Name = "TxtGstNo"
        Me.TxtGstNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtGstNo.Size = New System.Drawing.Size(374, 22)
        Me.TxtGstNo.TabIndex = 322
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.BackColor = System.Drawing.Color.Transparent
        Me.Label49.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label49.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label49.ForeColor = System.Drawing.Color.Blue
        Me.Label49.Location = New System.Drawing.Point(1, 317)
        Me.Label49.Name = "Label49"
        Me.Label49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label49.Size = New System.Drawing.Size(64, 18)
        Me.Label49.TabIndex = 324
        Me.Label49.Text = "GST No"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label51.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.Label51.ForeColor = System.Drawing.Color.Blue
        Me.Label51.Location = New System.Drawing.Point(509, 317)
        Me.Label51.Name = "Label51"
        Me.Label51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label51.Size = New System.Drawing.Size(83, 18)
        Me.Label51.TabIndex = 325
        Me.Label51.Text = "Aadhar No"
        '
        'SKOpenFileDialog
        '
        Me.SKOpenFileDialog.FileName = "OpenFileDialog1"
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'FrmKYC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1234, 730)
        Me.Controls.Add(Me.fraCustomer)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmKYC"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KYC FORM"
        Me.fraCustomer.ResumeLayout(False)
        Me.fraCustomer.PerformLayout()
        CType(Me.PhotoPicture1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.GBPersonal.ResumeLayout(False)
        Me.GBPersonal.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
