Partial Class frmDiamondStoneRateMaster
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDiamondStoneRateMaster))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.LstParty = New System.Windows.Forms.CheckedListBox()
        Me.LstProduct = New System.Windows.Forms.CheckedListBox()
        Me.LstSubProduct = New System.Windows.Forms.CheckedListBox()
        Me.LstBranch = New System.Windows.Forms.CheckedListBox()
        Me.LstSize = New System.Windows.Forms.CheckedListBox()
        Me.LstTagType = New System.Windows.Forms.CheckedListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CboMC = New System.Windows.Forms.ComboBox()
        Me.CboHm = New System.Windows.Forms.ComboBox()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CboWas = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ListBranch = New System.Windows.Forms.ListView()
        Me.ListSubProduct = New System.Windows.Forms.ListView()
        Me.ListProduct = New System.Windows.Forms.ListView()
        Me.ListParty = New System.Windows.Forms.ListView()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TxtWasPcs = New System.Windows.Forms.TextBox()
        Me.DataProduct = New System.Windows.Forms.DataGridView()
        Me.TxtWasFix = New System.Windows.Forms.TextBox()
        Me.ListSize = New System.Windows.Forms.ListView()
        Me.LstAdd = New System.Windows.Forms.ListView()
        Me.TxtWasgm = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.LstProductGroup = New System.Windows.Forms.ListView()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.LstStockGroup = New System.Windows.Forms.ListView()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cboMetal = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TxtWasPer = New System.Windows.Forms.TextBox()
        Me.TxtHMpcs = New System.Windows.Forms.TextBox()
        Me.TxtHMfix = New System.Windows.Forms.TextBox()
        Me.TxtHMper = New System.Windows.Forms.TextBox()
        Me.TxtHMgm = New System.Windows.Forms.TextBox()
        Me.TxtMCpcs = New System.Windows.Forms.TextBox()
        Me.TxtMCfix = New System.Windows.Forms.TextBox()
        Me.TxtMCper = New System.Windows.Forms.TextBox()
        Me.TxtMCgm = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtRate = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtToWt = New System.Windows.Forms.TextBox()
        Me.TxtFrWt = New System.Windows.Forms.TextBox()
        Me.ChkStockUpDate = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.cmdMain = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.LblTrans = New System.Windows.Forms.Label()
        Me.ListTagType = New System.Windows.Forms.ListView()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ChkMaster = New System.Windows.Forms.CheckBox()
        Me.CmdPlus = New System.Windows.Forms.Button()
        Me.CboHMPlus = New System.Windows.Forms.ComboBox()
        Me.TxtHMPlus = New System.Windows.Forms.TextBox()
        Me.CboMCPlus = New System.Windows.Forms.ComboBox()
        Me.TxtMCPlus = New System.Windows.Forms.TextBox()
        Me.TxtWasPlus = New System.Windows.Forms.TextBox()
        Me.CboWasPlus = New System.Windows.Forms.ComboBox()
        Me.ChkStock = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.CboPCW = New System.Windows.Forms.ComboBox()
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        'LstParty
        Me.LstParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstParty.FormattingEnabled = True
        Me.LstParty.Location = New System.Drawing.Point(87, -24)
        Me.LstParty.Name = "LstParty"
        Me.LstParty.Size = New System.Drawing.Size(483, 21)
        Me.LstParty.TabIndex = 148
        Me.LstParty.Visible = False
        'LstProduct
        Me.LstProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstProduct.FormattingEnabled = True
        Me.LstProduct.Location = New System.Drawing.Point(50, 18)
        Me.LstProduct.Name = "LstProduct"
        Me.LstProduct.Size = New System.Drawing.Size(520, 123)
        Me.LstProduct.TabIndex = 149
        'LstSubProduct
        Me.LstSubProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstSubProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstSubProduct.FormattingEnabled = True
        Me.LstSubProduct.Location = New System.Drawing.Point(50, 167)
        Me.LstSubProduct.Name = "LstSubProduct"
        Me.LstSubProduct.Size = New System.Drawing.Size(520, 140)
        Me.LstSubProduct.TabIndex = 113
        'LstBranch
        Me.LstBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstBranch.FormattingEnabled = True
        Me.LstBranch.Location = New System.Drawing.Point(1019, 59)
        Me.LstBranch.Name = "LstBranch"
        Me.LstBranch.Size = New System.Drawing.Size(219, 123)
        Me.LstBranch.TabIndex = 144
        'LstSize
        Me.LstSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstSize.FormattingEnabled = True
        Me.LstSize.Location = New System.Drawing.Point(796, 59)
        Me.LstSize.Name = "LstSize"
        Me.LstSize.Size = New System.Drawing.Size(217, 123)
        Me.LstSize.TabIndex = 146
        'LstTagType
        Me.LstTagType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstTagType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstTagType.FormattingEnabled = True
        Me.LstTagType.Location = New System.Drawing.Point(802, 69)
        Me.LstTagType.Name = "LstTagType"
        Me.LstTagType.Size = New System.Drawing.Size(211, 89)
        Me.LstTagType.TabIndex = 151
        Me.LstTagType.Visible = False
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(2, 318)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 19)
        Me.Label2.TabIndex = 155
        Me.Label2.Text = "WAS"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'CboMC
        Me.CboMC.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboMC.FormattingEnabled = True
        Me.CboMC.Location = New System.Drawing.Point(238, 314)
        Me.CboMC.Name = "CboMC"
        Me.CboMC.Size = New System.Drawing.Size(68, 26)
        Me.CboMC.TabIndex = 153
        'CboHm
        Me.CboHm.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboHm.FormattingEnabled = True
        Me.CboHm.Location = New System.Drawing.Point(425, 314)
        Me.CboHm.Name = "CboHm"
        Me.CboHm.Size = New System.Drawing.Size(68, 26)
        Me.CboHm.TabIndex = 154
        'CmdSave
        Me.CmdSave.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.CmdSave.Location = New System.Drawing.Point(99, 6)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSave.Size = New System.Drawing.Size(92, 26)
        Me.CmdSave.TabIndex = 1
        Me.CmdSave.Text = "&SAVE"
        Me.CmdSave.UseVisualStyleBackColor = False
        'CboWas
        Me.CboWas.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboWas.FormattingEnabled = True
        Me.CboWas.Location = New System.Drawing.Point(50, 314)
        Me.CboWas.Name = "CboWas"
        Me.CboWas.Size = New System.Drawing.Size(68, 26)
        Me.CboWas.TabIndex = 152
        'Label18
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(83, 195)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(61, 19)
        Me.Label18.TabIndex = 150
        Me.Label18.Text = "TagType"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label18.Visible = False
        'Label17
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(403, 224)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(58, 23)
        Me.Label17.TabIndex = 147
        Me.Label17.Text = "Branch"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label17.Visible = False
        'Label16
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(160, 174)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(34, 19)
        Me.Label16.TabIndex = 145
        Me.Label16.Text = "Size"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label16.Visible = False
        'ListBranch
        Me.ListBranch.AllowColumnReorder = True
        Me.ListBranch.AllowDrop = True
        Me.ListBranch.AutoArrange = False
        Me.ListBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ListBranch.BackgroundImageTiled = True
        Me.ListBranch.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBranch.ForeColor = System.Drawing.Color.Black
        Me.ListBranch.FullRowSelect = True
        Me.ListBranch.GridLines = True
        Me.ListBranch.LabelEdit = True
        Me.ListBranch.Location = New System.Drawing.Point(804, 409)
        Me.ListBranch.MultiSelect = False
        Me.ListBranch.Name = "ListBranch"
        Me.ListBranch.Size = New System.Drawing.Size(208, 100)
        Me.ListBranch.TabIndex = 146
        Me.ListBranch.UseCompatibleStateImageBehavior = False
        Me.ListBranch.View = System.Windows.Forms.View.Details
        Me.ListBranch.Visible = False
        'ListSubProduct
        Me.ListSubProduct.AllowColumnReorder = True
        Me.ListSubProduct.AllowDrop = True
        Me.ListSubProduct.AutoArrange = False
        Me.ListSubProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ListSubProduct.BackgroundImageTiled = True
        Me.ListSubProduct.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListSubProduct.ForeColor = System.Drawing.Color.Black
        Me.ListSubProduct.FullRowSelect = True
        Me.ListSubProduct.GridLines = True
        Me.ListSubProduct.LabelEdit = True
        Me.ListSubProduct.Location = New System.Drawing.Point(8, 162)
        Me.ListSubProduct.MultiSelect = False
        Me.ListSubProduct.Name = "ListSubProduct"
        Me.ListSubProduct.Size = New System.Drawing.Size(208, 187)
        Me.ListSubProduct.TabIndex = 145
        Me.ListSubProduct.UseCompatibleStateImageBehavior = False
        Me.ListSubProduct.View = System.Windows.Forms.View.Details
        'ListProduct
        Me.ListProduct.AllowColumnReorder = True
        Me.ListProduct.AllowDrop = True
        Me.ListProduct.AutoArrange = False
        Me.ListProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ListProduct.BackgroundImageTiled = True
        Me.ListProduct.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListProduct.ForeColor = System.Drawing.Color.Black
        Me.ListProduct.FullRowSelect = True
        Me.ListProduct.GridLines = True
        Me.ListProduct.LabelEdit = True
        Me.ListProduct.Location = New System.Drawing.Point(8, 4)
        Me.ListProduct.MultiSelect = False
        Me.ListProduct.Name = "ListProduct"
        Me.ListProduct.Size = New System.Drawing.Size(208, 155)
        Me.ListProduct.TabIndex = 144
        Me.ListProduct.UseCompatibleStateImageBehavior = False
        Me.ListProduct.View = System.Windows.Forms.View.Details
        'ListParty
        Me.ListParty.AllowColumnReorder = True
        Me.ListParty.AllowDrop = True
        Me.ListParty.AutoArrange = False
        Me.ListParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ListParty.BackgroundImageTiled = True
        Me.ListParty.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListParty.ForeColor = System.Drawing.Color.Black
        Me.ListParty.FullRowSelect = True
        Me.ListParty.GridLines = True
        Me.ListParty.LabelEdit = True
        Me.ListParty.Location = New System.Drawing.Point(9, 4)
        Me.ListParty.MultiSelect = False
        Me.ListParty.Name = "ListParty"
        Me.ListParty.Size = New System.Drawing.Size(208, 10)
        Me.ListParty.TabIndex = 143
        Me.ListParty.UseCompatibleStateImageBehavior = False
        Me.ListParty.View = System.Windows.Forms.View.Details
        Me.ListParty.Visible = False
        'SkTimer
        Me.SkTimer.Interval = 1000
        'TxtWasPcs
        Me.TxtWasPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtWasPcs.Location = New System.Drawing.Point(119, 314)
        Me.TxtWasPcs.Name = "TxtWasPcs"
        Me.TxtWasPcs.Size = New System.Drawing.Size(75, 26)
        Me.TxtWasPcs.TabIndex = 129
        Me.TxtWasPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'DataProduct
        Me.DataProduct.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.PowderBlue
        Me.DataProduct.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataProduct.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataProduct.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataProduct.Location = New System.Drawing.Point(658, 2)
        Me.DataProduct.Name = "DataProduct"
        Me.DataProduct.ReadOnly = True
        Me.DataProduct.Size = New System.Drawing.Size(131, 25)
        Me.DataProduct.TabIndex = 141
        Me.DataProduct.Visible = False
        'TxtWasFix
        Me.TxtWasFix.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasFix.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtWasFix.Location = New System.Drawing.Point(119, 314)
        Me.TxtWasFix.Name = "TxtWasFix"
        Me.TxtWasFix.Size = New System.Drawing.Size(75, 26)
        Me.TxtWasFix.TabIndex = 128
        Me.TxtWasFix.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'ListSize
        Me.ListSize.AllowColumnReorder = True
        Me.ListSize.AllowDrop = True
        Me.ListSize.AutoArrange = False
        Me.ListSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ListSize.BackgroundImageTiled = True
        Me.ListSize.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListSize.ForeColor = System.Drawing.Color.Black
        Me.ListSize.FullRowSelect = True
        Me.ListSize.GridLines = True
        Me.ListSize.LabelEdit = True
        Me.ListSize.Location = New System.Drawing.Point(803, 420)
        Me.ListSize.MultiSelect = False
        Me.ListSize.Name = "ListSize"
        Me.ListSize.Size = New System.Drawing.Size(208, 155)
        Me.ListSize.TabIndex = 147
        Me.ListSize.UseCompatibleStateImageBehavior = False
        Me.ListSize.View = System.Windows.Forms.View.Details
        Me.ListSize.Visible = False
        'LstAdd
        Me.LstAdd.AllowColumnReorder = True
        Me.LstAdd.AllowDrop = True
        Me.LstAdd.AutoArrange = False
        Me.LstAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstAdd.BackgroundImageTiled = True
        Me.LstAdd.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstAdd.ForeColor = System.Drawing.Color.Black
        Me.LstAdd.FullRowSelect = True
        Me.LstAdd.GridLines = True
        Me.LstAdd.LabelEdit = True
        Me.LstAdd.Location = New System.Drawing.Point(8, 357)
        Me.LstAdd.MultiSelect = False
        Me.LstAdd.Name = "LstAdd"
        Me.LstAdd.Size = New System.Drawing.Size(1232, 234)
        Me.LstAdd.TabIndex = 142
        Me.LstAdd.UseCompatibleStateImageBehavior = False
        Me.LstAdd.View = System.Windows.Forms.View.Details
        'TxtWasgm
        Me.TxtWasgm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasgm.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtWasgm.Location = New System.Drawing.Point(119, 314)
        Me.TxtWasgm.Name = "TxtWasgm"
        Me.TxtWasgm.Size = New System.Drawing.Size(75, 26)
        Me.TxtWasgm.TabIndex = 126
        Me.TxtWasgm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'GroupBox2
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.LstProduct)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.LstProductGroup)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.LstStockGroup)
        Me.GroupBox2.Controls.Add(Me.LstSubProduct)
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.cboMetal)
        Me.GroupBox2.Controls.Add(Me.Label28)
        Me.GroupBox2.Controls.Add(Me.LstParty)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.CboMC)
        Me.GroupBox2.Controls.Add(Me.CboHm)
        Me.GroupBox2.Controls.Add(Me.CboWas)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.TxtWasPcs)
        Me.GroupBox2.Controls.Add(Me.TxtWasFix)
        Me.GroupBox2.Controls.Add(Me.TxtWasPer)
        Me.GroupBox2.Controls.Add(Me.TxtWasgm)
        Me.GroupBox2.Controls.Add(Me.TxtHMpcs)
        Me.GroupBox2.Controls.Add(Me.TxtHMfix)
        Me.GroupBox2.Controls.Add(Me.TxtHMper)
        Me.GroupBox2.Controls.Add(Me.TxtHMgm)
        Me.GroupBox2.Controls.Add(Me.TxtMCpcs)
        Me.GroupBox2.Controls.Add(Me.TxtMCfix)
        Me.GroupBox2.Controls.Add(Me.TxtMCper)
        Me.GroupBox2.Controls.Add(Me.TxtMCgm)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(220, 41)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(578, 350)
        Me.GroupBox2.TabIndex = 140
        Me.GroupBox2.TabStop = False
        'Label21
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(50, 143)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(520, 19)
        Me.Label21.TabIndex = 267
        Me.Label21.Text = "SUB PRODUCT"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label20
        Me.Label20.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(50, -3)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(520, 19)
        Me.Label20.TabIndex = 33
        Me.Label20.Text = "PRODUCT"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'LstProductGroup
        Me.LstProductGroup.AllowColumnReorder = True
        Me.LstProductGroup.AllowDrop = True
        Me.LstProductGroup.AutoArrange = False
        Me.LstProductGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstProductGroup.BackgroundImageTiled = True
        Me.LstProductGroup.CheckBoxes = True
        Me.LstProductGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.LstProductGroup.ForeColor = System.Drawing.Color.Blue
        Me.LstProductGroup.FullRowSelect = True
        Me.LstProductGroup.GridLines = True
        Me.LstProductGroup.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstProductGroup.LabelEdit = True
        Me.LstProductGroup.Location = New System.Drawing.Point(314, -110)
        Me.LstProductGroup.Name = "LstProductGroup"
        Me.LstProductGroup.Size = New System.Drawing.Size(256, 93)
        Me.LstProductGroup.TabIndex = 264
        Me.LstProductGroup.UseCompatibleStateImageBehavior = False
        Me.LstProductGroup.View = System.Windows.Forms.View.Details
        Me.LstProductGroup.Visible = False
        'Label9
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(314, 27)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(256, 17)
        Me.Label9.TabIndex = 265
        Me.Label9.Text = "PRODUCT GROUP"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label9.Visible = False
        'LstStockGroup
        Me.LstStockGroup.AllowColumnReorder = True
        Me.LstStockGroup.AllowDrop = True
        Me.LstStockGroup.AutoArrange = False
        Me.LstStockGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstStockGroup.BackgroundImageTiled = True
        Me.LstStockGroup.CheckBoxes = True
        Me.LstStockGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.LstStockGroup.ForeColor = System.Drawing.Color.Blue
        Me.LstStockGroup.FullRowSelect = True
        Me.LstStockGroup.GridLines = True
        Me.LstStockGroup.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstStockGroup.LabelEdit = True
        Me.LstStockGroup.Location = New System.Drawing.Point(50, -112)
        Me.LstStockGroup.Name = "LstStockGroup"
        Me.LstStockGroup.Size = New System.Drawing.Size(260, 93)
        Me.LstStockGroup.TabIndex = 263
        Me.LstStockGroup.UseCompatibleStateImageBehavior = False
        Me.LstStockGroup.View = System.Windows.Forms.View.Details
        Me.LstStockGroup.Visible = False
        'Label29
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(50, 27)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(260, 17)
        Me.Label29.TabIndex = 266
        Me.Label29.Text = "STOCK GROUP"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label29.Visible = False
        'cboMetal
        Me.cboMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboMetal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMetal.FormattingEnabled = True
        Me.cboMetal.Location = New System.Drawing.Point(50, -46)
        Me.cboMetal.Name = "cboMetal"
        Me.cboMetal.Size = New System.Drawing.Size(520, 23)
        Me.cboMetal.TabIndex = 257
        Me.cboMetal.Visible = False
        'Label28
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(-3, -32)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(44, 19)
        Me.Label28.TabIndex = 258
        Me.Label28.Text = "Metal"
        Me.Label28.Visible = False
        'TxtWasPer
        Me.TxtWasPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtWasPer.Location = New System.Drawing.Point(119, 314)
        Me.TxtWasPer.Name = "TxtWasPer"
        Me.TxtWasPer.Size = New System.Drawing.Size(75, 26)
        Me.TxtWasPer.TabIndex = 127
        Me.TxtWasPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtHMpcs
        Me.TxtHMpcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMpcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtHMpcs.Location = New System.Drawing.Point(495, 315)
        Me.TxtHMpcs.Name = "TxtHMpcs"
        Me.TxtHMpcs.Size = New System.Drawing.Size(75, 26)
        Me.TxtHMpcs.TabIndex = 125
        Me.TxtHMpcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtHMfix
        Me.TxtHMfix.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMfix.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtHMfix.Location = New System.Drawing.Point(495, 315)
        Me.TxtHMfix.Name = "TxtHMfix"
        Me.TxtHMfix.Size = New System.Drawing.Size(75, 26)
        Me.TxtHMfix.TabIndex = 124
        Me.TxtHMfix.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtHMper
        Me.TxtHMper.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMper.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtHMper.Location = New System.Drawing.Point(495, 315)
        Me.TxtHMper.Name = "TxtHMper"
        Me.TxtHMper.Size = New System.Drawing.Size(75, 26)
        Me.TxtHMper.TabIndex = 123
        Me.TxtHMper.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtHMgm
        Me.TxtHMgm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMgm.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtHMgm.Location = New System.Drawing.Point(495, 315)
        Me.TxtHMgm.Name = "TxtHMgm"
        Me.TxtHMgm.Size = New System.Drawing.Size(75, 26)
        Me.TxtHMgm.TabIndex = 122
        Me.TxtHMgm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtMCpcs
        Me.TxtMCpcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCpcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtMCpcs.Location = New System.Drawing.Point(307, 314)
        Me.TxtMCpcs.Name = "TxtMCpcs"
        Me.TxtMCpcs.Size = New System.Drawing.Size(75, 26)
        Me.TxtMCpcs.TabIndex = 121
        Me.TxtMCpcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtMCfix
        Me.TxtMCfix.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCfix.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtMCfix.Location = New System.Drawing.Point(307, 314)
        Me.TxtMCfix.Name = "TxtMCfix"
        Me.TxtMCfix.Size = New System.Drawing.Size(75, 26)
        Me.TxtMCfix.TabIndex = 120
        Me.TxtMCfix.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtMCper
        Me.TxtMCper.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCper.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtMCper.Location = New System.Drawing.Point(307, 314)
        Me.TxtMCper.Name = "TxtMCper"
        Me.TxtMCper.Size = New System.Drawing.Size(75, 26)
        Me.TxtMCper.TabIndex = 119
        Me.TxtMCper.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtMCgm
        Me.TxtMCgm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCgm.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtMCgm.Location = New System.Drawing.Point(307, 314)
        Me.TxtMCgm.Name = "TxtMCgm"
        Me.TxtMCgm.Size = New System.Drawing.Size(75, 26)
        Me.TxtMCgm.TabIndex = 118
        Me.TxtMCgm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(2, -24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 19)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Party"
        Me.Label1.Visible = False
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(198, 318)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 19)
        Me.Label3.TabIndex = 156
        Me.Label3.Text = "MC"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(384, 318)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 19)
        Me.Label4.TabIndex = 157
        Me.Label4.Text = "HM"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'TxtRate
        Me.TxtRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtRate.Location = New System.Drawing.Point(846, 320)
        Me.TxtRate.Name = "TxtRate"
        Me.TxtRate.Size = New System.Drawing.Size(167, 26)
        Me.TxtRate.TabIndex = 160
        Me.TxtRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label7
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(1022, 272)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(30, 19)
        Me.Label7.TabIndex = 120
        Me.Label7.Text = "TO"
        'TxtToWt
        Me.TxtToWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtToWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtToWt.Location = New System.Drawing.Point(1068, 268)
        Me.TxtToWt.Name = "TxtToWt"
        Me.TxtToWt.Size = New System.Drawing.Size(167, 26)
        Me.TxtToWt.TabIndex = 116
        Me.TxtToWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtFrWt
        Me.TxtFrWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFrWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFrWt.Location = New System.Drawing.Point(846, 268)
        Me.TxtFrWt.Name = "TxtFrWt"
        Me.TxtFrWt.Size = New System.Drawing.Size(167, 26)
        Me.TxtFrWt.TabIndex = 115
        Me.TxtFrWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'ChkStockUpDate
        Me.ChkStockUpDate.AutoSize = True
        Me.ChkStockUpDate.BackColor = System.Drawing.Color.Transparent
        Me.ChkStockUpDate.ForeColor = System.Drawing.Color.Blue
        Me.ChkStockUpDate.Location = New System.Drawing.Point(1022, 325)
        Me.ChkStockUpDate.Name = "ChkStockUpDate"
        Me.ChkStockUpDate.Size = New System.Drawing.Size(135, 17)
        Me.ChkStockUpDate.TabIndex = 158
        Me.ChkStockUpDate.Text = "PRE STOCK CHANGE"
        Me.ChkStockUpDate.UseVisualStyleBackColor = False
        'Label6
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(796, 272)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(54, 19)
        Me.Label6.TabIndex = 117
        Me.Label6.Text = "FROM"
        'Label8
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(796, 325)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 19)
        Me.Label8.TabIndex = 161
        Me.Label8.Text = "RATE"
        'CmdDelete
        Me.CmdDelete.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.CmdDelete.Location = New System.Drawing.Point(291, 6)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(92, 26)
        Me.CmdDelete.TabIndex = 3
        Me.CmdDelete.Text = "&DELETE"
        Me.CmdDelete.UseVisualStyleBackColor = False
        'CmdExit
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
        Me.CmdExit.Location = New System.Drawing.Point(483, 6)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(92, 26)
        Me.CmdExit.TabIndex = 5
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        'GroupBox4
        Me.GroupBox4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox4.Controls.Add(Me.CmdSave)
        Me.GroupBox4.Controls.Add(Me.CmdView)
        Me.GroupBox4.Controls.Add(Me.CmdAdd)
        Me.GroupBox4.Controls.Add(Me.CmdEdit)
        Me.GroupBox4.Controls.Add(Me.CmdDelete)
        Me.GroupBox4.Controls.Add(Me.CmdExit)
        Me.GroupBox4.Controls.Add(Me.cmdMain)
        Me.GroupBox4.Controls.Add(Me.Button1)
        Me.GroupBox4.Location = New System.Drawing.Point(220, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(575, 35)
        Me.GroupBox4.TabIndex = 139
        Me.GroupBox4.TabStop = False
        'CmdView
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
        Me.CmdView.Location = New System.Drawing.Point(387, 6)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(92, 26)
        Me.CmdView.TabIndex = 4
        Me.CmdView.Text = "&VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
        'CmdAdd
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
        Me.CmdAdd.Location = New System.Drawing.Point(2, 6)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdAdd.Size = New System.Drawing.Size(93, 26)
        Me.CmdAdd.TabIndex = 0
        Me.CmdAdd.Text = "&ADD"
        Me.CmdAdd.UseVisualStyleBackColor = False
        'CmdEdit
        Me.CmdEdit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.CmdEdit.Location = New System.Drawing.Point(195, 6)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(92, 26)
        Me.CmdEdit.TabIndex = 2
        Me.CmdEdit.Text = "&EDIT"
        Me.CmdEdit.UseVisualStyleBackColor = False
        'cmdMain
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
        Me.cmdMain.Location = New System.Drawing.Point(50, 8)
        Me.cmdMain.Name = "cmdMain"
        Me.cmdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMain.Size = New System.Drawing.Size(43, 17)
        Me.cmdMain.TabIndex = 98
        Me.cmdMain.Text = "Main"
        Me.cmdMain.UseVisualStyleBackColor = False
        'Button1
        Me.Button1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.AutoEllipsis = True
        Me.Button1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World, CType(0, Byte), True)
        Me.Button1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Button1.Location = New System.Drawing.Point(260, 11)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(18, 12)
        Me.Button1.TabIndex = 100
        Me.Button1.Text = "&Main"
        Me.Button1.UseVisualStyleBackColor = False
        'LblTrans
        Me.LblTrans.BackColor = System.Drawing.Color.Transparent
        Me.LblTrans.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTrans.ForeColor = System.Drawing.Color.Blue
        Me.LblTrans.Location = New System.Drawing.Point(221, 2)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(575, 20)
        Me.LblTrans.TabIndex = 138
        Me.LblTrans.Text = "Label1"
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'ListTagType
        Me.ListTagType.AllowColumnReorder = True
        Me.ListTagType.AllowDrop = True
        Me.ListTagType.AutoArrange = False
        Me.ListTagType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ListTagType.BackgroundImageTiled = True
        Me.ListTagType.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListTagType.ForeColor = System.Drawing.Color.Black
        Me.ListTagType.FullRowSelect = True
        Me.ListTagType.GridLines = True
        Me.ListTagType.LabelEdit = True
        Me.ListTagType.Location = New System.Drawing.Point(803, 381)
        Me.ListTagType.MultiSelect = False
        Me.ListTagType.Name = "ListTagType"
        Me.ListTagType.Size = New System.Drawing.Size(208, 73)
        Me.ListTagType.TabIndex = 148
        Me.ListTagType.UseCompatibleStateImageBehavior = False
        Me.ListTagType.View = System.Windows.Forms.View.Details
        Me.ListTagType.Visible = False
        'Msf
        Me.Msf.AllowEditing = False
        Me.Msf.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.Msf.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.ForeColor = System.Drawing.Color.Black
        Me.Msf.Location = New System.Drawing.Point(8, 353)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 19
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(1233, 239)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 274
        'Panel1
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.ChkMaster)
        Me.Panel1.Controls.Add(Me.CmdPlus)
        Me.Panel1.Controls.Add(Me.CboHMPlus)
        Me.Panel1.Controls.Add(Me.TxtHMPlus)
        Me.Panel1.Controls.Add(Me.CboMCPlus)
        Me.Panel1.Controls.Add(Me.TxtMCPlus)
        Me.Panel1.Controls.Add(Me.TxtWasPlus)
        Me.Panel1.Controls.Add(Me.CboWasPlus)
        Me.Panel1.Controls.Add(Me.ChkStock)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Location = New System.Drawing.Point(1019, 361)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(219, 89)
        Me.Panel1.TabIndex = 275
        Me.Panel1.Visible = False
        'ChkMaster
        Me.ChkMaster.AutoSize = True
        Me.ChkMaster.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkMaster.ForeColor = System.Drawing.Color.Blue
        Me.ChkMaster.Location = New System.Drawing.Point(166, 6)
        Me.ChkMaster.Name = "ChkMaster"
        Me.ChkMaster.Size = New System.Drawing.Size(54, 17)
        Me.ChkMaster.TabIndex = 167
        Me.ChkMaster.Text = "MAST"
        Me.ChkMaster.UseVisualStyleBackColor = True
        'CmdPlus
        Me.CmdPlus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdPlus.AutoEllipsis = True
        Me.CmdPlus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdPlus.BackColor = System.Drawing.Color.Transparent
        Me.CmdPlus.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdPlus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdPlus.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdPlus.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdPlus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdPlus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdPlus.ForeColor = System.Drawing.Color.Blue
        Me.CmdPlus.Image = CType(resources.GetObject("CmdPlus.Image"), System.Drawing.Image)
        Me.CmdPlus.Location = New System.Drawing.Point(171, 61)
        Me.CmdPlus.Name = "CmdPlus"
        Me.CmdPlus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdPlus.Size = New System.Drawing.Size(42, 23)
        Me.CmdPlus.TabIndex = 166
        Me.CmdPlus.Text = "ADD"
        Me.CmdPlus.UseVisualStyleBackColor = False
        'CboHMPlus
        Me.CboHMPlus.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboHMPlus.FormattingEnabled = True
        Me.CboHMPlus.Location = New System.Drawing.Point(38, 60)
        Me.CboHMPlus.Name = "CboHMPlus"
        Me.CboHMPlus.Size = New System.Drawing.Size(60, 24)
        Me.CboHMPlus.TabIndex = 163
        'TxtHMPlus
        Me.TxtHMPlus.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMPlus.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TxtHMPlus.Location = New System.Drawing.Point(102, 61)
        Me.TxtHMPlus.Name = "TxtHMPlus"
        Me.TxtHMPlus.Size = New System.Drawing.Size(63, 23)
        Me.TxtHMPlus.TabIndex = 162
        Me.TxtHMPlus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'CboMCPlus
        Me.CboMCPlus.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboMCPlus.FormattingEnabled = True
        Me.CboMCPlus.Location = New System.Drawing.Point(38, 31)
        Me.CboMCPlus.Name = "CboMCPlus"
        Me.CboMCPlus.Size = New System.Drawing.Size(60, 24)
        Me.CboMCPlus.TabIndex = 160
        'TxtMCPlus
        Me.TxtMCPlus.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCPlus.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TxtMCPlus.Location = New System.Drawing.Point(102, 32)
        Me.TxtMCPlus.Name = "TxtMCPlus"
        Me.TxtMCPlus.Size = New System.Drawing.Size(63, 23)
        Me.TxtMCPlus.TabIndex = 159
        Me.TxtMCPlus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'TxtWasPlus
        Me.TxtWasPlus.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasPlus.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TxtWasPlus.Location = New System.Drawing.Point(102, 3)
        Me.TxtWasPlus.Name = "TxtWasPlus"
        Me.TxtWasPlus.Size = New System.Drawing.Size(63, 23)
        Me.TxtWasPlus.TabIndex = 158
        Me.TxtWasPlus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'CboWasPlus
        Me.CboWasPlus.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboWasPlus.FormattingEnabled = True
        Me.CboWasPlus.Location = New System.Drawing.Point(38, 2)
        Me.CboWasPlus.Name = "CboWasPlus"
        Me.CboWasPlus.Size = New System.Drawing.Size(60, 24)
        Me.CboWasPlus.TabIndex = 156
        'ChkStock
        Me.ChkStock.AutoSize = True
        Me.ChkStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkStock.ForeColor = System.Drawing.Color.Blue
        Me.ChkStock.Location = New System.Drawing.Point(167, 35)
        Me.ChkStock.Name = "ChkStock"
        Me.ChkStock.Size = New System.Drawing.Size(60, 17)
        Me.ChkStock.TabIndex = 165
        Me.ChkStock.Text = "STOCK"
        Me.ChkStock.UseVisualStyleBackColor = True
        'Label12
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Times New Roman", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(2, 64)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(29, 16)
        Me.Label12.TabIndex = 164
        Me.Label12.Text = "HM"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label11
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Times New Roman", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(2, 35)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 16)
        Me.Label11.TabIndex = 161
        Me.Label11.Text = "MC"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label10
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Times New Roman", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(2, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(36, 16)
        Me.Label10.TabIndex = 157
        Me.Label10.Text = "WAS"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label77
        Me.Label77.AutoSize = True
        Me.Label77.BackColor = System.Drawing.Color.Transparent
        Me.Label77.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label77.ForeColor = System.Drawing.Color.Blue
        Me.Label77.Location = New System.Drawing.Point(796, 219)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(47, 19)
        Me.Label77.TabIndex = 749
        Me.Label77.Text = "TYPE"
        'CboPCW
        Me.CboPCW.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPCW.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboPCW.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboPCW.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CboPCW.FormattingEnabled = True
        Me.CboPCW.Location = New System.Drawing.Point(846, 214)
        Me.CboPCW.Name = "CboPCW"
        Me.CboPCW.Size = New System.Drawing.Size(389, 28)
        Me.CboPCW.TabIndex = 748
        'frmDiamondStoneRateMaster
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 625)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.CboPCW)
        Me.Controls.Add(Me.DataProduct)
        Me.Controls.Add(Me.LstSize)
        Me.Controls.Add(Me.LstBranch)
        Me.Controls.Add(Me.ListBranch)
        Me.Controls.Add(Me.ListSubProduct)
        Me.Controls.Add(Me.LstTagType)
        Me.Controls.Add(Me.ListProduct)
        Me.Controls.Add(Me.TxtRate)
        Me.Controls.Add(Me.ListParty)
        Me.Controls.Add(Me.ListSize)
        Me.Controls.Add(Me.LstAdd)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.LblTrans)
        Me.Controls.Add(Me.ListTagType)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TxtToWt)
        Me.Controls.Add(Me.TxtFrWt)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ChkStockUpDate)
        Me.Controls.Add(Me.Label77)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label8)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmDiamondStoneRateMaster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WASTAGE MASTER"
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
