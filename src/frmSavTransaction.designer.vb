Partial Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSavTransaction))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Label20 = New System.Windows.Forms.Label
        Me.CboBankOld = New System.Windows.Forms.ComboBox
        Me.TxtBankchargesOld = New System.Windows.Forms.TextBox
        Me.LinklblTxtFileImport = New System.Windows.Forms.LinkLabel
        Me.PanelFind = New System.Windows.Forms.Panel
        Me.CboFind = New System.Windows.Forms.ComboBox
        Me.LinklblHandExport = New System.Windows.Forms.LinkLabel
        Me.LinklblHandImport = New System.Windows.Forms.LinkLabel
        Me.LinklblPwdClear = New System.Windows.Forms.LinkLabel
        Me.LstView = New System.Windows.Forms.ListView
        Me.cmdtxtfileimport = New System.Windows.Forms.Button
        Me.SKPrint = New System.Drawing.Printing.PrintDocument
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.DtpChDate = New System.Windows.Forms.DateTimePicker
        Me.TxtChDDNo = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.RadioOnline = New System.Windows.Forms.RadioButton
        Me.RadioCredit = New System.Windows.Forms.RadioButton
        Me.RadioMO = New System.Windows.Forms.RadioButton
        Me.RadioDD = New System.Windows.Forms.RadioButton
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog
        Me.RadioCheque = New System.Windows.Forms.RadioButton
        Me.RadioCash = New System.Windows.Forms.RadioButton
        Me.cmdPwdClear = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.TxtCrOpeBalance = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.TxtTotNos = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.TxtTotAmt = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TxtAutoUpdatedNo = New System.Windows.Forms.TextBox
        Me.LstAutoUpdate = New System.Windows.Forms.ListBox
        Me.SKSaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.PanelAutoUpdate = New System.Windows.Forms.Panel
        Me.LblProcessing = New System.Windows.Forms.Label
        Me.TxtTotAmount = New System.Windows.Forms.TextBox
        Me.TxtRemarks = New System.Windows.Forms.TextBox
        Me.TxtTotWeight = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TxtAmount = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TxtAutoUpdatedAmt = New System.Windows.Forms.TextBox
        Me.LstAdd = New System.Windows.Forms.ListView
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.CboCashCounter = New System.Windows.Forms.ComboBox
        Me.Txtmonths = New System.Windows.Forms.TextBox
        Me.dtpprintdate = New System.Windows.Forms.DateTimePicker
        Me.CmdName = New System.Windows.Forms.Button
        Me.SKTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TxtNodeNo = New System.Windows.Forms.TextBox
        Me.TxtPortNo = New System.Windows.Forms.TextBox
        Me.CboBranch = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.CboManualAgentName = New System.Windows.Forms.ComboBox
        Me.SKOpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.Label11 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.TxtSRate = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.TxtManualRecNo = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker
        Me.CboSavNo = New System.Windows.Forms.ComboBox
        Me.TxtGRate = New System.Windows.Forms.TextBox
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.cmdTrnFileSaveTran = New System.Windows.Forms.Button
        Me.TxtTop = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.TxtOper_Pass = New System.Windows.Forms.TextBox
        Me.TxtRecNo = New System.Windows.Forms.TextBox
        Me.DtpRecDate = New System.Windows.Forms.DateTimePicker
        Me.PanelSavMast = New System.Windows.Forms.Panel
        Me.CboRecdType = New System.Windows.Forms.ComboBox
        Me.DataGrid = New System.Windows.Forms.DataGridView
        Me.TxtName = New System.Windows.Forms.TextBox
        Me.LblName = New System.Windows.Forms.Label
        Me.LblAvgRate = New System.Windows.Forms.Label
        Me.PhotoPicture = New System.Windows.Forms.PictureBox
        Me.cmdfocus = New System.Windows.Forms.Button
        Me.DataProduct = New System.Windows.Forms.DataGridView
        Me.cmdlostfocus = New System.Windows.Forms.Button
        Me.PanelColMode = New System.Windows.Forms.Panel
        Me.FrameCollection = New System.Windows.Forms.Panel
        Me.TxtAdvance = New System.Windows.Forms.TextBox
        Me.Label74 = New System.Windows.Forms.Label
        Me.TxtCheque = New System.Windows.Forms.TextBox
        Me.TxtCreditCard = New System.Windows.Forms.TextBox
        Me.TxtCash = New System.Windows.Forms.TextBox
        Me.Label73 = New System.Windows.Forms.Label
        Me.Label75 = New System.Windows.Forms.Label
        Me.Label77 = New System.Windows.Forms.Label
        Me.lblMaturityDates = New System.Windows.Forms.Label
        Me.CmdHandImPort = New System.Windows.Forms.Button
        Me.CmdHandExport = New System.Windows.Forms.Button
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.CboScheme = New System.Windows.Forms.ComboBox
        Me.TxtTotIns = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.TxtNo_Ins = New System.Windows.Forms.TextBox
        Me.TxtWeight = New System.Windows.Forms.TextBox
        Me.TxtAmountPrint = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.CboStaff = New System.Windows.Forms.ComboBox
        Me.lblUserName = New System.Windows.Forms.Label
        Me.lblUserCode = New System.Windows.Forms.Label
        Me.lblgiftIssueDates = New System.Windows.Forms.Label
        Me.ChkGift = New System.Windows.Forms.CheckBox
        Me.CmdGiftIssue = New System.Windows.Forms.Button
        Me.cusflx = New System.Windows.Forms.ListView
        Me.CmdExit = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.ChkDiffView = New System.Windows.Forms.CheckBox
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdView = New System.Windows.Forms.Button
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.CmdBack = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.Label24 = New System.Windows.Forms.Label
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.DtpServDate = New System.Windows.Forms.DateTimePicker
        Me.MsfAdvance = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.FrameBank = New System.Windows.Forms.GroupBox
        Me.TxtBankcharges = New System.Windows.Forms.TextBox
        Me.CboChequeBank = New System.Windows.Forms.ComboBox
        Me.LstSales = New System.Windows.Forms.ListView
        Me.LstPurStone = New System.Windows.Forms.ListView
        Me.LstPurchase = New System.Windows.Forms.ListView
        Me.LstCollection = New System.Windows.Forms.ListView
        Me.DtpChqDate = New System.Windows.Forms.DateTimePicker
        Me.TxtBankTotNos = New System.Windows.Forms.TextBox
        Me.Label109 = New System.Windows.Forms.Label
        Me.TxtBankTotAmt = New System.Windows.Forms.TextBox
        Me.Label110 = New System.Windows.Forms.Label
        Me.LstBank = New System.Windows.Forms.ListView
        Me.Label111 = New System.Windows.Forms.Label
        Me.CboBank = New System.Windows.Forms.ComboBox
        Me.TxtChqNo = New System.Windows.Forms.TextBox
        Me.TxtChqAmt = New System.Windows.Forms.TextBox
        Me.Label112 = New System.Windows.Forms.Label
        Me.Label113 = New System.Windows.Forms.Label
        Me.TxtBankCharge = New System.Windows.Forms.TextBox
        Me.Label114 = New System.Windows.Forms.Label
        Me.Label115 = New System.Windows.Forms.Label
        Me.Label217 = New System.Windows.Forms.Label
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
        Me.Label87 = New System.Windows.Forms.Label
        Me.Label243 = New System.Windows.Forms.Label
        Me.TxtCardDet = New System.Windows.Forms.TextBox
        Me.Label86 = New System.Windows.Forms.Label
        Me.LblDubReason1 = New System.Windows.Forms.Label
        Me.PanelFind.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelAutoUpdate.SuspendLayout()
        Me.PanelSavMast.SuspendLayout()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelColMode.SuspendLayout()
        Me.FrameCollection.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfAdvance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameBank.SuspendLayout()
        Me.FrameCreditCard.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(0, 79)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(60, 13)
        Me.Label20.TabIndex = 162
        Me.Label20.Text = "BankName"
        Me.Label20.Visible = False
        '
        'CboBankOld
        '
        Me.CboBankOld.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CboBankOld.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBankOld.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBankOld.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBankOld.FormattingEnabled = True
        Me.CboBankOld.Location = New System.Drawing.Point(23, 74)
        Me.CboBankOld.MaxDropDownItems = 14
        Me.CboBankOld.Name = "CboBankOld"
        Me.CboBankOld.Size = New System.Drawing.Size(159, 21)
        Me.CboBankOld.TabIndex = 161
        Me.CboBankOld.Visible = False
        '
        'TxtBankchargesOld
        '
        Me.TxtBankchargesOld.BackColor = System.Drawing.Color.White
        Me.TxtBankchargesOld.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.TxtBankchargesOld.Location = New System.Drawing.Point(19, 101)
        Me.TxtBankchargesOld.Name = "TxtBankchargesOld"
        Me.TxtBankchargesOld.Size = New System.Drawing.Size(159, 20)
        Me.TxtBankchargesOld.TabIndex = 159
        Me.TxtBankchargesOld.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtBankchargesOld.Visible = False
        '
        'LinklblTxtFileImport
        '
        Me.LinklblTxtFileImport.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinklblTxtFileImport.AutoSize = True
        Me.LinklblTxtFileImport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinklblTxtFileImport.ForeColor = System.Drawing.Color.Blue
        Me.LinklblTxtFileImport.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinklblTxtFileImport.LinkColor = System.Drawing.Color.Blue
        Me.LinklblTxtFileImport.Location = New System.Drawing.Point(223, 160)
        Me.LinklblTxtFileImport.Name = "LinklblTxtFileImport"
        Me.LinklblTxtFileImport.Size = New System.Drawing.Size(79, 13)
        Me.LinklblTxtFileImport.TabIndex = 158
        Me.LinklblTxtFileImport.TabStop = True
        Me.LinklblTxtFileImport.Text = "Text File Import"
        '
        'PanelFind
        '
        Me.PanelFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.PanelFind.Controls.Add(Me.CboFind)
        Me.PanelFind.Location = New System.Drawing.Point(0, 4)
        Me.PanelFind.Name = "PanelFind"
        Me.PanelFind.Size = New System.Drawing.Size(33, 23)
        Me.PanelFind.TabIndex = 484
        Me.PanelFind.Visible = False
        '
        'CboFind
        '
        Me.CboFind.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CboFind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboFind.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboFind.FormattingEnabled = True
        Me.CboFind.Location = New System.Drawing.Point(-1, 0)
        Me.CboFind.MaxDropDownItems = 14
        Me.CboFind.Name = "CboFind"
        Me.CboFind.Size = New System.Drawing.Size(331, 23)
        Me.CboFind.TabIndex = 11
        '
        'LinklblHandExport
        '
        Me.LinklblHandExport.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinklblHandExport.AutoSize = True
        Me.LinklblHandExport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinklblHandExport.ForeColor = System.Drawing.Color.Blue
        Me.LinklblHandExport.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinklblHandExport.LinkColor = System.Drawing.Color.Blue
        Me.LinklblHandExport.Location = New System.Drawing.Point(231, 131)
        Me.LinklblHandExport.Name = "LinklblHandExport"
        Me.LinklblHandExport.Size = New System.Drawing.Size(68, 13)
        Me.LinklblHandExport.TabIndex = 157
        Me.LinklblHandExport.TabStop = True
        Me.LinklblHandExport.Text = "Sys-Machine"
        '
        'LinklblHandImport
        '
        Me.LinklblHandImport.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinklblHandImport.AutoSize = True
        Me.LinklblHandImport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinklblHandImport.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinklblHandImport.LinkColor = System.Drawing.Color.Blue
        Me.LinklblHandImport.Location = New System.Drawing.Point(231, 100)
        Me.LinklblHandImport.Name = "LinklblHandImport"
        Me.LinklblHandImport.Size = New System.Drawing.Size(68, 13)
        Me.LinklblHandImport.TabIndex = 156
        Me.LinklblHandImport.TabStop = True
        Me.LinklblHandImport.Text = "Machine-Sys"
        '
        'LinklblPwdClear
        '
        Me.LinklblPwdClear.ActiveLinkColor = System.Drawing.Color.Red
        Me.LinklblPwdClear.AutoSize = True
        Me.LinklblPwdClear.Enabled = False
        Me.LinklblPwdClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinklblPwdClear.ForeColor = System.Drawing.Color.Blue
        Me.LinklblPwdClear.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinklblPwdClear.LinkColor = System.Drawing.Color.Blue
        Me.LinklblPwdClear.Location = New System.Drawing.Point(240, 73)
        Me.LinklblPwdClear.Name = "LinklblPwdClear"
        Me.LinklblPwdClear.Size = New System.Drawing.Size(52, 13)
        Me.LinklblPwdClear.TabIndex = 155
        Me.LinklblPwdClear.TabStop = True
        Me.LinklblPwdClear.Text = "ClearPwd"
        '
        'LstView
        '
        Me.LstView.AllowColumnReorder = True
        Me.LstView.AllowDrop = True
        Me.LstView.AutoArrange = False
        Me.LstView.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstView.BackgroundImageTiled = True
        Me.LstView.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstView.ForeColor = System.Drawing.Color.Black
        Me.LstView.FullRowSelect = True
        Me.LstView.GridLines = True
        Me.LstView.LabelEdit = True
        Me.LstView.Location = New System.Drawing.Point(1, 90)
        Me.LstView.MultiSelect = False
        Me.LstView.Name = "LstView"
        Me.LstView.Size = New System.Drawing.Size(238, 367)
        Me.LstView.TabIndex = 149
        Me.LstView.UseCompatibleStateImageBehavior = False
        Me.LstView.View = System.Windows.Forms.View.Details
        '
        'cmdtxtfileimport
        '
        Me.cmdtxtfileimport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdtxtfileimport.AutoEllipsis = True
        Me.cmdtxtfileimport.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdtxtfileimport.BackColor = System.Drawing.Color.Transparent
        Me.cmdtxtfileimport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdtxtfileimport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdtxtfileimport.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdtxtfileimport.FlatAppearance.BorderSize = 0
        Me.cmdtxtfileimport.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdtxtfileimport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdtxtfileimport.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdtxtfileimport.ForeColor = System.Drawing.Color.Black
        Me.cmdtxtfileimport.Location = New System.Drawing.Point(217, 155)
        Me.cmdtxtfileimport.Name = "cmdtxtfileimport"
        Me.cmdtxtfileimport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdtxtfileimport.Size = New System.Drawing.Size(0, 0)
        Me.cmdtxtfileimport.TabIndex = 154
        Me.cmdtxtfileimport.Text = "Text File Import"
        Me.cmdtxtfileimport.UseVisualStyleBackColor = False
        Me.cmdtxtfileimport.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(573, 437)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(41, 13)
        Me.Label14.TabIndex = 150
        Me.Label14.Text = "Weight"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(0, 94)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(30, 13)
        Me.Label10.TabIndex = 68
        Me.Label10.Text = "Date"
        Me.Label10.Visible = False
        '
        'DtpChDate
        '
        Me.DtpChDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpChDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpChDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpChDate.Location = New System.Drawing.Point(19, 91)
        Me.DtpChDate.Name = "DtpChDate"
        Me.DtpChDate.Size = New System.Drawing.Size(159, 20)
        Me.DtpChDate.TabIndex = 67
        Me.DtpChDate.Visible = False
        '
        'TxtChDDNo
        '
        Me.TxtChDDNo.BackColor = System.Drawing.Color.White
        Me.TxtChDDNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChDDNo.Location = New System.Drawing.Point(16, 93)
        Me.TxtChDDNo.Name = "TxtChDDNo"
        Me.TxtChDDNo.Size = New System.Drawing.Size(159, 20)
        Me.TxtChDDNo.TabIndex = 66
        Me.TxtChDDNo.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(20, 96)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(44, 13)
        Me.Label9.TabIndex = 65
        Me.Label9.Text = "Number"
        Me.Label9.Visible = False
        '
        'RadioOnline
        '
        Me.RadioOnline.AutoSize = True
        Me.RadioOnline.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioOnline.ForeColor = System.Drawing.Color.Blue
        Me.RadioOnline.Location = New System.Drawing.Point(0, 49)
        Me.RadioOnline.Name = "RadioOnline"
        Me.RadioOnline.Size = New System.Drawing.Size(55, 17)
        Me.RadioOnline.TabIndex = 64
        Me.RadioOnline.Text = "Online"
        Me.RadioOnline.UseVisualStyleBackColor = True
        Me.RadioOnline.Visible = False
        '
        'RadioCredit
        '
        Me.RadioCredit.AutoSize = True
        Me.RadioCredit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioCredit.ForeColor = System.Drawing.Color.Blue
        Me.RadioCredit.Location = New System.Drawing.Point(78, 49)
        Me.RadioCredit.Name = "RadioCredit"
        Me.RadioCredit.Size = New System.Drawing.Size(74, 17)
        Me.RadioCredit.TabIndex = 63
        Me.RadioCredit.Text = "CreditCard"
        Me.RadioCredit.UseVisualStyleBackColor = True
        Me.RadioCredit.Visible = False
        '
        'RadioMO
        '
        Me.RadioMO.AutoSize = True
        Me.RadioMO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioMO.ForeColor = System.Drawing.Color.Blue
        Me.RadioMO.Location = New System.Drawing.Point(78, 5)
        Me.RadioMO.Name = "RadioMO"
        Me.RadioMO.Size = New System.Drawing.Size(42, 17)
        Me.RadioMO.TabIndex = 62
        Me.RadioMO.Text = "MO"
        Me.RadioMO.UseVisualStyleBackColor = True
        Me.RadioMO.Visible = False
        '
        'RadioDD
        '
        Me.RadioDD.AutoSize = True
        Me.RadioDD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioDD.ForeColor = System.Drawing.Color.Blue
        Me.RadioDD.Location = New System.Drawing.Point(78, 27)
        Me.RadioDD.Name = "RadioDD"
        Me.RadioDD.Size = New System.Drawing.Size(41, 17)
        Me.RadioDD.TabIndex = 61
        Me.RadioDD.Text = "DD"
        Me.RadioDD.UseVisualStyleBackColor = True
        Me.RadioDD.Visible = False
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'RadioCheque
        '
        Me.RadioCheque.AutoSize = True
        Me.RadioCheque.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioCheque.ForeColor = System.Drawing.Color.Blue
        Me.RadioCheque.Location = New System.Drawing.Point(0, 27)
        Me.RadioCheque.Name = "RadioCheque"
        Me.RadioCheque.Size = New System.Drawing.Size(62, 17)
        Me.RadioCheque.TabIndex = 60
        Me.RadioCheque.Text = "Cheque"
        Me.RadioCheque.UseVisualStyleBackColor = True
        Me.RadioCheque.Visible = False
        '
        'RadioCash
        '
        Me.RadioCash.AutoSize = True
        Me.RadioCash.Checked = True
        Me.RadioCash.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioCash.ForeColor = System.Drawing.Color.Blue
        Me.RadioCash.Location = New System.Drawing.Point(0, 5)
        Me.RadioCash.Name = "RadioCash"
        Me.RadioCash.Size = New System.Drawing.Size(49, 17)
        Me.RadioCash.TabIndex = 59
        Me.RadioCash.TabStop = True
        Me.RadioCash.Text = "Cash"
        Me.RadioCash.UseVisualStyleBackColor = True
        Me.RadioCash.Visible = False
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
        Me.cmdPwdClear.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdPwdClear.FlatAppearance.BorderSize = 0
        Me.cmdPwdClear.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdPwdClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPwdClear.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPwdClear.ForeColor = System.Drawing.Color.Black
        Me.cmdPwdClear.Location = New System.Drawing.Point(217, 68)
        Me.cmdPwdClear.Name = "cmdPwdClear"
        Me.cmdPwdClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPwdClear.Size = New System.Drawing.Size(0, 0)
        Me.cmdPwdClear.TabIndex = 69
        Me.cmdPwdClear.Text = "ClearPwd"
        Me.cmdPwdClear.UseVisualStyleBackColor = False
        Me.cmdPwdClear.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(680, 49)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(26, 13)
        Me.Label16.TabIndex = 200
        Me.Label16.Text = "Port"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.TxtCrOpeBalance)
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Controls.Add(Me.LinkLabel2)
        Me.Panel1.Controls.Add(Me.LinkLabel1)
        Me.Panel1.Controls.Add(Me.LstView)
        Me.Panel1.Controls.Add(Me.TxtTotNos)
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Controls.Add(Me.TxtTotAmt)
        Me.Panel1.Location = New System.Drawing.Point(770, 44)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(246, 484)
        Me.Panel1.TabIndex = 211
        '
        'TxtCrOpeBalance
        '
        Me.TxtCrOpeBalance.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCrOpeBalance.Location = New System.Drawing.Point(99, 29)
        Me.TxtCrOpeBalance.Name = "TxtCrOpeBalance"
        Me.TxtCrOpeBalance.Size = New System.Drawing.Size(135, 26)
        Me.TxtCrOpeBalance.TabIndex = 197
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(6, 33)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(82, 19)
        Me.Label27.TabIndex = 196
        Me.Label27.Text = "Ope_Credit"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel2.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel2.LinkColor = System.Drawing.Color.Blue
        Me.LinkLabel2.Location = New System.Drawing.Point(25, 1)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(166, 20)
        Me.LinkLabel2.TabIndex = 193
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "SAVINGS RECEIPTS"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.LinkLabel1.LinkColor = System.Drawing.Color.Blue
        Me.LinkLabel1.Location = New System.Drawing.Point(60, 70)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(88, 13)
        Me.LinkLabel1.TabIndex = 192
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Collection Details"
        '
        'TxtTotNos
        '
        Me.TxtTotNos.BackColor = System.Drawing.Color.White
        Me.TxtTotNos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotNos.Location = New System.Drawing.Point(2, 461)
        Me.TxtTotNos.Name = "TxtTotNos"
        Me.TxtTotNos.Size = New System.Drawing.Size(65, 20)
        Me.TxtTotNos.TabIndex = 190
        Me.TxtTotNos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(74, 464)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(43, 13)
        Me.Label23.TabIndex = 191
        Me.Label23.Text = "Amount"
        '
        'TxtTotAmt
        '
        Me.TxtTotAmt.BackColor = System.Drawing.Color.White
        Me.TxtTotAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotAmt.Location = New System.Drawing.Point(120, 461)
        Me.TxtTotAmt.Name = "TxtTotAmt"
        Me.TxtTotAmt.Size = New System.Drawing.Size(120, 20)
        Me.TxtTotAmt.TabIndex = 189
        Me.TxtTotAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(552, 49)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 13)
        Me.Label17.TabIndex = 199
        Me.Label17.Text = "SmsNode"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'TxtAutoUpdatedNo
        '
        Me.TxtAutoUpdatedNo.BackColor = System.Drawing.Color.White
        Me.TxtAutoUpdatedNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAutoUpdatedNo.Location = New System.Drawing.Point(367, 26)
        Me.TxtAutoUpdatedNo.Name = "TxtAutoUpdatedNo"
        Me.TxtAutoUpdatedNo.Size = New System.Drawing.Size(69, 20)
        Me.TxtAutoUpdatedNo.TabIndex = 208
        Me.TxtAutoUpdatedNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtAutoUpdatedNo.Visible = False
        '
        'LstAutoUpdate
        '
        Me.LstAutoUpdate.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.LstAutoUpdate.FormattingEnabled = True
        Me.LstAutoUpdate.Location = New System.Drawing.Point(0, 26)
        Me.LstAutoUpdate.Name = "LstAutoUpdate"
        Me.LstAutoUpdate.Size = New System.Drawing.Size(413, 381)
        Me.LstAutoUpdate.TabIndex = 0
        '
        'SKSaveFileDialog
        '
        Me.SKSaveFileDialog.Filter = "(*.mst)|*.mst"
        '
        'PanelAutoUpdate
        '
        Me.PanelAutoUpdate.BackColor = System.Drawing.Color.Transparent
        Me.PanelAutoUpdate.Controls.Add(Me.LblProcessing)
        Me.PanelAutoUpdate.Controls.Add(Me.LstAutoUpdate)
        Me.PanelAutoUpdate.Location = New System.Drawing.Point(349, 72)
        Me.PanelAutoUpdate.Name = "PanelAutoUpdate"
        Me.PanelAutoUpdate.Size = New System.Drawing.Size(420, 421)
        Me.PanelAutoUpdate.TabIndex = 210
        Me.PanelAutoUpdate.Visible = False
        '
        'LblProcessing
        '
        Me.LblProcessing.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.LblProcessing.BackColor = System.Drawing.Color.Transparent
        Me.LblProcessing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblProcessing.ForeColor = System.Drawing.Color.Blue
        Me.LblProcessing.Location = New System.Drawing.Point(1, 7)
        Me.LblProcessing.Name = "LblProcessing"
        Me.LblProcessing.Size = New System.Drawing.Size(412, 14)
        Me.LblProcessing.TabIndex = 183
        Me.LblProcessing.Text = "Auto Update Processing"
        Me.LblProcessing.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtTotAmount
        '
        Me.TxtTotAmount.BackColor = System.Drawing.Color.White
        Me.TxtTotAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotAmount.Location = New System.Drawing.Point(433, 434)
        Me.TxtTotAmount.Name = "TxtTotAmount"
        Me.TxtTotAmount.Size = New System.Drawing.Size(71, 20)
        Me.TxtTotAmount.TabIndex = 148
        Me.TxtTotAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtRemarks
        '
        Me.TxtRemarks.BackColor = System.Drawing.Color.White
        Me.TxtRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRemarks.Location = New System.Drawing.Point(65, 360)
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.Size = New System.Drawing.Size(159, 20)
        Me.TxtRemarks.TabIndex = 143
        '
        'TxtTotWeight
        '
        Me.TxtTotWeight.BackColor = System.Drawing.Color.White
        Me.TxtTotWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotWeight.Location = New System.Drawing.Point(510, 434)
        Me.TxtTotWeight.Name = "TxtTotWeight"
        Me.TxtTotWeight.Size = New System.Drawing.Size(57, 20)
        Me.TxtTotWeight.TabIndex = 147
        Me.TxtTotWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(3, 364)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 13)
        Me.Label4.TabIndex = 142
        Me.Label4.Text = "Narration"
        '
        'TxtAmount
        '
        Me.TxtAmount.BackColor = System.Drawing.Color.White
        Me.TxtAmount.Font = New System.Drawing.Font("Lucida Console", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount.Location = New System.Drawing.Point(65, 139)
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.Size = New System.Drawing.Size(132, 26)
        Me.TxtAmount.TabIndex = 141
        Me.TxtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(10, 145)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 140
        Me.Label3.Text = "Amount"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(10, 113)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 139
        Me.Label2.Text = "Sav_No"
        '
        'TxtAutoUpdatedAmt
        '
        Me.TxtAutoUpdatedAmt.BackColor = System.Drawing.Color.White
        Me.TxtAutoUpdatedAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAutoUpdatedAmt.Location = New System.Drawing.Point(479, 25)
        Me.TxtAutoUpdatedAmt.Name = "TxtAutoUpdatedAmt"
        Me.TxtAutoUpdatedAmt.Size = New System.Drawing.Size(69, 20)
        Me.TxtAutoUpdatedAmt.TabIndex = 209
        Me.TxtAutoUpdatedAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtAutoUpdatedAmt.Visible = False
        '
        'LstAdd
        '
        Me.LstAdd.AllowColumnReorder = True
        Me.LstAdd.AllowDrop = True
        Me.LstAdd.AutoArrange = False
        Me.LstAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstAdd.BackgroundImageTiled = True
        Me.LstAdd.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstAdd.ForeColor = System.Drawing.Color.Black
        Me.LstAdd.FullRowSelect = True
        Me.LstAdd.GridLines = True
        Me.LstAdd.LabelEdit = True
        Me.LstAdd.Location = New System.Drawing.Point(337, 7)
        Me.LstAdd.MultiSelect = False
        Me.LstAdd.Name = "LstAdd"
        Me.LstAdd.Size = New System.Drawing.Size(414, 235)
        Me.LstAdd.TabIndex = 138
        Me.LstAdd.UseCompatibleStateImageBehavior = False
        Me.LstAdd.View = System.Windows.Forms.View.Details
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(10, 31)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(41, 13)
        Me.Label26.TabIndex = 70
        Me.Label26.Text = "Branch"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(10, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 68
        Me.Label1.Text = "Counter"
        '
        'CboCashCounter
        '
        Me.CboCashCounter.BackColor = System.Drawing.Color.White
        Me.CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashCounter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashCounter.FormattingEnabled = True
        Me.CboCashCounter.Location = New System.Drawing.Point(65, 6)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(270, 21)
        Me.CboCashCounter.TabIndex = 67
        '
        'Txtmonths
        '
        Me.Txtmonths.BackColor = System.Drawing.Color.White
        Me.Txtmonths.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Txtmonths.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Txtmonths.Location = New System.Drawing.Point(140, 28)
        Me.Txtmonths.Name = "Txtmonths"
        Me.Txtmonths.Size = New System.Drawing.Size(84, 20)
        Me.Txtmonths.TabIndex = 137
        Me.Txtmonths.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'dtpprintdate
        '
        Me.dtpprintdate.CustomFormat = "dd/MMM/yyyy"
        Me.dtpprintdate.Enabled = False
        Me.dtpprintdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpprintdate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpprintdate.Location = New System.Drawing.Point(343, 201)
        Me.dtpprintdate.Name = "dtpprintdate"
        Me.dtpprintdate.Size = New System.Drawing.Size(107, 21)
        Me.dtpprintdate.TabIndex = 155
        '
        'CmdName
        '
        Me.CmdName.BackColor = System.Drawing.Color.Transparent
        Me.CmdName.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdName.ForeColor = System.Drawing.Color.Black
        Me.CmdName.Location = New System.Drawing.Point(750, 76)
        Me.CmdName.Name = "CmdName"
        Me.CmdName.Size = New System.Drawing.Size(16, 414)
        Me.CmdName.TabIndex = 202
        Me.CmdName.Text = "SAVINGS RECEIPT"
        Me.CmdName.UseVisualStyleBackColor = False
        Me.CmdName.Visible = False
        '
        'TxtNodeNo
        '
        Me.TxtNodeNo.BackColor = System.Drawing.Color.White
        Me.TxtNodeNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNodeNo.Location = New System.Drawing.Point(610, 46)
        Me.TxtNodeNo.Name = "TxtNodeNo"
        Me.TxtNodeNo.Size = New System.Drawing.Size(68, 20)
        Me.TxtNodeNo.TabIndex = 197
        '
        'TxtPortNo
        '
        Me.TxtPortNo.BackColor = System.Drawing.Color.White
        Me.TxtPortNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPortNo.Location = New System.Drawing.Point(709, 46)
        Me.TxtPortNo.Name = "TxtPortNo"
        Me.TxtPortNo.Size = New System.Drawing.Size(56, 20)
        Me.TxtPortNo.TabIndex = 198
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.White
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(65, 28)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(270, 21)
        Me.CboBranch.TabIndex = 69
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(439, 49)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(37, 13)
        Me.Label15.TabIndex = 206
        Me.Label15.Text = "SRate"
        '
        'CboManualAgentName
        '
        Me.CboManualAgentName.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CboManualAgentName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboManualAgentName.FormattingEnabled = True
        Me.CboManualAgentName.Location = New System.Drawing.Point(64, 384)
        Me.CboManualAgentName.MaxDropDownItems = 14
        Me.CboManualAgentName.Name = "CboManualAgentName"
        Me.CboManualAgentName.Size = New System.Drawing.Size(160, 21)
        Me.CboManualAgentName.TabIndex = 485
        '
        'SKOpenFileDialog
        '
        Me.SKOpenFileDialog.FileName = "OpenFileDialog1"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(223, 413)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(41, 13)
        Me.Label11.TabIndex = 147
        Me.Label11.Text = "No_Ins"
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Button3.FlatAppearance.BorderSize = 0
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.Location = New System.Drawing.Point(4, 526)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(1000, 2)
        Me.Button3.TabIndex = 205
        Me.Button3.UseVisualStyleBackColor = False
        '
        'TxtSRate
        '
        Me.TxtSRate.BackColor = System.Drawing.Color.White
        Me.TxtSRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSRate.Location = New System.Drawing.Point(479, 46)
        Me.TxtSRate.Name = "TxtSRate"
        Me.TxtSRate.Size = New System.Drawing.Size(69, 20)
        Me.TxtSRate.TabIndex = 207
        Me.TxtSRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(3, 388)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(63, 13)
        Me.Label21.TabIndex = 486
        Me.Label21.Text = "AgentName"
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(797, -12)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(2, 540)
        Me.Button2.TabIndex = 204
        Me.Button2.UseVisualStyleBackColor = False
        '
        'TxtManualRecNo
        '
        Me.TxtManualRecNo.BackColor = System.Drawing.Color.White
        Me.TxtManualRecNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtManualRecNo.Location = New System.Drawing.Point(261, 360)
        Me.TxtManualRecNo.Name = "TxtManualRecNo"
        Me.TxtManualRecNo.Size = New System.Drawing.Size(74, 20)
        Me.TxtManualRecNo.TabIndex = 488
        Me.TxtManualRecNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(4, -12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(2, 540)
        Me.Button1.TabIndex = 203
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(224, 364)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(41, 13)
        Me.Label22.TabIndex = 487
        Me.Label22.Text = "RecNo"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(3, 413)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 13)
        Me.Label6.TabIndex = 144
        Me.Label6.Text = "Weight"
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.CustomFormat = "dd/MMM/yyyy"
        Me.DateTimePicker2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker2.Location = New System.Drawing.Point(107, 38)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(107, 21)
        Me.DateTimePicker2.TabIndex = 161
        Me.DateTimePicker2.Visible = False
        '
        'CboSavNo
        '
        Me.CboSavNo.BackColor = System.Drawing.Color.White
        Me.CboSavNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSavNo.FormattingEnabled = True
        Me.CboSavNo.Location = New System.Drawing.Point(65, 107)
        Me.CboSavNo.Name = "CboSavNo"
        Me.CboSavNo.Size = New System.Drawing.Size(132, 24)
        Me.CboSavNo.TabIndex = 145
        '
        'TxtGRate
        '
        Me.TxtGRate.BackColor = System.Drawing.Color.White
        Me.TxtGRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGRate.Location = New System.Drawing.Point(367, 47)
        Me.TxtGRate.Name = "TxtGRate"
        Me.TxtGRate.Size = New System.Drawing.Size(69, 20)
        Me.TxtGRate.TabIndex = 194
        Me.TxtGRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CustomFormat = "dd/MMM/yyyy"
        Me.DateTimePicker1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(5, 37)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(107, 21)
        Me.DateTimePicker1.TabIndex = 160
        Me.DateTimePicker1.Visible = False
        '
        'cmdTrnFileSaveTran
        '
        Me.cmdTrnFileSaveTran.Location = New System.Drawing.Point(721, 5)
        Me.cmdTrnFileSaveTran.Name = "cmdTrnFileSaveTran"
        Me.cmdTrnFileSaveTran.Size = New System.Drawing.Size(68, 22)
        Me.cmdTrnFileSaveTran.TabIndex = 201
        Me.cmdTrnFileSaveTran.Text = "Don't Use"
        Me.cmdTrnFileSaveTran.UseVisualStyleBackColor = True
        Me.cmdTrnFileSaveTran.Visible = False
        '
        'TxtTop
        '
        Me.TxtTop.BackColor = System.Drawing.Color.White
        Me.TxtTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTop.Location = New System.Drawing.Point(706, 8)
        Me.TxtTop.Name = "TxtTop"
        Me.TxtTop.Size = New System.Drawing.Size(56, 20)
        Me.TxtTop.TabIndex = 157
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(675, 11)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(26, 13)
        Me.Label18.TabIndex = 158
        Me.Label18.Text = "Top"
        '
        'TxtOper_Pass
        '
        Me.TxtOper_Pass.BackColor = System.Drawing.Color.White
        Me.TxtOper_Pass.Enabled = False
        Me.TxtOper_Pass.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOper_Pass.Location = New System.Drawing.Point(76, 47)
        Me.TxtOper_Pass.Name = "TxtOper_Pass"
        Me.TxtOper_Pass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(43)
        Me.TxtOper_Pass.Size = New System.Drawing.Size(73, 20)
        Me.TxtOper_Pass.TabIndex = 195
        Me.TxtOper_Pass.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtRecNo
        '
        Me.TxtRecNo.BackColor = System.Drawing.Color.White
        Me.TxtRecNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRecNo.Location = New System.Drawing.Point(667, 434)
        Me.TxtRecNo.Name = "TxtRecNo"
        Me.TxtRecNo.Size = New System.Drawing.Size(84, 20)
        Me.TxtRecNo.TabIndex = 44
        Me.TxtRecNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DtpRecDate
        '
        Me.DtpRecDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpRecDate.Enabled = False
        Me.DtpRecDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpRecDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpRecDate.Location = New System.Drawing.Point(212, 47)
        Me.DtpRecDate.Name = "DtpRecDate"
        Me.DtpRecDate.Size = New System.Drawing.Size(107, 21)
        Me.DtpRecDate.TabIndex = 191
        '
        'PanelSavMast
        '
        Me.PanelSavMast.BackColor = System.Drawing.Color.Transparent
        Me.PanelSavMast.Controls.Add(Me.CboRecdType)
        Me.PanelSavMast.Controls.Add(Me.DataGrid)
        Me.PanelSavMast.Controls.Add(Me.PanelFind)
        Me.PanelSavMast.Controls.Add(Me.TxtName)
        Me.PanelSavMast.Controls.Add(Me.LblName)
        Me.PanelSavMast.Controls.Add(Me.LblAvgRate)
        Me.PanelSavMast.Controls.Add(Me.PhotoPicture)
        Me.PanelSavMast.Controls.Add(Me.cmdfocus)
        Me.PanelSavMast.Controls.Add(Me.DataProduct)
        Me.PanelSavMast.Controls.Add(Me.cmdlostfocus)
        Me.PanelSavMast.Controls.Add(Me.PanelColMode)
        Me.PanelSavMast.Controls.Add(Me.Label12)
        Me.PanelSavMast.Controls.Add(Me.CboScheme)
        Me.PanelSavMast.Controls.Add(Me.TxtTotIns)
        Me.PanelSavMast.Controls.Add(Me.Label13)
        Me.PanelSavMast.Controls.Add(Me.TxtRecNo)
        Me.PanelSavMast.Controls.Add(Me.Label50)
        Me.PanelSavMast.Controls.Add(Me.TxtNo_Ins)
        Me.PanelSavMast.Controls.Add(Me.TxtWeight)
        Me.PanelSavMast.Controls.Add(Me.CboSavNo)
        Me.PanelSavMast.Controls.Add(Me.Label6)
        Me.PanelSavMast.Controls.Add(Me.Label14)
        Me.PanelSavMast.Controls.Add(Me.TxtTotAmount)
        Me.PanelSavMast.Controls.Add(Me.TxtRemarks)
        Me.PanelSavMast.Controls.Add(Me.TxtTotWeight)
        Me.PanelSavMast.Controls.Add(Me.Label4)
        Me.PanelSavMast.Controls.Add(Me.TxtAmount)
        Me.PanelSavMast.Controls.Add(Me.Label3)
        Me.PanelSavMast.Controls.Add(Me.Label2)
        Me.PanelSavMast.Controls.Add(Me.LstAdd)
        Me.PanelSavMast.Controls.Add(Me.Label26)
        Me.PanelSavMast.Controls.Add(Me.CboBranch)
        Me.PanelSavMast.Controls.Add(Me.Label1)
        Me.PanelSavMast.Controls.Add(Me.CboCashCounter)
        Me.PanelSavMast.Controls.Add(Me.Txtmonths)
        Me.PanelSavMast.Controls.Add(Me.dtpprintdate)
        Me.PanelSavMast.Controls.Add(Me.Label11)
        Me.PanelSavMast.Controls.Add(Me.CboManualAgentName)
        Me.PanelSavMast.Controls.Add(Me.Label21)
        Me.PanelSavMast.Controls.Add(Me.TxtManualRecNo)
        Me.PanelSavMast.Controls.Add(Me.Label22)
        Me.PanelSavMast.Controls.Add(Me.TxtAmountPrint)
        Me.PanelSavMast.Controls.Add(Me.Label40)
        Me.PanelSavMast.Controls.Add(Me.CboStaff)
        Me.PanelSavMast.Controls.Add(Me.lblUserName)
        Me.PanelSavMast.Controls.Add(Me.lblUserCode)
        Me.PanelSavMast.Controls.Add(Me.lblgiftIssueDates)
        Me.PanelSavMast.Controls.Add(Me.ChkGift)
        Me.PanelSavMast.Controls.Add(Me.CmdGiftIssue)
        Me.PanelSavMast.Location = New System.Drawing.Point(8, 72)
        Me.PanelSavMast.Name = "PanelSavMast"
        Me.PanelSavMast.Size = New System.Drawing.Size(757, 455)
        Me.PanelSavMast.TabIndex = 196
        '
        'CboRecdType
        '
        Me.CboRecdType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboRecdType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboRecdType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboRecdType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboRecdType.FormattingEnabled = True
        Me.CboRecdType.Location = New System.Drawing.Point(226, 433)
        Me.CboRecdType.Name = "CboRecdType"
        Me.CboRecdType.Size = New System.Drawing.Size(109, 21)
        Me.CboRecdType.TabIndex = 496
        Me.CboRecdType.Visible = False
        '
        'DataGrid
        '
        Me.DataGrid.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.PowderBlue
        Me.DataGrid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGrid.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGrid.Location = New System.Drawing.Point(221, 146)
        Me.DataGrid.Name = "DataGrid"
        Me.DataGrid.ReadOnly = True
        Me.DataGrid.RowHeadersVisible = False
        Me.DataGrid.Size = New System.Drawing.Size(101, 23)
        Me.DataGrid.TabIndex = 154
        Me.DataGrid.Visible = False
        '
        'TxtName
        '
        Me.TxtName.AcceptsReturn = True
        Me.TxtName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtName.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtName.Location = New System.Drawing.Point(65, 77)
        Me.TxtName.MaxLength = 0
        Me.TxtName.Name = "TxtName"
        Me.TxtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtName.Size = New System.Drawing.Size(270, 25)
        Me.TxtName.TabIndex = 490
        '
        'LblName
        '
        Me.LblName.AutoSize = True
        Me.LblName.BackColor = System.Drawing.Color.Transparent
        Me.LblName.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblName.ForeColor = System.Drawing.Color.Blue
        Me.LblName.Location = New System.Drawing.Point(10, 81)
        Me.LblName.Name = "LblName"
        Me.LblName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblName.Size = New System.Drawing.Size(47, 16)
        Me.LblName.TabIndex = 491
        Me.LblName.Text = "NAME"
        '
        'LblAvgRate
        '
        Me.LblAvgRate.AutoSize = True
        Me.LblAvgRate.BackColor = System.Drawing.Color.Transparent
        Me.LblAvgRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAvgRate.ForeColor = System.Drawing.Color.Blue
        Me.LblAvgRate.Location = New System.Drawing.Point(432, 421)
        Me.LblAvgRate.Name = "LblAvgRate"
        Me.LblAvgRate.Size = New System.Drawing.Size(82, 13)
        Me.LblAvgRate.TabIndex = 489
        Me.LblAvgRate.Text = "Average Rate : "
        '
        'PhotoPicture
        '
        Me.PhotoPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture.Image = CType(resources.GetObject("PhotoPicture.Image"), System.Drawing.Image)
        Me.PhotoPicture.Location = New System.Drawing.Point(199, 108)
        Me.PhotoPicture.Name = "PhotoPicture"
        Me.PhotoPicture.Size = New System.Drawing.Size(132, 131)
        Me.PhotoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture.TabIndex = 176
        Me.PhotoPicture.TabStop = False
        '
        'cmdfocus
        '
        Me.cmdfocus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdfocus.AutoEllipsis = True
        Me.cmdfocus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdfocus.BackColor = System.Drawing.Color.Transparent
        Me.cmdfocus.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdfocus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdfocus.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdfocus.FlatAppearance.BorderSize = 0
        Me.cmdfocus.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdfocus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdfocus.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.cmdfocus.ForeColor = System.Drawing.Color.Red
        Me.cmdfocus.Location = New System.Drawing.Point(620, 62)
        Me.cmdfocus.Name = "cmdfocus"
        Me.cmdfocus.Padding = New System.Windows.Forms.Padding(0, 0, 14, 9)
        Me.cmdfocus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdfocus.Size = New System.Drawing.Size(127, 79)
        Me.cmdfocus.TabIndex = 174
        Me.cmdfocus.Text = "E&xit"
        Me.cmdfocus.UseVisualStyleBackColor = False
        Me.cmdfocus.Visible = False
        '
        'DataProduct
        '
        Me.DataProduct.AllowUserToDeleteRows = False
        Me.DataProduct.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataProduct.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataProduct.Location = New System.Drawing.Point(338, 202)
        Me.DataProduct.Name = "DataProduct"
        Me.DataProduct.ReadOnly = True
        Me.DataProduct.RowHeadersVisible = False
        Me.DataProduct.Size = New System.Drawing.Size(413, 216)
        Me.DataProduct.TabIndex = 153
        '
        'cmdlostfocus
        '
        Me.cmdlostfocus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdlostfocus.AutoEllipsis = True
        Me.cmdlostfocus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdlostfocus.BackColor = System.Drawing.Color.Transparent
        Me.cmdlostfocus.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdlostfocus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdlostfocus.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.cmdlostfocus.FlatAppearance.BorderSize = 0
        Me.cmdlostfocus.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdlostfocus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdlostfocus.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.cmdlostfocus.ForeColor = System.Drawing.Color.Red
        Me.cmdlostfocus.Image = CType(resources.GetObject("cmdlostfocus.Image"), System.Drawing.Image)
        Me.cmdlostfocus.Location = New System.Drawing.Point(624, 13)
        Me.cmdlostfocus.Name = "cmdlostfocus"
        Me.cmdlostfocus.Padding = New System.Windows.Forms.Padding(0, 0, 14, 9)
        Me.cmdlostfocus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdlostfocus.Size = New System.Drawing.Size(127, 79)
        Me.cmdlostfocus.TabIndex = 173
        Me.cmdlostfocus.Text = "E&xit"
        Me.cmdlostfocus.UseVisualStyleBackColor = False
        Me.cmdlostfocus.Visible = False
        '
        'PanelColMode
        '
        Me.PanelColMode.Controls.Add(Me.FrameCollection)
        Me.PanelColMode.Controls.Add(Me.lblMaturityDates)
        Me.PanelColMode.Controls.Add(Me.CboBankOld)
        Me.PanelColMode.Controls.Add(Me.TxtBankchargesOld)
        Me.PanelColMode.Controls.Add(Me.LinklblTxtFileImport)
        Me.PanelColMode.Controls.Add(Me.LinklblHandExport)
        Me.PanelColMode.Controls.Add(Me.LinklblHandImport)
        Me.PanelColMode.Controls.Add(Me.LinklblPwdClear)
        Me.PanelColMode.Controls.Add(Me.cmdtxtfileimport)
        Me.PanelColMode.Controls.Add(Me.Label10)
        Me.PanelColMode.Controls.Add(Me.DtpChDate)
        Me.PanelColMode.Controls.Add(Me.TxtChDDNo)
        Me.PanelColMode.Controls.Add(Me.Label9)
        Me.PanelColMode.Controls.Add(Me.RadioOnline)
        Me.PanelColMode.Controls.Add(Me.RadioCredit)
        Me.PanelColMode.Controls.Add(Me.RadioMO)
        Me.PanelColMode.Controls.Add(Me.RadioDD)
        Me.PanelColMode.Controls.Add(Me.RadioCheque)
        Me.PanelColMode.Controls.Add(Me.RadioCash)
        Me.PanelColMode.Controls.Add(Me.cmdPwdClear)
        Me.PanelColMode.Controls.Add(Me.CmdHandImPort)
        Me.PanelColMode.Controls.Add(Me.CmdHandExport)
        Me.PanelColMode.Controls.Add(Me.Label19)
        Me.PanelColMode.Controls.Add(Me.Label20)
        Me.PanelColMode.Location = New System.Drawing.Point(6, 175)
        Me.PanelColMode.Name = "PanelColMode"
        Me.PanelColMode.Size = New System.Drawing.Size(329, 182)
        Me.PanelColMode.TabIndex = 152
        '
        'FrameCollection
        '
        Me.FrameCollection.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FrameCollection.Controls.Add(Me.TxtAdvance)
        Me.FrameCollection.Controls.Add(Me.Label74)
        Me.FrameCollection.Controls.Add(Me.TxtCheque)
        Me.FrameCollection.Controls.Add(Me.TxtCreditCard)
        Me.FrameCollection.Controls.Add(Me.TxtCash)
        Me.FrameCollection.Controls.Add(Me.Label73)
        Me.FrameCollection.Controls.Add(Me.Label75)
        Me.FrameCollection.Controls.Add(Me.Label77)
        Me.FrameCollection.Location = New System.Drawing.Point(0, 1)
        Me.FrameCollection.Name = "FrameCollection"
        Me.FrameCollection.Size = New System.Drawing.Size(192, 124)
        Me.FrameCollection.TabIndex = 499
        '
        'TxtAdvance
        '
        Me.TxtAdvance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAdvance.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtAdvance.Location = New System.Drawing.Point(88, 94)
        Me.TxtAdvance.Name = "TxtAdvance"
        Me.TxtAdvance.Size = New System.Drawing.Size(99, 24)
        Me.TxtAdvance.TabIndex = 699
        Me.TxtAdvance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.ForeColor = System.Drawing.Color.Blue
        Me.Label74.Location = New System.Drawing.Point(-1, 96)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(71, 20)
        Me.Label74.TabIndex = 700
        Me.Label74.Text = "Advance"
        '
        'TxtCheque
        '
        Me.TxtCheque.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCheque.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCheque.Location = New System.Drawing.Point(88, 64)
        Me.TxtCheque.Name = "TxtCheque"
        Me.TxtCheque.Size = New System.Drawing.Size(99, 24)
        Me.TxtCheque.TabIndex = 697
        Me.TxtCheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCreditCard
        '
        Me.TxtCreditCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCard.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCreditCard.Location = New System.Drawing.Point(88, 34)
        Me.TxtCreditCard.Name = "TxtCreditCard"
        Me.TxtCreditCard.Size = New System.Drawing.Size(99, 24)
        Me.TxtCreditCard.TabIndex = 696
        Me.TxtCreditCard.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCash
        '
        Me.TxtCash.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCash.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCash.Location = New System.Drawing.Point(88, 4)
        Me.TxtCash.Name = "TxtCash"
        Me.TxtCash.Size = New System.Drawing.Size(99, 24)
        Me.TxtCash.TabIndex = 693
        Me.TxtCash.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.Color.Blue
        Me.Label73.Location = New System.Drawing.Point(-1, 6)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(46, 20)
        Me.Label73.TabIndex = 695
        Me.Label73.Text = "Cash"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.ForeColor = System.Drawing.Color.Blue
        Me.Label75.Location = New System.Drawing.Point(-1, 66)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(65, 20)
        Me.Label75.TabIndex = 694
        Me.Label75.Text = "Cheque"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.ForeColor = System.Drawing.Color.Blue
        Me.Label77.Location = New System.Drawing.Point(-1, 36)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(89, 20)
        Me.Label77.TabIndex = 698
        Me.Label77.Text = "Credit Card"
        '
        'lblMaturityDates
        '
        Me.lblMaturityDates.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaturityDates.ForeColor = System.Drawing.Color.Red
        Me.lblMaturityDates.Location = New System.Drawing.Point(3, 128)
        Me.lblMaturityDates.Name = "lblMaturityDates"
        Me.lblMaturityDates.Size = New System.Drawing.Size(188, 53)
        Me.lblMaturityDates.TabIndex = 488
        Me.lblMaturityDates.Text = "Maturity On"
        Me.lblMaturityDates.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmdHandImPort
        '
        Me.CmdHandImPort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdHandImPort.AutoEllipsis = True
        Me.CmdHandImPort.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdHandImPort.BackColor = System.Drawing.Color.Transparent
        Me.CmdHandImPort.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdHandImPort.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdHandImPort.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdHandImPort.FlatAppearance.BorderSize = 0
        Me.CmdHandImPort.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdHandImPort.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdHandImPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdHandImPort.ForeColor = System.Drawing.Color.Blue
        Me.CmdHandImPort.Location = New System.Drawing.Point(218, 96)
        Me.CmdHandImPort.Name = "CmdHandImPort"
        Me.CmdHandImPort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdHandImPort.Size = New System.Drawing.Size(0, 0)
        Me.CmdHandImPort.TabIndex = 153
        Me.CmdHandImPort.Text = "Machine-Sys"
        Me.CmdHandImPort.UseVisualStyleBackColor = False
        Me.CmdHandImPort.Visible = False
        '
        'CmdHandExport
        '
        Me.CmdHandExport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdHandExport.AutoEllipsis = True
        Me.CmdHandExport.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdHandExport.BackColor = System.Drawing.Color.Transparent
        Me.CmdHandExport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdHandExport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdHandExport.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.CmdHandExport.FlatAppearance.BorderSize = 0
        Me.CmdHandExport.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdHandExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdHandExport.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdHandExport.ForeColor = System.Drawing.Color.Black
        Me.CmdHandExport.Location = New System.Drawing.Point(217, 125)
        Me.CmdHandExport.Name = "CmdHandExport"
        Me.CmdHandExport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdHandExport.Size = New System.Drawing.Size(0, 0)
        Me.CmdHandExport.TabIndex = 152
        Me.CmdHandExport.Text = "Sys-Machine"
        Me.CmdHandExport.UseVisualStyleBackColor = False
        Me.CmdHandExport.Visible = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(0, 105)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(41, 13)
        Me.Label19.TabIndex = 160
        Me.Label19.Text = "Charge"
        Me.Label19.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(10, 54)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(46, 13)
        Me.Label12.TabIndex = 151
        Me.Label12.Text = "Scheme"
        '
        'CboScheme
        '
        Me.CboScheme.BackColor = System.Drawing.Color.White
        Me.CboScheme.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboScheme.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboScheme.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboScheme.FormattingEnabled = True
        Me.CboScheme.Location = New System.Drawing.Point(65, 50)
        Me.CboScheme.Name = "CboScheme"
        Me.CboScheme.Size = New System.Drawing.Size(270, 21)
        Me.CboScheme.TabIndex = 150
        '
        'TxtTotIns
        '
        Me.TxtTotIns.BackColor = System.Drawing.Color.White
        Me.TxtTotIns.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotIns.Location = New System.Drawing.Point(338, 434)
        Me.TxtTotIns.Name = "TxtTotIns"
        Me.TxtTotIns.Size = New System.Drawing.Size(25, 20)
        Me.TxtTotIns.TabIndex = 149
        Me.TxtTotIns.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(378, 437)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(43, 13)
        Me.Label13.TabIndex = 151
        Me.Label13.Text = "Amount"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Blue
        Me.Label50.Location = New System.Drawing.Point(614, 437)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(47, 13)
        Me.Label50.TabIndex = 43
        Me.Label50.Text = "Rec_No"
        '
        'TxtNo_Ins
        '
        Me.TxtNo_Ins.BackColor = System.Drawing.Color.White
        Me.TxtNo_Ins.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNo_Ins.Location = New System.Drawing.Point(261, 409)
        Me.TxtNo_Ins.Name = "TxtNo_Ins"
        Me.TxtNo_Ins.Size = New System.Drawing.Size(74, 20)
        Me.TxtNo_Ins.TabIndex = 148
        Me.TxtNo_Ins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtWeight
        '
        Me.TxtWeight.BackColor = System.Drawing.Color.White
        Me.TxtWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWeight.Location = New System.Drawing.Point(65, 409)
        Me.TxtWeight.Name = "TxtWeight"
        Me.TxtWeight.Size = New System.Drawing.Size(159, 20)
        Me.TxtWeight.TabIndex = 146
        Me.TxtWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtAmountPrint
        '
        Me.TxtAmountPrint.BackColor = System.Drawing.Color.White
        Me.TxtAmountPrint.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmountPrint.Location = New System.Drawing.Point(68, 143)
        Me.TxtAmountPrint.Name = "TxtAmountPrint"
        Me.TxtAmountPrint.Size = New System.Drawing.Size(125, 18)
        Me.TxtAmountPrint.TabIndex = 492
        Me.TxtAmountPrint.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Blue
        Me.Label40.Location = New System.Drawing.Point(3, 437)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(29, 13)
        Me.Label40.TabIndex = 494
        Me.Label40.Text = "Staff"
        Me.Label40.Visible = False
        '
        'CboStaff
        '
        Me.CboStaff.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStaff.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboStaff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboStaff.FormattingEnabled = True
        Me.CboStaff.Location = New System.Drawing.Point(65, 433)
        Me.CboStaff.Name = "CboStaff"
        Me.CboStaff.Size = New System.Drawing.Size(159, 21)
        Me.CboStaff.TabIndex = 495
        Me.CboStaff.Visible = False
        '
        'lblUserName
        '
        Me.lblUserName.BackColor = System.Drawing.Color.Transparent
        Me.lblUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.ForeColor = System.Drawing.Color.Blue
        Me.lblUserName.Location = New System.Drawing.Point(3, 431)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(250, 20)
        Me.lblUserName.TabIndex = 134
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUserCode
        '
        Me.lblUserCode.BackColor = System.Drawing.Color.Transparent
        Me.lblUserCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserCode.ForeColor = System.Drawing.Color.Blue
        Me.lblUserCode.Location = New System.Drawing.Point(283, 431)
        Me.lblUserCode.Name = "lblUserCode"
        Me.lblUserCode.Size = New System.Drawing.Size(52, 20)
        Me.lblUserCode.TabIndex = 135
        Me.lblUserCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblgiftIssueDates
        '
        Me.lblgiftIssueDates.AutoSize = True
        Me.lblgiftIssueDates.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblgiftIssueDates.ForeColor = System.Drawing.Color.Red
        Me.lblgiftIssueDates.Location = New System.Drawing.Point(274, 388)
        Me.lblgiftIssueDates.Name = "lblgiftIssueDates"
        Me.lblgiftIssueDates.Size = New System.Drawing.Size(0, 13)
        Me.lblgiftIssueDates.TabIndex = 497
        Me.lblgiftIssueDates.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChkGift
        '
        Me.ChkGift.AutoSize = True
        Me.ChkGift.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkGift.ForeColor = System.Drawing.Color.Blue
        Me.ChkGift.Location = New System.Drawing.Point(228, 387)
        Me.ChkGift.Name = "ChkGift"
        Me.ChkGift.Size = New System.Drawing.Size(50, 17)
        Me.ChkGift.TabIndex = 493
        Me.ChkGift.Text = "GIFT"
        Me.ChkGift.UseVisualStyleBackColor = True
        '
        'CmdGiftIssue
        '
        Me.CmdGiftIssue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdGiftIssue.AutoEllipsis = True
        Me.CmdGiftIssue.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdGiftIssue.BackColor = System.Drawing.Color.Transparent
        Me.CmdGiftIssue.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdGiftIssue.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdGiftIssue.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdGiftIssue.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdGiftIssue.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdGiftIssue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdGiftIssue.ForeColor = System.Drawing.Color.Blue
        Me.CmdGiftIssue.Image = CType(resources.GetObject("CmdGiftIssue.Image"), System.Drawing.Image)
        Me.CmdGiftIssue.Location = New System.Drawing.Point(277, 383)
        Me.CmdGiftIssue.Name = "CmdGiftIssue"
        Me.CmdGiftIssue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdGiftIssue.Size = New System.Drawing.Size(58, 23)
        Me.CmdGiftIssue.TabIndex = 498
        Me.CmdGiftIssue.Text = "Issue"
        Me.CmdGiftIssue.UseVisualStyleBackColor = False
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
        Me.cusflx.Location = New System.Drawing.Point(190, 561)
        Me.cusflx.MultiSelect = False
        Me.cusflx.Name = "cusflx"
        Me.cusflx.Size = New System.Drawing.Size(13, 32)
        Me.cusflx.TabIndex = 492
        Me.cusflx.UseCompatibleStateImageBehavior = False
        Me.cusflx.View = System.Windows.Forms.View.Details
        Me.cusflx.Visible = False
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
        Me.CmdExit.Location = New System.Drawing.Point(521, 4)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(95, 25)
        Me.CmdExit.TabIndex = 5
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'GroupBox4
        '
        Me.GroupBox4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox4.Controls.Add(Me.ChkDiffView)
        Me.GroupBox4.Controls.Add(Me.DateTimePicker2)
        Me.GroupBox4.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox4.Controls.Add(Me.TxtTop)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Controls.Add(Me.CmdExit)
        Me.GroupBox4.Controls.Add(Me.CmdSave)
        Me.GroupBox4.Controls.Add(Me.CmdView)
        Me.GroupBox4.Controls.Add(Me.CmdEdit)
        Me.GroupBox4.Controls.Add(Me.CmdDelete)
        Me.GroupBox4.Controls.Add(Me.CmdAdd)
        Me.GroupBox4.Controls.Add(Me.CmdBack)
        Me.GroupBox4.Controls.Add(Me.cmdTrnFileSaveTran)
        Me.GroupBox4.Location = New System.Drawing.Point(-36, -2)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(809, 31)
        Me.GroupBox4.TabIndex = 189
        Me.GroupBox4.TabStop = False
        '
        'ChkDiffView
        '
        Me.ChkDiffView.AutoSize = True
        Me.ChkDiffView.ForeColor = System.Drawing.Color.Blue
        Me.ChkDiffView.Location = New System.Drawing.Point(619, 10)
        Me.ChkDiffView.Name = "ChkDiffView"
        Me.ChkDiffView.Size = New System.Drawing.Size(42, 17)
        Me.ChkDiffView.TabIndex = 202
        Me.ChkDiffView.Text = "Diff"
        Me.ChkDiffView.UseVisualStyleBackColor = True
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
        Me.CmdSave.Location = New System.Drawing.Point(137, 4)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(95, 25)
        Me.CmdSave.TabIndex = 1
        Me.CmdSave.Text = "&SAVE"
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
        Me.CmdView.Location = New System.Drawing.Point(425, 4)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(95, 25)
        Me.CmdView.TabIndex = 4
        Me.CmdView.Text = "&VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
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
        Me.CmdEdit.Location = New System.Drawing.Point(233, 4)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(95, 25)
        Me.CmdEdit.TabIndex = 2
        Me.CmdEdit.Text = "&EDIT"
        Me.CmdEdit.UseVisualStyleBackColor = False
        '
        'CmdDelete
        '
        Me.CmdDelete.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdDelete.AutoEllipsis = True
        Me.CmdDelete.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdDelete.BackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdDelete.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.ForeColor = System.Drawing.Color.Blue
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(329, 4)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(95, 25)
        Me.CmdDelete.TabIndex = 3
        Me.CmdDelete.Text = "&DELETE"
        Me.CmdDelete.UseVisualStyleBackColor = False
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
        Me.CmdAdd.Location = New System.Drawing.Point(41, 4)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(95, 25)
        Me.CmdAdd.TabIndex = 0
        Me.CmdAdd.Text = "&ADD"
        Me.CmdAdd.UseVisualStyleBackColor = False
        '
        'CmdBack
        '
        Me.CmdBack.Location = New System.Drawing.Point(6, 8)
        Me.CmdBack.Name = "CmdBack"
        Me.CmdBack.Size = New System.Drawing.Size(0, 0)
        Me.CmdBack.TabIndex = 99
        Me.CmdBack.Text = "&Back"
        Me.CmdBack.UseVisualStyleBackColor = True
        Me.CmdBack.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(23, 49)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 190
        Me.Label5.Text = "Password"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(152, 49)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 192
        Me.Label7.Text = "Rec_Date"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(325, 49)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 13)
        Me.Label8.TabIndex = 193
        Me.Label8.Text = "GRate"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(889, 10)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(22, 13)
        Me.Label25.TabIndex = 717
        Me.Label25.Text = "TO"
        '
        'DtpToDate
        '
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(910, 5)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(107, 24)
        Me.DtpToDate.TabIndex = 716
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(782, 5)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(107, 24)
        Me.DtpFrDate.TabIndex = 714
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(741, 10)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(38, 13)
        Me.Label24.TabIndex = 715
        Me.Label24.Text = "FROM"
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.BackColor = System.Drawing.Color.White
        Me.Msf.ColumnInfo = "15,0,0,0,0,85,Columns:"
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(12, 92)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 17
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(57, 47)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 718
        Me.Msf.Visible = False
        '
        'DtpServDate
        '
        Me.DtpServDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpServDate.Enabled = False
        Me.DtpServDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpServDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpServDate.Location = New System.Drawing.Point(457, 332)
        Me.DtpServDate.Name = "DtpServDate"
        Me.DtpServDate.Size = New System.Drawing.Size(107, 21)
        Me.DtpServDate.TabIndex = 719
        Me.DtpServDate.Visible = False
        '
        'MsfAdvance
        '
        Me.MsfAdvance.BackColor = System.Drawing.Color.PowderBlue
        Me.MsfAdvance.ColumnInfo = "7,1,0,0,0,100,Columns:"
        Me.MsfAdvance.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfAdvance.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfAdvance.Location = New System.Drawing.Point(4, 3)
        Me.MsfAdvance.Name = "MsfAdvance"
        Me.MsfAdvance.Rows.DefaultSize = 20
        Me.MsfAdvance.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MsfAdvance.Size = New System.Drawing.Size(15, 24)
        Me.MsfAdvance.StyleInfo = resources.GetString("MsfAdvance.StyleInfo")
        Me.MsfAdvance.TabIndex = 721
        Me.MsfAdvance.Visible = False
        '
        'FrameBank
        '
        Me.FrameBank.BackColor = System.Drawing.Color.Transparent
        Me.FrameBank.Controls.Add(Me.TxtBankcharges)
        Me.FrameBank.Controls.Add(Me.CboChequeBank)
        Me.FrameBank.Controls.Add(Me.LstSales)
        Me.FrameBank.Controls.Add(Me.LstPurStone)
        Me.FrameBank.Controls.Add(Me.LstPurchase)
        Me.FrameBank.Controls.Add(Me.LstCollection)
        Me.FrameBank.Controls.Add(Me.DtpChqDate)
        Me.FrameBank.Controls.Add(Me.TxtBankTotNos)
        Me.FrameBank.Controls.Add(Me.Label109)
        Me.FrameBank.Controls.Add(Me.TxtBankTotAmt)
        Me.FrameBank.Controls.Add(Me.Label110)
        Me.FrameBank.Controls.Add(Me.LstBank)
        Me.FrameBank.Controls.Add(Me.Label111)
        Me.FrameBank.Controls.Add(Me.CboBank)
        Me.FrameBank.Controls.Add(Me.TxtChqNo)
        Me.FrameBank.Controls.Add(Me.TxtChqAmt)
        Me.FrameBank.Controls.Add(Me.Label112)
        Me.FrameBank.Controls.Add(Me.Label113)
        Me.FrameBank.Controls.Add(Me.TxtBankCharge)
        Me.FrameBank.Controls.Add(Me.Label114)
        Me.FrameBank.Controls.Add(Me.Label115)
        Me.FrameBank.Controls.Add(Me.Label217)
        Me.FrameBank.Location = New System.Drawing.Point(8, 35)
        Me.FrameBank.Name = "FrameBank"
        Me.FrameBank.Size = New System.Drawing.Size(397, 206)
        Me.FrameBank.TabIndex = 722
        Me.FrameBank.TabStop = False
        Me.FrameBank.Visible = False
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
        'CboChequeBank
        '
        Me.CboChequeBank.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboChequeBank.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboChequeBank.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboChequeBank.FormattingEnabled = True
        Me.CboChequeBank.Location = New System.Drawing.Point(71, 11)
        Me.CboChequeBank.Name = "CboChequeBank"
        Me.CboChequeBank.Size = New System.Drawing.Size(324, 21)
        Me.CboChequeBank.TabIndex = 692
        '
        'LstSales
        '
        Me.LstSales.AllowColumnReorder = True
        Me.LstSales.AllowDrop = True
        Me.LstSales.AutoArrange = False
        Me.LstSales.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LstSales.BackgroundImageTiled = True
        Me.LstSales.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstSales.ForeColor = System.Drawing.Color.Black
        Me.LstSales.FullRowSelect = True
        Me.LstSales.GridLines = True
        Me.LstSales.LabelEdit = True
        Me.LstSales.Location = New System.Drawing.Point(204, 109)
        Me.LstSales.MultiSelect = False
        Me.LstSales.Name = "LstSales"
        Me.LstSales.Size = New System.Drawing.Size(20, 20)
        Me.LstSales.TabIndex = 691
        Me.LstSales.UseCompatibleStateImageBehavior = False
        Me.LstSales.View = System.Windows.Forms.View.Details
        Me.LstSales.Visible = False
        '
        'LstPurStone
        '
        Me.LstPurStone.AllowColumnReorder = True
        Me.LstPurStone.AllowDrop = True
        Me.LstPurStone.AutoArrange = False
        Me.LstPurStone.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LstPurStone.BackgroundImageTiled = True
        Me.LstPurStone.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstPurStone.ForeColor = System.Drawing.Color.Black
        Me.LstPurStone.FullRowSelect = True
        Me.LstPurStone.GridLines = True
        Me.LstPurStone.LabelEdit = True
        Me.LstPurStone.Location = New System.Drawing.Point(196, 101)
        Me.LstPurStone.MultiSelect = False
        Me.LstPurStone.Name = "LstPurStone"
        Me.LstPurStone.Size = New System.Drawing.Size(20, 20)
        Me.LstPurStone.TabIndex = 690
        Me.LstPurStone.UseCompatibleStateImageBehavior = False
        Me.LstPurStone.View = System.Windows.Forms.View.Details
        Me.LstPurStone.Visible = False
        '
        'LstPurchase
        '
        Me.LstPurchase.AllowColumnReorder = True
        Me.LstPurchase.AllowDrop = True
        Me.LstPurchase.AutoArrange = False
        Me.LstPurchase.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LstPurchase.BackgroundImageTiled = True
        Me.LstPurchase.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstPurchase.ForeColor = System.Drawing.Color.Black
        Me.LstPurchase.FullRowSelect = True
        Me.LstPurchase.GridLines = True
        Me.LstPurchase.LabelEdit = True
        Me.LstPurchase.Location = New System.Drawing.Point(188, 93)
        Me.LstPurchase.MultiSelect = False
        Me.LstPurchase.Name = "LstPurchase"
        Me.LstPurchase.Size = New System.Drawing.Size(20, 20)
        Me.LstPurchase.TabIndex = 688
        Me.LstPurchase.UseCompatibleStateImageBehavior = False
        Me.LstPurchase.View = System.Windows.Forms.View.Details
        Me.LstPurchase.Visible = False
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
        Me.LstCollection.Location = New System.Drawing.Point(214, 121)
        Me.LstCollection.MultiSelect = False
        Me.LstCollection.Name = "LstCollection"
        Me.LstCollection.Size = New System.Drawing.Size(32, 35)
        Me.LstCollection.TabIndex = 531
        Me.LstCollection.UseCompatibleStateImageBehavior = False
        Me.LstCollection.View = System.Windows.Forms.View.Details
        Me.LstCollection.Visible = False
        '
        'DtpChqDate
        '
        Me.DtpChqDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpChqDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpChqDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpChqDate.Location = New System.Drawing.Point(292, 40)
        Me.DtpChqDate.Name = "DtpChqDate"
        Me.DtpChqDate.Size = New System.Drawing.Size(104, 21)
        Me.DtpChqDate.TabIndex = 530
        '
        'TxtBankTotNos
        '
        Me.TxtBankTotNos.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBankTotNos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBankTotNos.Location = New System.Drawing.Point(64, 183)
        Me.TxtBankTotNos.Name = "TxtBankTotNos"
        Me.TxtBankTotNos.Size = New System.Drawing.Size(50, 20)
        Me.TxtBankTotNos.TabIndex = 63
        Me.TxtBankTotNos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label109.ForeColor = System.Drawing.Color.Blue
        Me.Label109.Location = New System.Drawing.Point(5, 186)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(53, 13)
        Me.Label109.TabIndex = 64
        Me.Label109.Text = "Total Nos"
        '
        'TxtBankTotAmt
        '
        Me.TxtBankTotAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBankTotAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBankTotAmt.Location = New System.Drawing.Point(292, 183)
        Me.TxtBankTotAmt.Name = "TxtBankTotAmt"
        Me.TxtBankTotAmt.Size = New System.Drawing.Size(101, 20)
        Me.TxtBankTotAmt.TabIndex = 61
        Me.TxtBankTotAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label110.ForeColor = System.Drawing.Color.Blue
        Me.Label110.Location = New System.Drawing.Point(252, 186)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(43, 13)
        Me.Label110.TabIndex = 62
        Me.Label110.Text = "Amount"
        '
        'LstBank
        '
        Me.LstBank.AllowColumnReorder = True
        Me.LstBank.AllowDrop = True
        Me.LstBank.AutoArrange = False
        Me.LstBank.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstBank.BackgroundImageTiled = True
        Me.LstBank.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstBank.ForeColor = System.Drawing.Color.Black
        Me.LstBank.FullRowSelect = True
        Me.LstBank.GridLines = True
        Me.LstBank.LabelEdit = True
        Me.LstBank.Location = New System.Drawing.Point(5, 94)
        Me.LstBank.MultiSelect = False
        Me.LstBank.Name = "LstBank"
        Me.LstBank.Size = New System.Drawing.Size(388, 86)
        Me.LstBank.TabIndex = 58
        Me.LstBank.UseCompatibleStateImageBehavior = False
        Me.LstBank.View = System.Windows.Forms.View.Details
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label111.ForeColor = System.Drawing.Color.Blue
        Me.Label111.Location = New System.Drawing.Point(2, 73)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(40, 13)
        Me.Label111.TabIndex = 57
        Me.Label111.Text = "ChqNo"
        '
        'CboBank
        '
        Me.CboBank.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CboBank.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBank.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBank.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBank.FormattingEnabled = True
        Me.CboBank.Location = New System.Drawing.Point(71, 40)
        Me.CboBank.MaxDropDownItems = 14
        Me.CboBank.Name = "CboBank"
        Me.CboBank.Size = New System.Drawing.Size(218, 21)
        Me.CboBank.TabIndex = 163
        '
        'TxtChqNo
        '
        Me.TxtChqNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChqNo.Location = New System.Drawing.Point(71, 69)
        Me.TxtChqNo.Name = "TxtChqNo"
        Me.TxtChqNo.Size = New System.Drawing.Size(96, 20)
        Me.TxtChqNo.TabIndex = 54
        Me.TxtChqNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtChqAmt
        '
        Me.TxtChqAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChqAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChqAmt.Location = New System.Drawing.Point(292, 69)
        Me.TxtChqAmt.Name = "TxtChqAmt"
        Me.TxtChqAmt.Size = New System.Drawing.Size(103, 20)
        Me.TxtChqAmt.TabIndex = 51
        Me.TxtChqAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label112.ForeColor = System.Drawing.Color.Blue
        Me.Label112.Location = New System.Drawing.Point(2, 44)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(63, 13)
        Me.Label112.TabIndex = 56
        Me.Label112.Text = "Bank Name"
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label113.ForeColor = System.Drawing.Color.Blue
        Me.Label113.Location = New System.Drawing.Point(113, 185)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(46, 13)
        Me.Label113.TabIndex = 66
        Me.Label113.Text = "Charges"
        '
        'TxtBankCharge
        '
        Me.TxtBankCharge.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBankCharge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBankCharge.Location = New System.Drawing.Point(198, 69)
        Me.TxtBankCharge.Name = "TxtBankCharge"
        Me.TxtBankCharge.Size = New System.Drawing.Size(56, 20)
        Me.TxtBankCharge.TabIndex = 528
        Me.TxtBankCharge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label114.ForeColor = System.Drawing.Color.Blue
        Me.Label114.Location = New System.Drawing.Point(166, 73)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(36, 13)
        Me.Label114.TabIndex = 529
        Me.Label114.Text = "Comm"
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label115.ForeColor = System.Drawing.Color.Blue
        Me.Label115.Location = New System.Drawing.Point(252, 73)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(43, 13)
        Me.Label115.TabIndex = 55
        Me.Label115.Text = "Amount"
        '
        'Label217
        '
        Me.Label217.AutoSize = True
        Me.Label217.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label217.ForeColor = System.Drawing.Color.Blue
        Me.Label217.Location = New System.Drawing.Point(2, 15)
        Me.Label217.Name = "Label217"
        Me.Label217.Size = New System.Drawing.Size(72, 13)
        Me.Label217.TabIndex = 693
        Me.Label217.Text = "Cheque Bank"
        '
        'FrameCreditCard
        '
        Me.FrameCreditCard.BackColor = System.Drawing.Color.Transparent
        Me.FrameCreditCard.Controls.Add(Me.TxtCreditCardCharge)
        Me.FrameCreditCard.Controls.Add(Me.TxtCreditCardCharges)
        Me.FrameCreditCard.Controls.Add(Me.TxtCreditCardTotNos)
        Me.FrameCreditCard.Controls.Add(Me.Label81)
        Me.FrameCreditCard.Controls.Add(Me.TxtCreditCardTotAmt)
        Me.FrameCreditCard.Controls.Add(Me.Label82)
        Me.FrameCreditCard.Controls.Add(Me.Label83)
        Me.FrameCreditCard.Controls.Add(Me.TxtRoundOff)
        Me.FrameCreditCard.Controls.Add(Me.ListView3)
        Me.FrameCreditCard.Controls.Add(Me.LstCreditCard)
        Me.FrameCreditCard.Controls.Add(Me.Label84)
        Me.FrameCreditCard.Controls.Add(Me.TxtCreditCardNo)
        Me.FrameCreditCard.Controls.Add(Me.TxtCreditCardAmt)
        Me.FrameCreditCard.Controls.Add(Me.CboCreditCard)
        Me.FrameCreditCard.Controls.Add(Me.Label85)
        Me.FrameCreditCard.Controls.Add(Me.Label87)
        Me.FrameCreditCard.Controls.Add(Me.Label243)
        Me.FrameCreditCard.Controls.Add(Me.TxtCardDet)
        Me.FrameCreditCard.Controls.Add(Me.Label86)
        Me.FrameCreditCard.Location = New System.Drawing.Point(8, 35)
        Me.FrameCreditCard.Name = "FrameCreditCard"
        Me.FrameCreditCard.Size = New System.Drawing.Size(397, 210)
        Me.FrameCreditCard.TabIndex = 723
        Me.FrameCreditCard.TabStop = False
        Me.FrameCreditCard.Visible = False
        '
        'TxtCreditCardCharge
        '
        Me.TxtCreditCardCharge.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCardCharge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditCardCharge.Location = New System.Drawing.Point(198, 53)
        Me.TxtCreditCardCharge.Name = "TxtCreditCardCharge"
        Me.TxtCreditCardCharge.Size = New System.Drawing.Size(56, 20)
        Me.TxtCreditCardCharge.TabIndex = 526
        Me.TxtCreditCardCharge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCreditCardCharges
        '
        Me.TxtCreditCardCharges.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCardCharges.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditCardCharges.Location = New System.Drawing.Point(154, 185)
        Me.TxtCreditCardCharges.Name = "TxtCreditCardCharges"
        Me.TxtCreditCardCharges.Size = New System.Drawing.Size(99, 20)
        Me.TxtCreditCardCharges.TabIndex = 524
        Me.TxtCreditCardCharges.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCreditCardTotNos
        '
        Me.TxtCreditCardTotNos.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCardTotNos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditCardTotNos.Location = New System.Drawing.Point(64, 185)
        Me.TxtCreditCardTotNos.Name = "TxtCreditCardTotNos"
        Me.TxtCreditCardTotNos.Size = New System.Drawing.Size(50, 20)
        Me.TxtCreditCardTotNos.TabIndex = 522
        Me.TxtCreditCardTotNos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.ForeColor = System.Drawing.Color.Blue
        Me.Label81.Location = New System.Drawing.Point(5, 188)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(53, 13)
        Me.Label81.TabIndex = 523
        Me.Label81.Text = "Total Nos"
        '
        'TxtCreditCardTotAmt
        '
        Me.TxtCreditCardTotAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCardTotAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditCardTotAmt.Location = New System.Drawing.Point(292, 185)
        Me.TxtCreditCardTotAmt.Name = "TxtCreditCardTotAmt"
        Me.TxtCreditCardTotAmt.Size = New System.Drawing.Size(101, 20)
        Me.TxtCreditCardTotAmt.TabIndex = 520
        Me.TxtCreditCardTotAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.ForeColor = System.Drawing.Color.Blue
        Me.Label82.Location = New System.Drawing.Point(252, 188)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(43, 13)
        Me.Label82.TabIndex = 521
        Me.Label82.Text = "Amount"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.ForeColor = System.Drawing.Color.Blue
        Me.Label83.Location = New System.Drawing.Point(111, 188)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(46, 13)
        Me.Label83.TabIndex = 525
        Me.Label83.Text = "Charges"
        '
        'TxtRoundOff
        '
        Me.TxtRoundOff.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRoundOff.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRoundOff.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRoundOff.Location = New System.Drawing.Point(116, 150)
        Me.TxtRoundOff.Name = "TxtRoundOff"
        Me.TxtRoundOff.Size = New System.Drawing.Size(138, 29)
        Me.TxtRoundOff.TabIndex = 519
        Me.TxtRoundOff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtRoundOff.Visible = False
        '
        'ListView3
        '
        Me.ListView3.AllowColumnReorder = True
        Me.ListView3.AllowDrop = True
        Me.ListView3.AutoArrange = False
        Me.ListView3.BackColor = System.Drawing.Color.White
        Me.ListView3.BackgroundImageTiled = True
        Me.ListView3.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView3.ForeColor = System.Drawing.Color.Black
        Me.ListView3.FullRowSelect = True
        Me.ListView3.GridLines = True
        Me.ListView3.LabelEdit = True
        Me.ListView3.Location = New System.Drawing.Point(-187, 20)
        Me.ListView3.MultiSelect = False
        Me.ListView3.Name = "ListView3"
        Me.ListView3.Size = New System.Drawing.Size(96, 105)
        Me.ListView3.TabIndex = 63
        Me.ListView3.UseCompatibleStateImageBehavior = False
        Me.ListView3.View = System.Windows.Forms.View.Details
        Me.ListView3.Visible = False
        '
        'LstCreditCard
        '
        Me.LstCreditCard.AllowColumnReorder = True
        Me.LstCreditCard.AllowDrop = True
        Me.LstCreditCard.AutoArrange = False
        Me.LstCreditCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstCreditCard.BackgroundImageTiled = True
        Me.LstCreditCard.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstCreditCard.ForeColor = System.Drawing.Color.Black
        Me.LstCreditCard.FullRowSelect = True
        Me.LstCreditCard.GridLines = True
        Me.LstCreditCard.LabelEdit = True
        Me.LstCreditCard.Location = New System.Drawing.Point(5, 75)
        Me.LstCreditCard.MultiSelect = False
        Me.LstCreditCard.Name = "LstCreditCard"
        Me.LstCreditCard.Size = New System.Drawing.Size(388, 109)
        Me.LstCreditCard.TabIndex = 58
        Me.LstCreditCard.UseCompatibleStateImageBehavior = False
        Me.LstCreditCard.View = System.Windows.Forms.View.Details
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.ForeColor = System.Drawing.Color.Blue
        Me.Label84.Location = New System.Drawing.Point(5, 57)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(43, 13)
        Me.Label84.TabIndex = 57
        Me.Label84.Text = "CardNo"
        '
        'TxtCreditCardNo
        '
        Me.TxtCreditCardNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCardNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditCardNo.Location = New System.Drawing.Point(64, 53)
        Me.TxtCreditCardNo.Name = "TxtCreditCardNo"
        Me.TxtCreditCardNo.Size = New System.Drawing.Size(103, 20)
        Me.TxtCreditCardNo.TabIndex = 54
        Me.TxtCreditCardNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCreditCardAmt
        '
        Me.TxtCreditCardAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCardAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditCardAmt.Location = New System.Drawing.Point(292, 53)
        Me.TxtCreditCardAmt.Name = "TxtCreditCardAmt"
        Me.TxtCreditCardAmt.Size = New System.Drawing.Size(101, 20)
        Me.TxtCreditCardAmt.TabIndex = 51
        Me.TxtCreditCardAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboCreditCard
        '
        Me.CboCreditCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCreditCard.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCreditCard.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboCreditCard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCreditCard.FormattingEnabled = True
        Me.CboCreditCard.Location = New System.Drawing.Point(65, 30)
        Me.CboCreditCard.Name = "CboCreditCard"
        Me.CboCreditCard.Size = New System.Drawing.Size(327, 21)
        Me.CboCreditCard.TabIndex = 49
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.ForeColor = System.Drawing.Color.Blue
        Me.Label85.Location = New System.Drawing.Point(252, 57)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(43, 13)
        Me.Label85.TabIndex = 55
        Me.Label85.Text = "Amount"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.ForeColor = System.Drawing.Color.Blue
        Me.Label87.Location = New System.Drawing.Point(166, 57)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(36, 13)
        Me.Label87.TabIndex = 527
        Me.Label87.Text = "Comm"
        '
        'Label243
        '
        Me.Label243.AutoSize = True
        Me.Label243.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label243.ForeColor = System.Drawing.Color.Blue
        Me.Label243.Location = New System.Drawing.Point(5, 12)
        Me.Label243.Name = "Label243"
        Me.Label243.Size = New System.Drawing.Size(39, 13)
        Me.Label243.TabIndex = 531
        Me.Label243.Text = "Details"
        '
        'TxtCardDet
        '
        Me.TxtCardDet.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCardDet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCardDet.Location = New System.Drawing.Point(64, 8)
        Me.TxtCardDet.Name = "TxtCardDet"
        Me.TxtCardDet.Size = New System.Drawing.Size(329, 20)
        Me.TxtCardDet.TabIndex = 530
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.ForeColor = System.Drawing.Color.Blue
        Me.Label86.Location = New System.Drawing.Point(5, 34)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(60, 13)
        Me.Label86.TabIndex = 56
        Me.Label86.Text = "Card Name"
        '
        'LblDubReason1
        '
        Me.LblDubReason1.BackColor = System.Drawing.Color.Transparent
        Me.LblDubReason1.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDubReason1.ForeColor = System.Drawing.Color.Red
        Me.LblDubReason1.Location = New System.Drawing.Point(5, 531)
        Me.LblDubReason1.Name = "LblDubReason1"
        Me.LblDubReason1.Size = New System.Drawing.Size(1011, 20)
        Me.LblDubReason1.TabIndex = 724
        Me.LblDubReason1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmSavTransaction
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.OBVITO.My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1020, 657)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.LblDubReason1)
        Me.Controls.Add(Me.FrameCreditCard)
        Me.Controls.Add(Me.FrameBank)
        Me.Controls.Add(Me.MsfAdvance)
        Me.Controls.Add(Me.DtpServDate)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.DtpToDate)
        Me.Controls.Add(Me.DtpFrDate)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.cusflx)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.TxtAutoUpdatedNo)
        Me.Controls.Add(Me.PanelAutoUpdate)
        Me.Controls.Add(Me.TxtAutoUpdatedAmt)
        Me.Controls.Add(Me.CmdName)
        Me.Controls.Add(Me.TxtNodeNo)
        Me.Controls.Add(Me.TxtPortNo)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.TxtSRate)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TxtGRate)
        Me.Controls.Add(Me.TxtOper_Pass)
        Me.Controls.Add(Me.DtpRecDate)
        Me.Controls.Add(Me.PanelSavMast)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmSavTransaction"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SAVINGS TRANSACTION"
        Me.PanelFind.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelAutoUpdate.ResumeLayout(False)
        Me.PanelSavMast.ResumeLayout(False)
        Me.PanelSavMast.PerformLayout()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelColMode.ResumeLayout(False)
        Me.PanelColMode.PerformLayout()
        Me.FrameCollection.ResumeLayout(False)
        Me.FrameCollection.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfAdvance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameBank.ResumeLayout(False)
        Me.FrameBank.PerformLayout()
        Me.FrameCreditCard.ResumeLayout(False)
        Me.FrameCreditCard.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
