Partial Class FrmFinalAc
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmFinalAc))
        Me.MsfReport = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TxtQuery = New System.Windows.Forms.TextBox()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.ChkGroupWiseBreakUp = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.MsfPur = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.MsfStock = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.MsfClosingStock = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LblHelp = New System.Windows.Forms.Label()
        Me.LstReport = New System.Windows.Forms.ListView()
        Me.CboBranch = New System.Windows.Forms.ListView()
        Me.ChkSavBreakUp = New System.Windows.Forms.CheckBox()
        Me.TxtAmount = New System.Windows.Forms.TextBox()
        Me.chkbetweendateonly = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ChkStock = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtCloStock = New System.Windows.Forms.TextBox()
        Me.TxtOpeStock = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ChkOldFormat = New System.Windows.Forms.CheckBox()
        Me.ChkSummary = New System.Windows.Forms.CheckBox()
        Me.ChkBreakUp = New System.Windows.Forms.CheckBox()
        Me.chkRatio = New System.Windows.Forms.CheckBox()
        Me.ChkTrading = New System.Windows.Forms.CheckBox()
        Me.ChkBalanceSheet = New System.Windows.Forms.CheckBox()
        Me.ChkPL = New System.Windows.Forms.CheckBox()
        Me.CboSubGroup = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.CboProject = New System.Windows.Forms.ListView()
        Me.CmdOk = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.chkweight = New System.Windows.Forms.CheckBox()
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog()
        Me.TxtCurRAmt = New System.Windows.Forms.TextBox()
        Me.TxtCurIAmt = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtCurRWt = New System.Windows.Forms.TextBox()
        Me.SKPrint = New System.Drawing.Printing.PrintDocument()
        Me.TxtCurIWt = New System.Windows.Forms.TextBox()
        Me.TxtBalIAmt = New System.Windows.Forms.TextBox()
        Me.TxtOpIAmt = New System.Windows.Forms.TextBox()
        Me.TxtBalRAmt = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TxtOpIwt = New System.Windows.Forms.TextBox()
        Me.TxtBalIWt = New System.Windows.Forms.TextBox()
        Me.TxtOpRAmt = New System.Windows.Forms.TextBox()
        Me.TxtBalRWt = New System.Windows.Forms.TextBox()
        Me.TxtOpRWt = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.LblProcess = New System.Windows.Forms.Label()
        Me.TxtGoldRate = New System.Windows.Forms.TextBox()
        Me.TxtSilverRate = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.MsfPur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfStock, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfClosingStock, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'MsfReport
        '
        Me.MsfReport.AllowEditing = False
        Me.MsfReport.BackColor = System.Drawing.Color.White
        Me.MsfReport.ColumnInfo = "15,0,0,0,0,105,Columns:"
        Me.MsfReport.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.MsfReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfReport.Location = New System.Drawing.Point(3, 8)
        Me.MsfReport.Name = "MsfReport"
        Me.MsfReport.Rows.DefaultSize = 21
        Me.MsfReport.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfReport.Size = New System.Drawing.Size(975, 391)
        Me.MsfReport.StyleInfo = resources.GetString("MsfReport.StyleInfo")
        Me.MsfReport.TabIndex = 312
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.Button2)
        Me.GroupBox4.Controls.Add(Me.Button1)
        Me.GroupBox4.Controls.Add(Me.TxtQuery)
        Me.GroupBox4.Controls.Add(Me.Msf)
        Me.GroupBox4.Location = New System.Drawing.Point(20, 184)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(562, 389)
        Me.GroupBox4.TabIndex = 156
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Visible = False
        '
        'Button2
        '
        Me.Button2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.AutoEllipsis = True
        Me.Button2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button2.BackColor = System.Drawing.Color.Transparent
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button2.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.Blue
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(905, 43)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(480, 209)
        Me.Button2.TabIndex = 199
        Me.Button2.Text = "&Run"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.AutoEllipsis = True
        Me.Button1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button1.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Blue
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(905, 99)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(480, 209)
        Me.Button1.TabIndex = 198
        Me.Button1.Text = "E&xit"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'TxtQuery
        '
        Me.TxtQuery.Location = New System.Drawing.Point(16, 19)
        Me.TxtQuery.Multiline = True
        Me.TxtQuery.Name = "TxtQuery"
        Me.TxtQuery.Size = New System.Drawing.Size(882, 119)
        Me.TxtQuery.TabIndex = 197
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.BackColor = System.Drawing.Color.PowderBlue
        Me.Msf.ColumnInfo = "7,1,0,0,0,115,Columns:"
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(16, 144)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 23
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.Msf.Size = New System.Drawing.Size(976, 341)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 196
        '
        'ChkGroupWiseBreakUp
        '
        Me.ChkGroupWiseBreakUp.AutoSize = True
        Me.ChkGroupWiseBreakUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkGroupWiseBreakUp.ForeColor = System.Drawing.Color.Blue
        Me.ChkGroupWiseBreakUp.Location = New System.Drawing.Point(579, 148)
        Me.ChkGroupWiseBreakUp.Name = "ChkGroupWiseBreakUp"
        Me.ChkGroupWiseBreakUp.Size = New System.Drawing.Size(150, 17)
        Me.ChkGroupWiseBreakUp.TabIndex = 153
        Me.ChkGroupWiseBreakUp.Text = "GROUP WISE BREAKUP"
        Me.ChkGroupWiseBreakUp.UseVisualStyleBackColor = True
        Me.ChkGroupWiseBreakUp.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.MsfPur)
        Me.GroupBox1.Controls.Add(Me.MsfStock)
        Me.GroupBox1.Controls.Add(Me.MsfClosingStock)
        Me.GroupBox1.Controls.Add(Me.LblHelp)
        Me.GroupBox1.Controls.Add(Me.MsfReport)
        Me.GroupBox1.Controls.Add(Me.LstReport)
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(8, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 176)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(984, 435)
        Me.GroupBox1.TabIndex = 152
        Me.GroupBox1.TabStop = False
        '
        'MsfPur
        '
        Me.MsfPur.AllowEditing = False
        Me.MsfPur.BackColor = System.Drawing.Color.White
        Me.MsfPur.ColumnInfo = "15,0,0,0,0,105,Columns:"
        Me.MsfPur.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfPur.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfPur.Location = New System.Drawing.Point(149, 48)
        Me.MsfPur.Name = "MsfPur"
        Me.MsfPur.Rows.DefaultSize = 21
        Me.MsfPur.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfPur.Size = New System.Drawing.Size(64, 140)
        Me.MsfPur.StyleInfo = resources.GetString("MsfPur.StyleInfo")
        Me.MsfPur.TabIndex = 313
        Me.MsfPur.Visible = False
        '
        'MsfStock
        '
        Me.MsfStock.AllowEditing = False
        Me.MsfStock.BackColor = System.Drawing.Color.White
        Me.MsfStock.ColumnInfo = "15,0,0,0,0,105,Columns:"
        Me.MsfStock.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfStock.Location = New System.Drawing.Point(307, 48)
        Me.MsfStock.Name = "MsfStock"
        Me.MsfStock.Rows.DefaultSize = 21
        Me.MsfStock.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfStock.Size = New System.Drawing.Size(64, 140)
        Me.MsfStock.StyleInfo = resources.GetString("MsfStock.StyleInfo")
        Me.MsfStock.TabIndex = 314
        Me.MsfStock.Visible = False
        '
        'MsfClosingStock
        '
        Me.MsfClosingStock.AllowEditing = False
        Me.MsfClosingStock.BackColor = System.Drawing.Color.White
        Me.MsfClosingStock.ColumnInfo = "15,0,0,0,0,105,Columns:"
        Me.MsfClosingStock.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfClosingStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfClosingStock.Location = New System.Drawing.Point(3, 9)
        Me.MsfClosingStock.Name = "MsfClosingStock"
        Me.MsfClosingStock.Rows.DefaultSize = 21
        Me.MsfClosingStock.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfClosingStock.Size = New System.Drawing.Size(64, 140)
        Me.MsfClosingStock.StyleInfo = resources.GetString("MsfClosingStock.StyleInfo")
        Me.MsfClosingStock.TabIndex = 315
        Me.MsfClosingStock.Visible = False
        '
        'LblHelp
        '
        Me.LblHelp.BackColor = System.Drawing.Color.Transparent
        Me.LblHelp.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHelp.ForeColor = System.Drawing.Color.Blue
        Me.LblHelp.Location = New System.Drawing.Point(4, 404)
        Me.LblHelp.Name = "LblHelp"
        Me.LblHelp.Size = New System.Drawing.Size(979, 23)
        Me.LblHelp.TabIndex = 313
        Me.LblHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LstReport
        '
        Me.LstReport.AllowColumnReorder = True
        Me.LstReport.AllowDrop = True
        Me.LstReport.AutoArrange = False
        Me.LstReport.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstReport.BackgroundImageTiled = True
        Me.LstReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstReport.ForeColor = System.Drawing.Color.Black
        Me.LstReport.FullRowSelect = True
        Me.LstReport.GridLines = True
        Me.LstReport.LabelEdit = True
        Me.LstReport.Location = New System.Drawing.Point(3, 8)
        Me.LstReport.MultiSelect = False
        Me.LstReport.Name = "LstReport"
        Me.LstReport.Size = New System.Drawing.Size(757, 358)
        Me.LstReport.TabIndex = 36
        Me.LstReport.UseCompatibleStateImageBehavior = False
        Me.LstReport.View = System.Windows.Forms.View.Details
        Me.LstReport.Visible = False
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
        Me.CboBranch.Location = New System.Drawing.Point(213, 8)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(354, 106)
        Me.CboBranch.TabIndex = 152
        Me.CboBranch.UseCompatibleStateImageBehavior = False
        Me.CboBranch.View = System.Windows.Forms.View.Details
        '
        'ChkSavBreakUp
        '
        Me.ChkSavBreakUp.AutoSize = True
        Me.ChkSavBreakUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSavBreakUp.ForeColor = System.Drawing.Color.Blue
        Me.ChkSavBreakUp.Location = New System.Drawing.Point(752, 18)
        Me.ChkSavBreakUp.Name = "ChkSavBreakUp"
        Me.ChkSavBreakUp.Size = New System.Drawing.Size(68, 17)
        Me.ChkSavBreakUp.TabIndex = 14
        Me.ChkSavBreakUp.Text = "BreakUp"
        Me.ChkSavBreakUp.UseVisualStyleBackColor = True
        Me.ChkSavBreakUp.Visible = False
        '
        'TxtAmount
        '
        Me.TxtAmount.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TxtAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAmount.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount.Location = New System.Drawing.Point(365, 284)
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.Size = New System.Drawing.Size(84, 18)
        Me.TxtAmount.TabIndex = 155
        Me.TxtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkbetweendateonly
        '
        Me.chkbetweendateonly.AutoSize = True
        Me.chkbetweendateonly.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkbetweendateonly.ForeColor = System.Drawing.Color.Blue
        Me.chkbetweendateonly.Location = New System.Drawing.Point(572, 42)
        Me.chkbetweendateonly.Name = "chkbetweendateonly"
        Me.chkbetweendateonly.Size = New System.Drawing.Size(183, 20)
        Me.chkbetweendateonly.TabIndex = 12
        Me.chkbetweendateonly.Text = "BETWEEN DATES ONLY"
        Me.chkbetweendateonly.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.ChkStock)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.TxtCloStock)
        Me.GroupBox2.Controls.Add(Me.TxtOpeStock)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.ChkOldFormat)
        Me.GroupBox2.Controls.Add(Me.ChkSummary)
        Me.GroupBox2.Controls.Add(Me.ChkBreakUp)
        Me.GroupBox2.Controls.Add(Me.chkRatio)
        Me.GroupBox2.Controls.Add(Me.ChkTrading)
        Me.GroupBox2.Controls.Add(Me.ChkBalanceSheet)
        Me.GroupBox2.Controls.Add(Me.ChkPL)
        Me.GroupBox2.Controls.Add(Me.CboSubGroup)
        Me.GroupBox2.Controls.Add(Me.Label32)
        Me.GroupBox2.Controls.Add(Me.ChkGroupWiseBreakUp)
        Me.GroupBox2.Controls.Add(Me.CboBranch)
        Me.GroupBox2.Controls.Add(Me.chkbetweendateonly)
        Me.GroupBox2.Controls.Add(Me.CboProject)
        Me.GroupBox2.Controls.Add(Me.CmdOk)
        Me.GroupBox2.Controls.Add(Me.CmdExit)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.DtpToDate)
        Me.GroupBox2.Controls.Add(Me.DtpFrDate)
        Me.GroupBox2.Controls.Add(Me.ChkSavBreakUp)
        Me.GroupBox2.Controls.Add(Me.chkweight)
        Me.GroupBox2.Location = New System.Drawing.Point(15, 31)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(975, 147)
        Me.GroupBox2.TabIndex = 151
        Me.GroupBox2.TabStop = False
        '
        'ChkStock
        '
        Me.ChkStock.AutoSize = True
        Me.ChkStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkStock.ForeColor = System.Drawing.Color.Blue
        Me.ChkStock.Location = New System.Drawing.Point(879, 119)
        Me.ChkStock.Name = "ChkStock"
        Me.ChkStock.Size = New System.Drawing.Size(72, 20)
        Me.ChkStock.TabIndex = 248
        Me.ChkStock.Text = "STOCK"
        Me.ChkStock.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(2, 129)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(143, 13)
        Me.Label1.TabIndex = 246
        Me.Label1.Text = "MANUAL OPENING STOCK"
        '
        'TxtCloStock
        '
        Me.TxtCloStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCloStock.Location = New System.Drawing.Point(407, 121)
        Me.TxtCloStock.Name = "TxtCloStock"
        Me.TxtCloStock.Size = New System.Drawing.Size(159, 26)
        Me.TxtCloStock.TabIndex = 245
        '
        'TxtOpeStock
        '
        Me.TxtOpeStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOpeStock.Location = New System.Drawing.Point(146, 121)
        Me.TxtOpeStock.Name = "TxtOpeStock"
        Me.TxtOpeStock.Size = New System.Drawing.Size(159, 26)
        Me.TxtOpeStock.TabIndex = 244
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(309, 129)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(93, 13)
        Me.Label5.TabIndex = 247
        Me.Label5.Text = "CLOSING STOCK"
        '
        'ChkOldFormat
        '
        Me.ChkOldFormat.AutoSize = True
        Me.ChkOldFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkOldFormat.ForeColor = System.Drawing.Color.Blue
        Me.ChkOldFormat.Location = New System.Drawing.Point(744, 119)
        Me.ChkOldFormat.Name = "ChkOldFormat"
        Me.ChkOldFormat.Size = New System.Drawing.Size(114, 20)
        Me.ChkOldFormat.TabIndex = 235
        Me.ChkOldFormat.Text = "OLD FORMAT"
        Me.ChkOldFormat.UseVisualStyleBackColor = True
        '
        'ChkSummary
        '
        Me.ChkSummary.AutoSize = True
        Me.ChkSummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSummary.ForeColor = System.Drawing.Color.Blue
        Me.ChkSummary.Location = New System.Drawing.Point(572, 119)
        Me.ChkSummary.Name = "ChkSummary"
        Me.ChkSummary.Size = New System.Drawing.Size(96, 20)
        Me.ChkSummary.TabIndex = 234
        Me.ChkSummary.Text = "SUMMARY"
        Me.ChkSummary.UseVisualStyleBackColor = True
        '
        'ChkBreakUp
        '
        Me.ChkBreakUp.AutoSize = True
        Me.ChkBreakUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkBreakUp.ForeColor = System.Drawing.Color.Blue
        Me.ChkBreakUp.Location = New System.Drawing.Point(746, 42)
        Me.ChkBreakUp.Name = "ChkBreakUp"
        Me.ChkBreakUp.Size = New System.Drawing.Size(94, 20)
        Me.ChkBreakUp.TabIndex = 233
        Me.ChkBreakUp.Text = "BREAK UP"
        Me.ChkBreakUp.UseVisualStyleBackColor = True
        Me.ChkBreakUp.Visible = False
        '
        'chkRatio
        '
        Me.chkRatio.AutoSize = True
        Me.chkRatio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRatio.ForeColor = System.Drawing.Color.Blue
        Me.chkRatio.Location = New System.Drawing.Point(746, 94)
        Me.chkRatio.Name = "chkRatio"
        Me.chkRatio.Size = New System.Drawing.Size(68, 20)
        Me.chkRatio.TabIndex = 232
        Me.chkRatio.Text = "RATIO"
        Me.chkRatio.UseVisualStyleBackColor = True
        '
        'ChkTrading
        '
        Me.ChkTrading.AutoSize = True
        Me.ChkTrading.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkTrading.ForeColor = System.Drawing.Color.Blue
        Me.ChkTrading.Location = New System.Drawing.Point(746, 68)
        Me.ChkTrading.Name = "ChkTrading"
        Me.ChkTrading.Size = New System.Drawing.Size(127, 20)
        Me.ChkTrading.TabIndex = 231
        Me.ChkTrading.Text = "TRADING ONLY"
        Me.ChkTrading.UseVisualStyleBackColor = True
        '
        'ChkBalanceSheet
        '
        Me.ChkBalanceSheet.AutoSize = True
        Me.ChkBalanceSheet.Checked = True
        Me.ChkBalanceSheet.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkBalanceSheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkBalanceSheet.ForeColor = System.Drawing.Color.Blue
        Me.ChkBalanceSheet.Location = New System.Drawing.Point(573, 94)
        Me.ChkBalanceSheet.Name = "ChkBalanceSheet"
        Me.ChkBalanceSheet.Size = New System.Drawing.Size(138, 20)
        Me.ChkBalanceSheet.TabIndex = 230
        Me.ChkBalanceSheet.Text = "BALANCE SHEET"
        Me.ChkBalanceSheet.UseVisualStyleBackColor = True
        '
        'ChkPL
        '
        Me.ChkPL.AutoSize = True
        Me.ChkPL.Checked = True
        Me.ChkPL.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkPL.ForeColor = System.Drawing.Color.Blue
        Me.ChkPL.Location = New System.Drawing.Point(573, 68)
        Me.ChkPL.Name = "ChkPL"
        Me.ChkPL.Size = New System.Drawing.Size(146, 20)
        Me.ChkPL.TabIndex = 229
        Me.ChkPL.Text = "PROFIT AND LOSS"
        Me.ChkPL.UseVisualStyleBackColor = True
        '
        'CboSubGroup
        '
        Me.CboSubGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSubGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboSubGroup.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSubGroup.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboSubGroup.Location = New System.Drawing.Point(629, -18)
        Me.CboSubGroup.Name = "CboSubGroup"
        Me.CboSubGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboSubGroup.Size = New System.Drawing.Size(340, 24)
        Me.CboSubGroup.TabIndex = 227
        Me.CboSubGroup.Visible = False
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(572, -12)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(46, 13)
        Me.Label32.TabIndex = 228
        Me.Label32.Text = "GROUP"
        Me.Label32.Visible = False
        '
        'CboProject
        '
        Me.CboProject.AllowColumnReorder = True
        Me.CboProject.AllowDrop = True
        Me.CboProject.AutoArrange = False
        Me.CboProject.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboProject.BackgroundImageTiled = True
        Me.CboProject.CheckBoxes = True
        Me.CboProject.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboProject.ForeColor = System.Drawing.Color.Black
        Me.CboProject.FullRowSelect = True
        Me.CboProject.GridLines = True
        Me.CboProject.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboProject.LabelEdit = True
        Me.CboProject.Location = New System.Drawing.Point(3, 8)
        Me.CboProject.Name = "CboProject"
        Me.CboProject.Size = New System.Drawing.Size(209, 106)
        Me.CboProject.TabIndex = 0
        Me.CboProject.UseCompatibleStateImageBehavior = False
        Me.CboProject.View = System.Windows.Forms.View.Details
        '
        'CmdOk
        '
        Me.CmdOk.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdOk.AutoEllipsis = True
        Me.CmdOk.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdOk.BackColor = System.Drawing.Color.Transparent
        Me.CmdOk.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdOk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdOk.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdOk.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOk.ForeColor = System.Drawing.Color.Blue
        Me.CmdOk.Image = CType(resources.GetObject("CmdOk.Image"), System.Drawing.Image)
        Me.CmdOk.Location = New System.Drawing.Point(879, 47)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdOk.Size = New System.Drawing.Size(90, 26)
        Me.CmdOk.TabIndex = 11
        Me.CmdOk.Text = "&Run"
        Me.CmdOk.UseVisualStyleBackColor = False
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
        Me.CmdExit.Location = New System.Drawing.Point(879, 79)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(90, 26)
        Me.CmdExit.TabIndex = 10
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(788, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(22, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "TO"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(572, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "FROM"
        '
        'DtpToDate
        '
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(821, 10)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(148, 26)
        Me.DtpToDate.TabIndex = 3
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(629, 10)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(148, 26)
        Me.DtpFrDate.TabIndex = 2
        '
        'chkweight
        '
        Me.chkweight.AutoSize = True
        Me.chkweight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkweight.ForeColor = System.Drawing.Color.Blue
        Me.chkweight.Location = New System.Drawing.Point(668, 15)
        Me.chkweight.Name = "chkweight"
        Me.chkweight.Size = New System.Drawing.Size(102, 17)
        Me.chkweight.TabIndex = 13
        Me.chkweight.Text = "WITH WEIGHT"
        Me.chkweight.UseVisualStyleBackColor = True
        Me.chkweight.Visible = False
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'TxtCurRAmt
        '
        Me.TxtCurRAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCurRAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCurRAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtCurRAmt.Location = New System.Drawing.Point(181, 34)
        Me.TxtCurRAmt.Name = "TxtCurRAmt"
        Me.TxtCurRAmt.Size = New System.Drawing.Size(104, 20)
        Me.TxtCurRAmt.TabIndex = 46
        Me.TxtCurRAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCurIAmt
        '
        Me.TxtCurIAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCurIAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCurIAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtCurIAmt.Location = New System.Drawing.Point(285, 34)
        Me.TxtCurIAmt.Name = "TxtCurIAmt"
        Me.TxtCurIAmt.Size = New System.Drawing.Size(104, 20)
        Me.TxtCurIAmt.TabIndex = 45
        Me.TxtCurIAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(71, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 44
        Me.Label2.Text = "Current Total"
        '
        'TxtCurRWt
        '
        Me.TxtCurRWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCurRWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCurRWt.ForeColor = System.Drawing.Color.Black
        Me.TxtCurRWt.Location = New System.Drawing.Point(390, 34)
        Me.TxtCurRWt.Name = "TxtCurRWt"
        Me.TxtCurRWt.Size = New System.Drawing.Size(91, 20)
        Me.TxtCurRWt.TabIndex = 42
        Me.TxtCurRWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCurIWt
        '
        Me.TxtCurIWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCurIWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCurIWt.ForeColor = System.Drawing.Color.Black
        Me.TxtCurIWt.Location = New System.Drawing.Point(482, 34)
        Me.TxtCurIWt.Name = "TxtCurIWt"
        Me.TxtCurIWt.Size = New System.Drawing.Size(91, 20)
        Me.TxtCurIWt.TabIndex = 43
        Me.TxtCurIWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBalIAmt
        '
        Me.TxtBalIAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBalIAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBalIAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtBalIAmt.Location = New System.Drawing.Point(285, 57)
        Me.TxtBalIAmt.Name = "TxtBalIAmt"
        Me.TxtBalIAmt.Size = New System.Drawing.Size(104, 20)
        Me.TxtBalIAmt.TabIndex = 40
        Me.TxtBalIAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtOpIAmt
        '
        Me.TxtOpIAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOpIAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOpIAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtOpIAmt.Location = New System.Drawing.Point(285, 11)
        Me.TxtOpIAmt.Name = "TxtOpIAmt"
        Me.TxtOpIAmt.Size = New System.Drawing.Size(104, 20)
        Me.TxtOpIAmt.TabIndex = 39
        Me.TxtOpIAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBalRAmt
        '
        Me.TxtBalRAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBalRAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBalRAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtBalRAmt.Location = New System.Drawing.Point(181, 57)
        Me.TxtBalRAmt.Name = "TxtBalRAmt"
        Me.TxtBalRAmt.Size = New System.Drawing.Size(104, 20)
        Me.TxtBalRAmt.TabIndex = 35
        Me.TxtBalRAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(3, 4)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(224, 24)
        Me.Label9.TabIndex = 154
        Me.Label9.Text = "FINAL ACCOUNT"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.TxtCurRAmt)
        Me.GroupBox3.Controls.Add(Me.TxtCurIAmt)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.TxtCurIWt)
        Me.GroupBox3.Controls.Add(Me.TxtCurRWt)
        Me.GroupBox3.Controls.Add(Me.TxtBalIAmt)
        Me.GroupBox3.Controls.Add(Me.TxtOpIAmt)
        Me.GroupBox3.Controls.Add(Me.TxtBalRAmt)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.TxtOpIwt)
        Me.GroupBox3.Controls.Add(Me.TxtBalIWt)
        Me.GroupBox3.Controls.Add(Me.TxtOpRAmt)
        Me.GroupBox3.Controls.Add(Me.TxtBalRWt)
        Me.GroupBox3.Controls.Add(Me.TxtOpRWt)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Location = New System.Drawing.Point(138, 502)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(780, 85)
        Me.GroupBox3.TabIndex = 153
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(71, 60)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(83, 13)
        Me.Label18.TabIndex = 33
        Me.Label18.Text = "Closing Balance"
        '
        'TxtOpIwt
        '
        Me.TxtOpIwt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOpIwt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOpIwt.ForeColor = System.Drawing.Color.Black
        Me.TxtOpIwt.Location = New System.Drawing.Point(482, 11)
        Me.TxtOpIwt.Name = "TxtOpIwt"
        Me.TxtOpIwt.Size = New System.Drawing.Size(91, 20)
        Me.TxtOpIwt.TabIndex = 31
        Me.TxtOpIwt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBalIWt
        '
        Me.TxtBalIWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBalIWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBalIWt.ForeColor = System.Drawing.Color.Black
        Me.TxtBalIWt.Location = New System.Drawing.Point(482, 57)
        Me.TxtBalIWt.Name = "TxtBalIWt"
        Me.TxtBalIWt.Size = New System.Drawing.Size(91, 20)
        Me.TxtBalIWt.TabIndex = 22
        Me.TxtBalIWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtOpRAmt
        '
        Me.TxtOpRAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOpRAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOpRAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtOpRAmt.Location = New System.Drawing.Point(181, 11)
        Me.TxtOpRAmt.Name = "TxtOpRAmt"
        Me.TxtOpRAmt.Size = New System.Drawing.Size(104, 20)
        Me.TxtOpRAmt.TabIndex = 20
        Me.TxtOpRAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBalRWt
        '
        Me.TxtBalRWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBalRWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBalRWt.ForeColor = System.Drawing.Color.Black
        Me.TxtBalRWt.Location = New System.Drawing.Point(390, 57)
        Me.TxtBalRWt.Name = "TxtBalRWt"
        Me.TxtBalRWt.Size = New System.Drawing.Size(91, 20)
        Me.TxtBalRWt.TabIndex = 19
        Me.TxtBalRWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtOpRWt
        '
        Me.TxtOpRWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOpRWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOpRWt.ForeColor = System.Drawing.Color.Black
        Me.TxtOpRWt.Location = New System.Drawing.Point(390, 11)
        Me.TxtOpRWt.Name = "TxtOpRWt"
        Me.TxtOpRWt.Size = New System.Drawing.Size(91, 20)
        Me.TxtOpRWt.TabIndex = 17
        Me.TxtOpRWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(71, 14)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(89, 13)
        Me.Label15.TabIndex = 13
        Me.Label15.Text = "Opening Balance"
        '
        'LblProcess
        '
        Me.LblProcess.BackColor = System.Drawing.Color.Transparent
        Me.LblProcess.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblProcess.ForeColor = System.Drawing.Color.Blue
        Me.LblProcess.Location = New System.Drawing.Point(586, 6)
        Me.LblProcess.Name = "LblProcess"
        Me.LblProcess.Size = New System.Drawing.Size(404, 24)
        Me.LblProcess.TabIndex = 157
        Me.LblProcess.Text = "FINAL ACCOUNT"
        Me.LblProcess.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblProcess.Visible = False
        '
        'TxtGoldRate
        '
        Me.TxtGoldRate.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtGoldRate.Location = New System.Drawing.Point(304, 3)
        Me.TxtGoldRate.Name = "TxtGoldRate"
        Me.TxtGoldRate.Size = New System.Drawing.Size(99, 26)
        Me.TxtGoldRate.TabIndex = 158
        '
        'TxtSilverRate
        '
        Me.TxtSilverRate.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtSilverRate.Location = New System.Drawing.Point(482, 3)
        Me.TxtSilverRate.Name = "TxtSilverRate"
        Me.TxtSilverRate.Size = New System.Drawing.Size(99, 26)
        Me.TxtSilverRate.TabIndex = 159
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(233, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(69, 13)
        Me.Label6.TabIndex = 248
        Me.Label6.Text = "GOLD RATE"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(403, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 13)
        Me.Label7.TabIndex = 249
        Me.Label7.Text = "SILVER RATE"
        '
        'FrmFinalAc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1008, 612)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtSilverRate)
        Me.Controls.Add(Me.TxtGoldRate)
        Me.Controls.Add(Me.LblProcess)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.TxtAmount)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Label7)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmFinalAc"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FINAL ACCOUNT"
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.MsfPur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfStock, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfClosingStock, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
