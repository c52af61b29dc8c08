Partial Class FrmTagedStockClear
    Inherits System.Windows.Forms.Form
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblRno As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents ChkRange As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents RadioAllTag As System.Windows.Forms.RadioButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmTagedStockClear))
        Me.LstType = New System.Windows.Forms.ListView
        Me.CboBillType = New System.Windows.Forms.ComboBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.TxtRateId = New System.Windows.Forms.TextBox
        Me.TxtPcs = New System.Windows.Forms.TextBox
        Me.CmbParty = New System.Windows.Forms.ComboBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.LstMetal = New System.Windows.Forms.ListView
        Me.LstProductGroup = New System.Windows.Forms.ListView
        Me.LstStockGroup = New System.Windows.Forms.ListView
        Me.LstSubProName = New System.Windows.Forms.ListView
        Me.LstProName = New System.Windows.Forms.ListView
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.TxtNode_Id = New System.Windows.Forms.TextBox
        Me.TxtFrTagNo = New System.Windows.Forms.TextBox
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.CboSize = New System.Windows.Forms.ComboBox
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
        Me.TxtTotStWt = New System.Windows.Forms.TextBox
        Me.Label44 = New System.Windows.Forms.Label
        Me.TxtTotDiaWt = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.TxtBalPcs = New System.Windows.Forms.TextBox
        Me.TxtPlusPcs = New System.Windows.Forms.TextBox
        Me.TxtBalWt = New System.Windows.Forms.TextBox
        Me.TxtPlusWt = New System.Windows.Forms.TextBox
        Me.CboLot = New System.Windows.Forms.ComboBox
        Me.TxtOrdRepNo = New System.Windows.Forms.TextBox
        Me.TxtTotDiaAmt = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.TxtTotStAmt = New System.Windows.Forms.TextBox
        Me.CboTagType = New System.Windows.Forms.ComboBox
        Me.CboPCounter = New System.Windows.Forms.ComboBox
        Me.TxtRate = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TxtLessWt = New System.Windows.Forms.TextBox
        Me.TxtNetWt = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtGrsWt = New System.Windows.Forms.TextBox
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.TxtToTagNo = New System.Windows.Forms.TextBox
        Me.lblRno = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.ChkRange = New System.Windows.Forms.CheckBox
        Me.ChkSizeWise = New System.Windows.Forms.CheckBox
        Me.MsfRange = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TxtRange = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.RadioNonTaged = New System.Windows.Forms.RadioButton
        Me.RadioTaged = New System.Windows.Forms.RadioButton
        Me.RadioAllTag = New System.Windows.Forms.RadioButton
        Me.Chksummary = New System.Windows.Forms.CheckBox
        Me.ChkDesigner = New System.Windows.Forms.CheckBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.FrameHUID = New System.Windows.Forms.Panel
        Me.RadioWOHUID = New System.Windows.Forms.RadioButton
        Me.RadioHUID = New System.Windows.Forms.RadioButton
        Me.RadioHUIDAll = New System.Windows.Forms.RadioButton
        Me.TxtTagID = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.ChkProductWiseSummary = New System.Windows.Forms.CheckBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.RadioStockDate = New System.Windows.Forms.RadioButton
        Me.RadioPlusDate = New System.Windows.Forms.RadioButton
        Me.CboAge = New System.Windows.Forms.ComboBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.TxtAge = New System.Windows.Forms.TextBox
        Me.CboOrderNo = New System.Windows.Forms.ComboBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.CboBranch = New System.Windows.Forms.ListView
        Me.CboIBranch = New System.Windows.Forms.ListView
        Me.Label29 = New System.Windows.Forms.Label
        Me.TxtPictPath = New System.Windows.Forms.TextBox
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.MsfReport = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.FrameView = New System.Windows.Forms.Panel
        Me.MsfExDetails = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.LblOperator = New System.Windows.Forms.Label
        Me.PhotoPicture = New System.Windows.Forms.PictureBox
        Me.Tbl1 = New System.Windows.Forms.TableLayoutPanel
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.DtpTmpDate = New System.Windows.Forms.DateTimePicker
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel
        Me.CmdView = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.Label33 = New System.Windows.Forms.Label
        Me.Tbl2 = New System.Windows.Forms.TableLayoutPanel
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label46 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.MsfRange, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.FrameHUID.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameView.SuspendLayout()
        CType(Me.MsfExDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tbl1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.Tbl2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'LstType
        '
        Me.LstType.AllowColumnReorder = True
        Me.LstType.AllowDrop = True
        Me.LstType.AutoArrange = False
        Me.LstType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstType.BackgroundImageTiled = True
        Me.LstType.CheckBoxes = True
        Me.LstType.Font = New System.Drawing.Font("Lucida Console", 11.25!)
        Me.LstType.ForeColor = System.Drawing.Color.Blue
        Me.LstType.FullRowSelect = True
        Me.LstType.GridLines = True
        Me.LstType.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstType.LabelEdit = True
        Me.LstType.Location = New System.Drawing.Point(775, 409)
        Me.LstType.Name = "LstType"
        Me.LstType.Size = New System.Drawing.Size(279, 216)
        Me.LstType.TabIndex = 603
        Me.LstType.UseCompatibleStateImageBehavior = False
        Me.LstType.View = System.Windows.Forms.View.Details
        '
        'CboBillType
        '
        Me.CboBillType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBillType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.CboBillType.FormattingEnabled = True
        Me.CboBillType.Location = New System.Drawing.Point(620, 459)
        Me.CboBillType.Name = "CboBillType"
        Me.CboBillType.Size = New System.Drawing.Size(152, 21)
        Me.CboBillType.TabIndex = 591
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(560, 462)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(52, 15)
        Me.Label32.TabIndex = 592
        Me.Label32.Text = "B_TYPE"
        '
        'TxtRateId
        '
        Me.TxtRateId.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRateId.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRateId.Location = New System.Drawing.Point(361, 328)
        Me.TxtRateId.Name = "TxtRateId"
        Me.TxtRateId.Size = New System.Drawing.Size(75, 20)
        Me.TxtRateId.TabIndex = 590
        Me.TxtRateId.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtRateId.Visible = False
        '
        'TxtPcs
        '
        Me.TxtPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPcs.Location = New System.Drawing.Point(353, 320)
        Me.TxtPcs.Name = "TxtPcs"
        Me.TxtPcs.Size = New System.Drawing.Size(75, 20)
        Me.TxtPcs.TabIndex = 589
        Me.TxtPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtPcs.Visible = False
        '
        'CmbParty
        '
        Me.CmbParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(456, 190)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(316, 23)
        Me.CmbParty.TabIndex = 257
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.LstMetal)
        Me.Panel1.Controls.Add(Me.LstProductGroup)
        Me.Panel1.Controls.Add(Me.LstStockGroup)
        Me.Panel1.Controls.Add(Me.LstSubProName)
        Me.Panel1.Controls.Add(Me.LstProName)
        Me.Panel1.Controls.Add(Me.Label28)
        Me.Panel1.Controls.Add(Me.Label30)
        Me.Panel1.Controls.Add(Me.Label50)
        Me.Panel1.Controls.Add(Me.Label51)
        Me.Panel1.Controls.Add(Me.LstType)
        Me.Panel1.Controls.Add(Me.CboBillType)
        Me.Panel1.Controls.Add(Me.Label32)
        Me.Panel1.Controls.Add(Me.TxtRateId)
        Me.Panel1.Controls.Add(Me.TxtPcs)
        Me.Panel1.Controls.Add(Me.CmbParty)
        Me.Panel1.Controls.Add(Me.TxtNode_Id)
        Me.Panel1.Controls.Add(Me.TxtFrTagNo)
        Me.Panel1.Controls.Add(Me.DtpFrDate)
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
        Me.Panel1.Controls.Add(Me.Label44)
        Me.Panel1.Controls.Add(Me.TxtTotDiaWt)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label34)
        Me.Panel1.Controls.Add(Me.Label35)
        Me.Panel1.Controls.Add(Me.Label38)
        Me.Panel1.Controls.Add(Me.Label39)
        Me.Panel1.Controls.Add(Me.TxtBalPcs)
        Me.Panel1.Controls.Add(Me.TxtPlusPcs)
        Me.Panel1.Controls.Add(Me.TxtBalWt)
        Me.Panel1.Controls.Add(Me.TxtPlusWt)
        Me.Panel1.Controls.Add(Me.CboLot)
        Me.Panel1.Controls.Add(Me.TxtOrdRepNo)
        Me.Panel1.Controls.Add(Me.TxtTotDiaAmt)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.TxtTotStAmt)
        Me.Panel1.Controls.Add(Me.CboTagType)
        Me.Panel1.Controls.Add(Me.CboPCounter)
        Me.Panel1.Controls.Add(Me.TxtRate)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.TxtLessWt)
        Me.Panel1.Controls.Add(Me.TxtNetWt)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.TxtGrsWt)
        Me.Panel1.Controls.Add(Me.DtpToDate)
        Me.Panel1.Controls.Add(Me.TxtToTagNo)
        Me.Panel1.Controls.Add(Me.lblRno)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label47)
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.Label48)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label26)
        Me.Panel1.Controls.Add(Me.Label49)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label37)
        Me.Panel1.Controls.Add(Me.Label41)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label43)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label36)
        Me.Panel1.Controls.Add(Me.Label40)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.Label22)
        Me.Panel1.Controls.Add(Me.ChkRange)
        Me.Panel1.Controls.Add(Me.ChkSizeWise)
        Me.Panel1.Controls.Add(Me.MsfRange)
        Me.Panel1.Controls.Add(Me.TxtRange)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.Chksummary)
        Me.Panel1.Controls.Add(Me.ChkDesigner)
        Me.Panel1.Controls.Add(Me.Label42)
        Me.Panel1.Controls.Add(Me.Label45)
        Me.Panel1.Controls.Add(Me.FrameHUID)
        Me.Panel1.Controls.Add(Me.TxtTagID)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.ChkProductWiseSummary)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.CboOrderNo)
        Me.Panel1.Controls.Add(Me.Label24)
        Me.Panel1.Controls.Add(Me.CboBranch)
        Me.Panel1.Controls.Add(Me.CboIBranch)
        Me.Panel1.Controls.Add(Me.Label29)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(-40, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1094, 504)
        Me.Panel1.TabIndex = 254
        '
        'LstMetal
        '
        Me.LstMetal.AllowColumnReorder = True
        Me.LstMetal.AllowDrop = True
        Me.LstMetal.AutoArrange = False
        Me.LstMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstMetal.BackgroundImageTiled = True
        Me.LstMetal.CheckBoxes = True
        Me.LstMetal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.LstMetal.ForeColor = System.Drawing.Color.Blue
        Me.LstMetal.FullRowSelect = True
        Me.LstMetal.GridLines = True
        Me.LstMetal.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstMetal.LabelEdit = True
        Me.LstMetal.Location = New System.Drawing.Point(117, 10)
        Me.LstMetal.Name = "LstMetal"
        Me.LstMetal.Size = New System.Drawing.Size(258, 23)
        Me.LstMetal.TabIndex = 0
        Me.LstMetal.UseCompatibleStateImageBehavior = False
        Me.LstMetal.View = System.Windows.Forms.View.Details
        '
        'LstProductGroup
        '
        Me.LstProductGroup.AllowColumnReorder = True
        Me.LstProductGroup.AllowDrop = True
        Me.LstProductGroup.AutoArrange = False
        Me.LstProductGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstProductGroup.BackgroundImageTiled = True
        Me.LstProductGroup.CheckBoxes = True
        Me.LstProductGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.LstProductGroup.ForeColor = System.Drawing.Color.Blue
        Me.LstProductGroup.FullRowSelect = True
        Me.LstProductGroup.GridLines = True
        Me.LstProductGroup.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstProductGroup.LabelEdit = True
        Me.LstProductGroup.Location = New System.Drawing.Point(456, 82)
        Me.LstProductGroup.Name = "LstProductGroup"
        Me.LstProductGroup.Size = New System.Drawing.Size(316, 23)
        Me.LstProductGroup.TabIndex = 622
        Me.LstProductGroup.UseCompatibleStateImageBehavior = False
        Me.LstProductGroup.View = System.Windows.Forms.View.Details
        '
        'LstStockGroup
        '
        Me.LstStockGroup.AllowColumnReorder = True
        Me.LstStockGroup.AllowDrop = True
        Me.LstStockGroup.AutoArrange = False
        Me.LstStockGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstStockGroup.BackgroundImageTiled = True
        Me.LstStockGroup.CheckBoxes = True
        Me.LstStockGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.LstStockGroup.ForeColor = System.Drawing.Color.Blue
        Me.LstStockGroup.FullRowSelect = True
        Me.LstStockGroup.GridLines = True
        Me.LstStockGroup.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstStockGroup.LabelEdit = True
        Me.LstStockGroup.Location = New System.Drawing.Point(117, 82)
        Me.LstStockGroup.Name = "LstStockGroup"
        Me.LstStockGroup.Size = New System.Drawing.Size(258, 23)
        Me.LstStockGroup.TabIndex = 621
        Me.LstStockGroup.UseCompatibleStateImageBehavior = False
        Me.LstStockGroup.View = System.Windows.Forms.View.Details
        '
        'LstSubProName
        '
        Me.LstSubProName.AllowColumnReorder = True
        Me.LstSubProName.AllowDrop = True
        Me.LstSubProName.AutoArrange = False
        Me.LstSubProName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstSubProName.BackgroundImageTiled = True
        Me.LstSubProName.CheckBoxes = True
        Me.LstSubProName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.LstSubProName.ForeColor = System.Drawing.Color.Blue
        Me.LstSubProName.FullRowSelect = True
        Me.LstSubProName.GridLines = True
        Me.LstSubProName.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstSubProName.LabelEdit = True
        Me.LstSubProName.Location = New System.Drawing.Point(456, 118)
        Me.LstSubProName.Name = "LstSubProName"
        Me.LstSubProName.Size = New System.Drawing.Size(316, 23)
        Me.LstSubProName.TabIndex = 619
        Me.LstSubProName.UseCompatibleStateImageBehavior = False
        Me.LstSubProName.View = System.Windows.Forms.View.Details
        '
        'LstProName
        '
        Me.LstProName.AllowColumnReorder = True
        Me.LstProName.AllowDrop = True
        Me.LstProName.AutoArrange = False
        Me.LstProName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstProName.BackgroundImageTiled = True
        Me.LstProName.CheckBoxes = True
        Me.LstProName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.LstProName.ForeColor = System.Drawing.Color.Blue
        Me.LstProName.FullRowSelect = True
        Me.LstProName.GridLines = True
        Me.LstProName.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstProName.LabelEdit = True
        Me.LstProName.Location = New System.Drawing.Point(117, 118)
        Me.LstProName.Name = "LstProName"
        Me.LstProName.Size = New System.Drawing.Size(258, 23)
        Me.LstProName.TabIndex = 620
        Me.LstProName.UseCompatibleStateImageBehavior = False
        Me.LstProName.View = System.Windows.Forms.View.Details
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(43, 86)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(74, 15)
        Me.Label28.TabIndex = 615
        Me.Label28.Text = "Stock Group"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Blue
        Me.Label30.Location = New System.Drawing.Point(374, 86)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(86, 15)
        Me.Label30.TabIndex = 618
        Me.Label30.Text = "Product Group"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Blue
        Me.Label50.Location = New System.Drawing.Point(374, 122)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(71, 15)
        Me.Label50.TabIndex = 617
        Me.Label50.Text = "SubProduct"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Blue
        Me.Label51.Location = New System.Drawing.Point(43, 122)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(49, 15)
        Me.Label51.TabIndex = 616
        Me.Label51.Text = "Product"
        '
        'TxtNode_Id
        '
        Me.TxtNode_Id.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNode_Id.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNode_Id.Location = New System.Drawing.Point(117, 226)
        Me.TxtNode_Id.Name = "TxtNode_Id"
        Me.TxtNode_Id.Size = New System.Drawing.Size(90, 20)
        Me.TxtNode_Id.TabIndex = 10
        Me.TxtNode_Id.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtFrTagNo
        '
        Me.TxtFrTagNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFrTagNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFrTagNo.Location = New System.Drawing.Point(456, 259)
        Me.TxtFrTagNo.Name = "TxtFrTagNo"
        Me.TxtFrTagNo.Size = New System.Drawing.Size(90, 20)
        Me.TxtFrTagNo.TabIndex = 16
        Me.TxtFrTagNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(456, 10)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(135, 22)
        Me.DtpFrDate.TabIndex = 1
        '
        'CboSize
        '
        Me.CboSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSize.FormattingEnabled = True
        Me.CboSize.Location = New System.Drawing.Point(456, 154)
        Me.CboSize.Name = "CboSize"
        Me.CboSize.Size = New System.Drawing.Size(316, 23)
        Me.CboSize.TabIndex = 9
        '
        'TxtWasPcs
        '
        Me.TxtWasPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWasPcs.Location = New System.Drawing.Point(620, 358)
        Me.TxtWasPcs.Name = "TxtWasPcs"
        Me.TxtWasPcs.Size = New System.Drawing.Size(152, 20)
        Me.TxtWasPcs.TabIndex = 29
        Me.TxtWasPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtWasFix
        '
        Me.TxtWasFix.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasFix.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWasFix.Location = New System.Drawing.Point(456, 358)
        Me.TxtWasFix.Name = "TxtWasFix"
        Me.TxtWasFix.Size = New System.Drawing.Size(90, 20)
        Me.TxtWasFix.TabIndex = 28
        Me.TxtWasFix.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtWasPer
        '
        Me.TxtWasPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWasPer.Location = New System.Drawing.Point(285, 358)
        Me.TxtWasPer.Name = "TxtWasPer"
        Me.TxtWasPer.Size = New System.Drawing.Size(90, 20)
        Me.TxtWasPer.TabIndex = 27
        Me.TxtWasPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtWasgm
        '
        Me.TxtWasgm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasgm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWasgm.Location = New System.Drawing.Point(117, 358)
        Me.TxtWasgm.Name = "TxtWasgm"
        Me.TxtWasgm.Size = New System.Drawing.Size(90, 20)
        Me.TxtWasgm.TabIndex = 26
        Me.TxtWasgm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtHMpcs
        '
        Me.TxtHMpcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMpcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHMpcs.Location = New System.Drawing.Point(620, 424)
        Me.TxtHMpcs.Name = "TxtHMpcs"
        Me.TxtHMpcs.Size = New System.Drawing.Size(152, 20)
        Me.TxtHMpcs.TabIndex = 37
        Me.TxtHMpcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtHMfix
        '
        Me.TxtHMfix.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMfix.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHMfix.Location = New System.Drawing.Point(456, 424)
        Me.TxtHMfix.Name = "TxtHMfix"
        Me.TxtHMfix.Size = New System.Drawing.Size(90, 20)
        Me.TxtHMfix.TabIndex = 36
        Me.TxtHMfix.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtHMper
        '
        Me.TxtHMper.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMper.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHMper.Location = New System.Drawing.Point(285, 424)
        Me.TxtHMper.Name = "TxtHMper"
        Me.TxtHMper.Size = New System.Drawing.Size(90, 20)
        Me.TxtHMper.TabIndex = 35
        Me.TxtHMper.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtHMgm
        '
        Me.TxtHMgm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMgm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHMgm.Location = New System.Drawing.Point(117, 424)
        Me.TxtHMgm.Name = "TxtHMgm"
        Me.TxtHMgm.Size = New System.Drawing.Size(90, 20)
        Me.TxtHMgm.TabIndex = 34
        Me.TxtHMgm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMCpcs
        '
        Me.TxtMCpcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCpcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMCpcs.Location = New System.Drawing.Point(620, 391)
        Me.TxtMCpcs.Name = "TxtMCpcs"
        Me.TxtMCpcs.Size = New System.Drawing.Size(152, 20)
        Me.TxtMCpcs.TabIndex = 33
        Me.TxtMCpcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMCfix
        '
        Me.TxtMCfix.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCfix.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMCfix.Location = New System.Drawing.Point(456, 391)
        Me.TxtMCfix.Name = "TxtMCfix"
        Me.TxtMCfix.Size = New System.Drawing.Size(90, 20)
        Me.TxtMCfix.TabIndex = 32
        Me.TxtMCfix.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMCper
        '
        Me.TxtMCper.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCper.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMCper.Location = New System.Drawing.Point(285, 391)
        Me.TxtMCper.Name = "TxtMCper"
        Me.TxtMCper.Size = New System.Drawing.Size(90, 20)
        Me.TxtMCper.TabIndex = 31
        Me.TxtMCper.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMCgm
        '
        Me.TxtMCgm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCgm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMCgm.Location = New System.Drawing.Point(117, 391)
        Me.TxtMCgm.Name = "TxtMCgm"
        Me.TxtMCgm.Size = New System.Drawing.Size(90, 20)
        Me.TxtMCgm.TabIndex = 30
        Me.TxtMCgm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotStWt
        '
        Me.TxtTotStWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotStWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotStWt.Location = New System.Drawing.Point(285, 325)
        Me.TxtTotStWt.Name = "TxtTotStWt"
        Me.TxtTotStWt.Size = New System.Drawing.Size(90, 20)
        Me.TxtTotStWt.TabIndex = 23
        Me.TxtTotStWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.Blue
        Me.Label44.Location = New System.Drawing.Point(558, 295)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(58, 15)
        Me.Label44.TabIndex = 223
        Me.Label44.Text = "To_DAmt"
        '
        'TxtTotDiaWt
        '
        Me.TxtTotDiaWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotDiaWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotDiaWt.Location = New System.Drawing.Point(285, 292)
        Me.TxtTotDiaWt.Name = "TxtTotDiaWt"
        Me.TxtTotDiaWt.Size = New System.Drawing.Size(90, 20)
        Me.TxtTotDiaWt.TabIndex = 19
        Me.TxtTotDiaWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(558, 361)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 15)
        Me.Label7.TabIndex = 214
        Me.Label7.Text = "WasPcs"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(374, 361)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 15)
        Me.Label8.TabIndex = 213
        Me.Label8.Text = "WasFix"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Blue
        Me.Label34.Location = New System.Drawing.Point(558, 394)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(51, 15)
        Me.Label34.TabIndex = 210
        Me.Label34.Text = "Mc_Pcs"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Blue
        Me.Label35.Location = New System.Drawing.Point(374, 394)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(47, 15)
        Me.Label35.TabIndex = 209
        Me.Label35.Text = "Mc_Fix"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Blue
        Me.Label38.Location = New System.Drawing.Point(558, 427)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(54, 15)
        Me.Label38.TabIndex = 203
        Me.Label38.Text = "Hm_Pcs"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Blue
        Me.Label39.Location = New System.Drawing.Point(374, 427)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(43, 15)
        Me.Label39.TabIndex = 202
        Me.Label39.Text = "HMFix"
        '
        'TxtBalPcs
        '
        Me.TxtBalPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBalPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBalPcs.Location = New System.Drawing.Point(620, 226)
        Me.TxtBalPcs.Name = "TxtBalPcs"
        Me.TxtBalPcs.Size = New System.Drawing.Size(152, 20)
        Me.TxtBalPcs.TabIndex = 13
        Me.TxtBalPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPlusPcs
        '
        Me.TxtPlusPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPlusPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPlusPcs.Location = New System.Drawing.Point(456, 226)
        Me.TxtPlusPcs.Name = "TxtPlusPcs"
        Me.TxtPlusPcs.Size = New System.Drawing.Size(90, 20)
        Me.TxtPlusPcs.TabIndex = 12
        Me.TxtPlusPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBalWt
        '
        Me.TxtBalWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBalWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBalWt.Location = New System.Drawing.Point(285, 259)
        Me.TxtBalWt.Name = "TxtBalWt"
        Me.TxtBalWt.Size = New System.Drawing.Size(90, 20)
        Me.TxtBalWt.TabIndex = 15
        Me.TxtBalWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPlusWt
        '
        Me.TxtPlusWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPlusWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPlusWt.Location = New System.Drawing.Point(117, 259)
        Me.TxtPlusWt.Name = "TxtPlusWt"
        Me.TxtPlusWt.Size = New System.Drawing.Size(90, 20)
        Me.TxtPlusWt.TabIndex = 14
        Me.TxtPlusWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboLot
        '
        Me.CboLot.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboLot.FormattingEnabled = True
        Me.CboLot.Location = New System.Drawing.Point(117, 190)
        Me.CboLot.Name = "CboLot"
        Me.CboLot.Size = New System.Drawing.Size(90, 23)
        Me.CboLot.TabIndex = 3
        '
        'TxtOrdRepNo
        '
        Me.TxtOrdRepNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOrdRepNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOrdRepNo.Location = New System.Drawing.Point(285, 226)
        Me.TxtOrdRepNo.Name = "TxtOrdRepNo"
        Me.TxtOrdRepNo.Size = New System.Drawing.Size(90, 20)
        Me.TxtOrdRepNo.TabIndex = 11
        Me.TxtOrdRepNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotDiaAmt
        '
        Me.TxtTotDiaAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotDiaAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotDiaAmt.Location = New System.Drawing.Point(620, 292)
        Me.TxtTotDiaAmt.Name = "TxtTotDiaAmt"
        Me.TxtTotDiaAmt.Size = New System.Drawing.Size(152, 20)
        Me.TxtTotDiaAmt.TabIndex = 21
        Me.TxtTotDiaAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(374, 328)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(57, 15)
        Me.Label16.TabIndex = 75
        Me.Label16.Text = "Fr_StAmt"
        '
        'TxtTotStAmt
        '
        Me.TxtTotStAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotStAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotStAmt.Location = New System.Drawing.Point(456, 325)
        Me.TxtTotStAmt.Name = "TxtTotStAmt"
        Me.TxtTotStAmt.Size = New System.Drawing.Size(90, 20)
        Me.TxtTotStAmt.TabIndex = 24
        Me.TxtTotStAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboTagType
        '
        Me.CboTagType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTagType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTagType.FormattingEnabled = True
        Me.CboTagType.Location = New System.Drawing.Point(117, 154)
        Me.CboTagType.Name = "CboTagType"
        Me.CboTagType.Size = New System.Drawing.Size(258, 23)
        Me.CboTagType.TabIndex = 8
        '
        'CboPCounter
        '
        Me.CboPCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPCounter.FormattingEnabled = True
        Me.CboPCounter.Location = New System.Drawing.Point(117, 46)
        Me.CboPCounter.Name = "CboPCounter"
        Me.CboPCounter.Size = New System.Drawing.Size(258, 23)
        Me.CboPCounter.TabIndex = 5
        '
        'TxtRate
        '
        Me.TxtRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRate.Location = New System.Drawing.Point(117, 325)
        Me.TxtRate.Name = "TxtRate"
        Me.TxtRate.Size = New System.Drawing.Size(90, 20)
        Me.TxtRate.TabIndex = 22
        Me.TxtRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(374, 295)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 15)
        Me.Label4.TabIndex = 55
        Me.Label4.Text = "Fr_DAmt"
        '
        'TxtLessWt
        '
        Me.TxtLessWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLessWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLessWt.Location = New System.Drawing.Point(456, 292)
        Me.TxtLessWt.Name = "TxtLessWt"
        Me.TxtLessWt.Size = New System.Drawing.Size(90, 20)
        Me.TxtLessWt.TabIndex = 20
        Me.TxtLessWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtNetWt
        '
        Me.TxtNetWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNetWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNetWt.Location = New System.Drawing.Point(117, 292)
        Me.TxtNetWt.Name = "TxtNetWt"
        Me.TxtNetWt.Size = New System.Drawing.Size(90, 20)
        Me.TxtNetWt.TabIndex = 18
        Me.TxtNetWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(558, 328)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 15)
        Me.Label1.TabIndex = 51
        Me.Label1.Text = "To_StAmt"
        '
        'TxtGrsWt
        '
        Me.TxtGrsWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtGrsWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGrsWt.Location = New System.Drawing.Point(620, 325)
        Me.TxtGrsWt.Name = "TxtGrsWt"
        Me.TxtGrsWt.Size = New System.Drawing.Size(152, 20)
        Me.TxtGrsWt.TabIndex = 25
        Me.TxtGrsWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(637, 10)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(135, 22)
        Me.DtpToDate.TabIndex = 2
        '
        'TxtToTagNo
        '
        Me.TxtToTagNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtToTagNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtToTagNo.Location = New System.Drawing.Point(620, 259)
        Me.TxtToTagNo.Name = "TxtToTagNo"
        Me.TxtToTagNo.Size = New System.Drawing.Size(152, 20)
        Me.TxtToTagNo.TabIndex = 17
        Me.TxtToTagNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblRno
        '
        Me.lblRno.AutoSize = True
        Me.lblRno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRno.Location = New System.Drawing.Point(149, 13)
        Me.lblRno.Name = "lblRno"
        Me.lblRno.Size = New System.Drawing.Size(41, 13)
        Me.lblRno.TabIndex = 115
        Me.lblRno.Text = "LotNo"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(558, 262)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(49, 15)
        Me.Label14.TabIndex = 47
        Me.Label14.Text = "To_Tag"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.Blue
        Me.Label47.Location = New System.Drawing.Point(589, 14)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(50, 15)
        Me.Label47.TabIndex = 243
        Me.Label47.Text = "To Date"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(558, 229)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(48, 15)
        Me.Label21.TabIndex = 101
        Me.Label21.Text = "To_Pcs"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(374, 229)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(63, 15)
        Me.Label25.TabIndex = 99
        Me.Label25.Text = "From_Pcs"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.Color.Blue
        Me.Label48.Location = New System.Drawing.Point(374, 262)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(64, 15)
        Me.Label48.TabIndex = 245
        Me.Label48.Text = "From_Tag"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(43, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 15)
        Me.Label3.TabIndex = 252
        Me.Label3.Text = "Metal"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(43, 158)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 15)
        Me.Label13.TabIndex = 73
        Me.Label13.Text = "TagType"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(43, 50)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(50, 15)
        Me.Label12.TabIndex = 71
        Me.Label12.Text = "Counter"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(159, 47)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(46, 15)
        Me.Label26.TabIndex = 49
        Me.Label26.Text = "Branch"
        Me.Label26.Visible = False
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.Blue
        Me.Label49.Location = New System.Drawing.Point(43, 229)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(54, 15)
        Me.Label49.TabIndex = 247
        Me.Label49.Text = "Node_Id"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(43, 361)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(69, 15)
        Me.Label9.TabIndex = 211
        Me.Label9.Text = "Was_Gram"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.Blue
        Me.Label37.Location = New System.Drawing.Point(43, 394)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(64, 15)
        Me.Label37.TabIndex = 207
        Me.Label37.Text = "MC_Gram"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.Blue
        Me.Label41.Location = New System.Drawing.Point(43, 427)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(65, 15)
        Me.Label41.TabIndex = 194
        Me.Label41.Text = "HM_Gram"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(43, 194)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(40, 15)
        Me.Label19.TabIndex = 85
        Me.Label19.Text = "LotNo"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(43, 328)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(57, 15)
        Me.Label11.TabIndex = 67
        Me.Label11.Text = "Fr_St_Wt"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(43, 262)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(57, 15)
        Me.Label23.TabIndex = 93
        Me.Label23.Text = "From_Wt"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(43, 295)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 15)
        Me.Label2.TabIndex = 53
        Me.Label2.Text = "Fr_DWt"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Blue
        Me.Label43.Location = New System.Drawing.Point(210, 295)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(49, 15)
        Me.Label43.TabIndex = 224
        Me.Label43.Text = "To_Dwt"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(210, 361)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 15)
        Me.Label6.TabIndex = 212
        Me.Label6.Text = "WasPer %"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Blue
        Me.Label36.Location = New System.Drawing.Point(210, 394)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(64, 15)
        Me.Label36.TabIndex = 208
        Me.Label36.Text = "Mc_Per %"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Blue
        Me.Label40.Location = New System.Drawing.Point(210, 427)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(60, 15)
        Me.Label40.TabIndex = 197
        Me.Label40.Text = "HMPer %"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(210, 229)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(77, 15)
        Me.Label18.TabIndex = 79
        Me.Label18.Text = "OrderRepNo"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(210, 328)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(60, 15)
        Me.Label15.TabIndex = 77
        Me.Label15.Text = "To_St_Wt"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(210, 262)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(42, 15)
        Me.Label22.TabIndex = 95
        Me.Label22.Text = "To_Wt"
        '
        'ChkRange
        '
        Me.ChkRange.AutoSize = True
        Me.ChkRange.ForeColor = System.Drawing.Color.Blue
        Me.ChkRange.Location = New System.Drawing.Point(43, 461)
        Me.ChkRange.Name = "ChkRange"
        Me.ChkRange.Size = New System.Drawing.Size(64, 17)
        Me.ChkRange.TabIndex = 586
        Me.ChkRange.Text = "RANGE"
        Me.ChkRange.UseVisualStyleBackColor = True
        '
        'ChkSizeWise
        '
        Me.ChkSizeWise.AutoSize = True
        Me.ChkSizeWise.ForeColor = System.Drawing.Color.Blue
        Me.ChkSizeWise.Location = New System.Drawing.Point(374, 461)
        Me.ChkSizeWise.Name = "ChkSizeWise"
        Me.ChkSizeWise.Size = New System.Drawing.Size(138, 17)
        Me.ChkSizeWise.TabIndex = 585
        Me.ChkSizeWise.Text = "SIZE WISE BREAK UP"
        Me.ChkSizeWise.UseVisualStyleBackColor = True
        '
        'MsfRange
        '
        Me.MsfRange.AllowEditing = False
        Me.MsfRange.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.MsfRange.ColumnInfo = "1,0,0,150,150,95,Columns:"
        Me.MsfRange.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfRange.Location = New System.Drawing.Point(117, 485)
        Me.MsfRange.Name = "MsfRange"
        Me.MsfRange.Rows.DefaultSize = 19
        Me.MsfRange.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfRange.Size = New System.Drawing.Size(252, 105)
        Me.MsfRange.StyleInfo = resources.GetString("MsfRange.StyleInfo")
        Me.MsfRange.TabIndex = 588
        '
        'TxtRange
        '
        Me.TxtRange.AcceptsReturn = True
        Me.TxtRange.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRange.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtRange.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRange.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtRange.Location = New System.Drawing.Point(117, 456)
        Me.TxtRange.MaxLength = 0
        Me.TxtRange.Name = "TxtRange"
        Me.TxtRange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRange.Size = New System.Drawing.Size(252, 26)
        Me.TxtRange.TabIndex = 587
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(393, 497)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 15)
        Me.Label5.TabIndex = 594
        Me.Label5.Text = "Branch"
        Me.Label5.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.RadioNonTaged)
        Me.Panel2.Controls.Add(Me.RadioTaged)
        Me.Panel2.Controls.Add(Me.RadioAllTag)
        Me.Panel2.Location = New System.Drawing.Point(523, 523)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(114, 69)
        Me.Panel2.TabIndex = 595
        '
        'RadioNonTaged
        '
        Me.RadioNonTaged.AutoSize = True
        Me.RadioNonTaged.ForeColor = System.Drawing.Color.Blue
        Me.RadioNonTaged.Location = New System.Drawing.Point(7, 45)
        Me.RadioNonTaged.Name = "RadioNonTaged"
        Me.RadioNonTaged.Size = New System.Drawing.Size(89, 17)
        Me.RadioNonTaged.TabIndex = 2
        Me.RadioNonTaged.Text = "NON TAGED"
        Me.RadioNonTaged.UseVisualStyleBackColor = True
        '
        'RadioTaged
        '
        Me.RadioTaged.AutoSize = True
        Me.RadioTaged.ForeColor = System.Drawing.Color.Blue
        Me.RadioTaged.Location = New System.Drawing.Point(7, 23)
        Me.RadioTaged.Name = "RadioTaged"
        Me.RadioTaged.Size = New System.Drawing.Size(62, 17)
        Me.RadioTaged.TabIndex = 1
        Me.RadioTaged.Text = "TAGED"
        Me.RadioTaged.UseVisualStyleBackColor = True
        '
        'RadioAllTag
        '
        Me.RadioAllTag.AutoSize = True
        Me.RadioAllTag.Checked = True
        Me.RadioAllTag.ForeColor = System.Drawing.Color.Blue
        Me.RadioAllTag.Location = New System.Drawing.Point(7, 1)
        Me.RadioAllTag.Name = "RadioAllTag"
        Me.RadioAllTag.Size = New System.Drawing.Size(44, 17)
        Me.RadioAllTag.TabIndex = 0
        Me.RadioAllTag.TabStop = True
        Me.RadioAllTag.Text = "ALL"
        Me.RadioAllTag.UseVisualStyleBackColor = True
        '
        'Chksummary
        '
        Me.Chksummary.AutoSize = True
        Me.Chksummary.ForeColor = System.Drawing.Color.Blue
        Me.Chksummary.Location = New System.Drawing.Point(391, 546)
        Me.Chksummary.Name = "Chksummary"
        Me.Chksummary.Size = New System.Drawing.Size(81, 17)
        Me.Chksummary.TabIndex = 596
        Me.Chksummary.Text = "SUMMARY"
        Me.Chksummary.UseVisualStyleBackColor = True
        '
        'ChkDesigner
        '
        Me.ChkDesigner.AutoSize = True
        Me.ChkDesigner.ForeColor = System.Drawing.Color.Blue
        Me.ChkDesigner.Location = New System.Drawing.Point(391, 523)
        Me.ChkDesigner.Name = "ChkDesigner"
        Me.ChkDesigner.Size = New System.Drawing.Size(113, 17)
        Me.ChkDesigner.TabIndex = 597
        Me.ChkDesigner.Text = "DESIGNER WISE"
        Me.ChkDesigner.UseVisualStyleBackColor = True
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Blue
        Me.Label42.Location = New System.Drawing.Point(374, 14)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(65, 15)
        Me.Label42.TabIndex = 242
        Me.Label42.Text = "From Date"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.Blue
        Me.Label45.Location = New System.Drawing.Point(374, 158)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(31, 15)
        Me.Label45.TabIndex = 238
        Me.Label45.Text = "Size"
        '
        'FrameHUID
        '
        Me.FrameHUID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FrameHUID.Controls.Add(Me.RadioWOHUID)
        Me.FrameHUID.Controls.Add(Me.RadioHUID)
        Me.FrameHUID.Controls.Add(Me.RadioHUIDAll)
        Me.FrameHUID.Location = New System.Drawing.Point(643, 524)
        Me.FrameHUID.Name = "FrameHUID"
        Me.FrameHUID.Size = New System.Drawing.Size(114, 69)
        Me.FrameHUID.TabIndex = 600
        '
        'RadioWOHUID
        '
        Me.RadioWOHUID.AutoSize = True
        Me.RadioWOHUID.ForeColor = System.Drawing.Color.Blue
        Me.RadioWOHUID.Location = New System.Drawing.Point(7, 45)
        Me.RadioWOHUID.Name = "RadioWOHUID"
        Me.RadioWOHUID.Size = New System.Drawing.Size(74, 17)
        Me.RadioWOHUID.TabIndex = 2
        Me.RadioWOHUID.Text = "WO HUID"
        Me.RadioWOHUID.UseVisualStyleBackColor = True
        '
        'RadioHUID
        '
        Me.RadioHUID.AutoSize = True
        Me.RadioHUID.ForeColor = System.Drawing.Color.Blue
        Me.RadioHUID.Location = New System.Drawing.Point(7, 23)
        Me.RadioHUID.Name = "RadioHUID"
        Me.RadioHUID.Size = New System.Drawing.Size(52, 17)
        Me.RadioHUID.TabIndex = 1
        Me.RadioHUID.Text = "HUID"
        Me.RadioHUID.UseVisualStyleBackColor = True
        '
        'RadioHUIDAll
        '
        Me.RadioHUIDAll.AutoSize = True
        Me.RadioHUIDAll.Checked = True
        Me.RadioHUIDAll.ForeColor = System.Drawing.Color.Blue
        Me.RadioHUIDAll.Location = New System.Drawing.Point(7, 1)
        Me.RadioHUIDAll.Name = "RadioHUIDAll"
        Me.RadioHUIDAll.Size = New System.Drawing.Size(44, 17)
        Me.RadioHUIDAll.TabIndex = 0
        Me.RadioHUIDAll.TabStop = True
        Me.RadioHUIDAll.Text = "ALL"
        Me.RadioHUIDAll.UseVisualStyleBackColor = True
        '
        'TxtTagID
        '
        Me.TxtTagID.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTagID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTagID.Location = New System.Drawing.Point(285, 191)
        Me.TxtTagID.Name = "TxtTagID"
        Me.TxtTagID.Size = New System.Drawing.Size(90, 20)
        Me.TxtTagID.TabIndex = 601
        Me.TxtTagID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(210, 194)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(47, 15)
        Me.Label10.TabIndex = 602
        Me.Label10.Text = "Tag_ID"
        '
        'ChkProductWiseSummary
        '
        Me.ChkProductWiseSummary.AutoSize = True
        Me.ChkProductWiseSummary.ForeColor = System.Drawing.Color.Blue
        Me.ChkProductWiseSummary.Location = New System.Drawing.Point(391, 569)
        Me.ChkProductWiseSummary.Name = "ChkProductWiseSummary"
        Me.ChkProductWiseSummary.Size = New System.Drawing.Size(137, 17)
        Me.ChkProductWiseSummary.TabIndex = 604
        Me.ChkProductWiseSummary.Text = "PRODUCT SUMMARY"
        Me.ChkProductWiseSummary.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.RadioStockDate)
        Me.Panel3.Controls.Add(Me.RadioPlusDate)
        Me.Panel3.Controls.Add(Me.CboAge)
        Me.Panel3.Controls.Add(Me.Label31)
        Me.Panel3.Controls.Add(Me.TxtAge)
        Me.Panel3.Location = New System.Drawing.Point(778, 346)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(276, 60)
        Me.Panel3.TabIndex = 609
        '
        'RadioStockDate
        '
        Me.RadioStockDate.AutoSize = True
        Me.RadioStockDate.ForeColor = System.Drawing.Color.Blue
        Me.RadioStockDate.Location = New System.Drawing.Point(146, 4)
        Me.RadioStockDate.Name = "RadioStockDate"
        Me.RadioStockDate.Size = New System.Drawing.Size(93, 17)
        Me.RadioStockDate.TabIndex = 1
        Me.RadioStockDate.Text = "STOCK DATE"
        Me.RadioStockDate.UseVisualStyleBackColor = True
        '
        'RadioPlusDate
        '
        Me.RadioPlusDate.AutoSize = True
        Me.RadioPlusDate.Checked = True
        Me.RadioPlusDate.ForeColor = System.Drawing.Color.Blue
        Me.RadioPlusDate.Location = New System.Drawing.Point(56, 4)
        Me.RadioPlusDate.Name = "RadioPlusDate"
        Me.RadioPlusDate.Size = New System.Drawing.Size(85, 17)
        Me.RadioPlusDate.TabIndex = 0
        Me.RadioPlusDate.TabStop = True
        Me.RadioPlusDate.Text = "PLUS DATE"
        Me.RadioPlusDate.UseVisualStyleBackColor = True
        '
        'CboAge
        '
        Me.CboAge.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboAge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboAge.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboAge.FormattingEnabled = True
        Me.CboAge.Location = New System.Drawing.Point(56, 27)
        Me.CboAge.Name = "CboAge"
        Me.CboAge.Size = New System.Drawing.Size(84, 23)
        Me.CboAge.TabIndex = 608
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Label31.ForeColor = System.Drawing.Color.Blue
        Me.Label31.Location = New System.Drawing.Point(7, 31)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(34, 15)
        Me.Label31.TabIndex = 606
        Me.Label31.Text = "Days"
        '
        'TxtAge
        '
        Me.TxtAge.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAge.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAge.Location = New System.Drawing.Point(143, 26)
        Me.TxtAge.Name = "TxtAge"
        Me.TxtAge.Size = New System.Drawing.Size(129, 24)
        Me.TxtAge.TabIndex = 605
        Me.TxtAge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboOrderNo
        '
        Me.CboOrderNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboOrderNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboOrderNo.FormattingEnabled = True
        Me.CboOrderNo.Location = New System.Drawing.Point(456, 46)
        Me.CboOrderNo.Name = "CboOrderNo"
        Me.CboOrderNo.Size = New System.Drawing.Size(316, 23)
        Me.CboOrderNo.TabIndex = 610
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(374, 50)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(57, 15)
        Me.Label24.TabIndex = 611
        Me.Label24.Text = "Order No"
        '
        'CboBranch
        '
        Me.CboBranch.AllowColumnReorder = True
        Me.CboBranch.AllowDrop = True
        Me.CboBranch.AutoArrange = False
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.BackgroundImageTiled = True
        Me.CboBranch.CheckBoxes = True
        Me.CboBranch.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.ForeColor = System.Drawing.Color.Blue
        Me.CboBranch.FullRowSelect = True
        Me.CboBranch.GridLines = True
        Me.CboBranch.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboBranch.LabelEdit = True
        Me.CboBranch.Location = New System.Drawing.Point(775, 9)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(279, 137)
        Me.CboBranch.TabIndex = 612
        Me.CboBranch.UseCompatibleStateImageBehavior = False
        Me.CboBranch.View = System.Windows.Forms.View.Details
        '
        'CboIBranch
        '
        Me.CboIBranch.AllowColumnReorder = True
        Me.CboIBranch.AllowDrop = True
        Me.CboIBranch.AutoArrange = False
        Me.CboIBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboIBranch.BackgroundImageTiled = True
        Me.CboIBranch.CheckBoxes = True
        Me.CboIBranch.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboIBranch.ForeColor = System.Drawing.Color.Blue
        Me.CboIBranch.FullRowSelect = True
        Me.CboIBranch.GridLines = True
        Me.CboIBranch.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboIBranch.LabelEdit = True
        Me.CboIBranch.Location = New System.Drawing.Point(775, 156)
        Me.CboIBranch.Name = "CboIBranch"
        Me.CboIBranch.Size = New System.Drawing.Size(279, 137)
        Me.CboIBranch.TabIndex = 613
        Me.CboIBranch.UseCompatibleStateImageBehavior = False
        Me.CboIBranch.View = System.Windows.Forms.View.Details
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(374, 194)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(57, 15)
        Me.Label29.TabIndex = 258
        Me.Label29.Text = "Designer"
        '
        'TxtPictPath
        '
        Me.TxtPictPath.Location = New System.Drawing.Point(436, 320)
        Me.TxtPictPath.Name = "TxtPictPath"
        Me.TxtPictPath.Size = New System.Drawing.Size(135, 20)
        Me.TxtPictPath.TabIndex = 283
        Me.TxtPictPath.Visible = False
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.BackColor = System.Drawing.Color.White
        Me.Msf.ColumnInfo = "15,0,0,0,0,85,Columns:"
        Me.Msf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Msf.ExtendLastCol = True
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(0, 0)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 17
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(1014, 435)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 310
        '
        'MsfReport
        '
        Me.MsfReport.AllowEditing = False
        Me.MsfReport.BackColor = System.Drawing.Color.White
        Me.MsfReport.ColumnInfo = "15,0,0,0,0,85,Columns:"
        Me.MsfReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MsfReport.ExtendLastCol = True
        Me.MsfReport.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfReport.Location = New System.Drawing.Point(0, 0)
        Me.MsfReport.Name = "MsfReport"
        Me.MsfReport.Rows.DefaultSize = 17
        Me.MsfReport.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfReport.Size = New System.Drawing.Size(1014, 435)
        Me.MsfReport.StyleInfo = resources.GetString("MsfReport.StyleInfo")
        Me.MsfReport.TabIndex = 314
        Me.MsfReport.Visible = False
        '
        'FrameView
        '
        Me.FrameView.BackColor = System.Drawing.Color.Transparent
        Me.FrameView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.FrameView.Controls.Add(Me.MsfReport)
        Me.FrameView.Controls.Add(Me.Msf)
        Me.FrameView.Controls.Add(Me.TxtPictPath)
        Me.FrameView.Controls.Add(Me.MsfExDetails)
        Me.FrameView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrameView.Location = New System.Drawing.Point(3, 38)
        Me.FrameView.Name = "FrameView"
        Me.FrameView.Size = New System.Drawing.Size(1014, 435)
        Me.FrameView.TabIndex = 389
        Me.FrameView.Visible = False
        '
        'MsfExDetails
        '
        Me.MsfExDetails.BackColor = System.Drawing.Color.White
        Me.MsfExDetails.ColumnInfo = "15,0,0,0,0,85,Columns:"
        Me.MsfExDetails.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfExDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfExDetails.Location = New System.Drawing.Point(5, 505)
        Me.MsfExDetails.Name = "MsfExDetails"
        Me.MsfExDetails.Rows.DefaultSize = 17
        Me.MsfExDetails.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfExDetails.Size = New System.Drawing.Size(854, 110)
        Me.MsfExDetails.StyleInfo = resources.GetString("MsfExDetails.StyleInfo")
        Me.MsfExDetails.TabIndex = 315
        Me.MsfExDetails.Visible = False
        '
        'LblOperator
        '
        Me.LblOperator.AutoSize = True
        Me.LblOperator.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblOperator.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblOperator.ForeColor = System.Drawing.Color.Blue
        Me.LblOperator.Location = New System.Drawing.Point(0, 0)
        Me.LblOperator.Name = "LblOperator"
        Me.LblOperator.Size = New System.Drawing.Size(54, 15)
        Me.LblOperator.TabIndex = 312
        Me.LblOperator.Text = "Hm_Pcs"
        '
        'PhotoPicture
        '
        Me.PhotoPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture.Dock = System.Windows.Forms.DockStyle.Right
        Me.PhotoPicture.Image = CType(resources.GetObject("PhotoPicture.Image"), System.Drawing.Image)
        Me.PhotoPicture.Location = New System.Drawing.Point(882, 0)
        Me.PhotoPicture.Name = "PhotoPicture"
        Me.PhotoPicture.Size = New System.Drawing.Size(132, 119)
        Me.PhotoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture.TabIndex = 269
        Me.PhotoPicture.TabStop = False
        '
        'Tbl1
        '
        Me.Tbl1.BackColor = System.Drawing.Color.Transparent
        Me.Tbl1.ColumnCount = 1
        Me.Tbl1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.Tbl1.Controls.Add(Me.TableLayoutPanel1, 0, 1)
        Me.Tbl1.Controls.Add(Me.DtpTmpDate, 0, 3)
        Me.Tbl1.Controls.Add(Me.TableLayoutPanel4, 0, 2)
        Me.Tbl1.Controls.Add(Me.Label33, 0, 0)
        Me.Tbl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tbl1.Location = New System.Drawing.Point(0, 0)
        Me.Tbl1.Name = "Tbl1"
        Me.Tbl1.RowCount = 4
        Me.Tbl1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.Tbl1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.Tbl1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.Tbl1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.Tbl1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.Tbl1.Size = New System.Drawing.Size(1020, 621)
        Me.Tbl1.TabIndex = 32
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 1100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 38)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 510.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1014, 510)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'DtpTmpDate
        '
        Me.DtpTmpDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpTmpDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpTmpDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpTmpDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpTmpDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpTmpDate.Location = New System.Drawing.Point(3, 604)
        Me.DtpTmpDate.Name = "DtpTmpDate"
        Me.DtpTmpDate.Size = New System.Drawing.Size(94, 26)
        Me.DtpTmpDate.TabIndex = 387
        Me.DtpTmpDate.Visible = False
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel4.ColumnCount = 4
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.CmdView, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.CmdExit, 2, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 554)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(1014, 44)
        Me.TableLayoutPanel4.TabIndex = 29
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
        Me.CmdView.Location = New System.Drawing.Point(410, 3)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(94, 38)
        Me.CmdView.TabIndex = 250
        Me.CmdView.Text = "&View"
        Me.CmdView.UseVisualStyleBackColor = False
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
        Me.CmdExit.Location = New System.Drawing.Point(510, 3)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(94, 38)
        Me.CmdExit.TabIndex = 248
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.Navy
        Me.Label33.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.White
        Me.Label33.Location = New System.Drawing.Point(3, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(1014, 35)
        Me.Label33.TabIndex = 28
        Me.Label33.Text = "STOCK DATABASE REFRESH"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Tbl2
        '
        Me.Tbl2.BackColor = System.Drawing.Color.Transparent
        Me.Tbl2.ColumnCount = 1
        Me.Tbl2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.Tbl2.Controls.Add(Me.FrameView, 0, 1)
        Me.Tbl2.Controls.Add(Me.DateTimePicker1, 0, 3)
        Me.Tbl2.Controls.Add(Me.Panel4, 0, 2)
        Me.Tbl2.Controls.Add(Me.Label46, 0, 0)
        Me.Tbl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tbl2.Location = New System.Drawing.Point(0, 0)
        Me.Tbl2.Name = "Tbl2"
        Me.Tbl2.RowCount = 4
        Me.Tbl2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.Tbl2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.Tbl2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 125.0!))
        Me.Tbl2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.Tbl2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.Tbl2.Size = New System.Drawing.Size(1020, 621)
        Me.Tbl2.TabIndex = 33
        Me.Tbl2.Visible = False
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DateTimePicker1.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DateTimePicker1.CustomFormat = "dd/MMM/yyyy"
        Me.DateTimePicker1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(3, 604)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(94, 26)
        Me.DateTimePicker1.TabIndex = 387
        Me.DateTimePicker1.Visible = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.LblOperator)
        Me.Panel4.Controls.Add(Me.PhotoPicture)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(3, 479)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1014, 119)
        Me.Panel4.TabIndex = 388
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.Navy
        Me.Label46.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.White
        Me.Label46.Location = New System.Drawing.Point(3, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(1014, 35)
        Me.Label46.TabIndex = 252
        Me.Label46.Text = "STOCK DATABASE REFRESH"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'FrmTagedStockClear
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1020, 621)
        Me.Controls.Add(Me.Tbl1)
        Me.Controls.Add(Me.Tbl2)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmTagedStockClear"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "STOCK DATABASE REFRESH"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.MsfRange, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.FrameHUID.ResumeLayout(False)
        Me.FrameHUID.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameView.ResumeLayout(False)
        Me.FrameView.PerformLayout()
        CType(Me.MsfExDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tbl1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.Tbl2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
