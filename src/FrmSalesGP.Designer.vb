Partial Class FrmSalesGP
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSalesGP))
        Me.FrameView = New System.Windows.Forms.Panel()
        Me.LstAddress = New System.Windows.Forms.ListView()
        Me.LstBranch = New System.Windows.Forms.ListView()
        Me.MsfSalesMan = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.DtpTmpDate = New System.Windows.Forms.DateTimePicker()
        Me.cbosubProductv = New System.Windows.Forms.ListView()
        Me.CmbParty = New System.Windows.Forms.ListView()
        Me.CmbParty1 = New System.Windows.Forms.ListView()
        Me.cmdRate = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.LblHelp = New System.Windows.Forms.Label()
        Me.ChkVendor = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ChkBillWise = New System.Windows.Forms.CheckBox()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.DtpViewTo = New System.Windows.Forms.DateTimePicker()
        Me.TxtSearchBillNo = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.MSF = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.DtpView = New System.Windows.Forms.DateTimePicker()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.cmdSalesMan = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.RadioHome = New System.Windows.Forms.RadioButton()
        Me.RadioWOHome = New System.Windows.Forms.RadioButton()
        Me.RadioAll = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioNonTaged = New System.Windows.Forms.RadioButton()
        Me.RadioTaged = New System.Windows.Forms.RadioButton()
        Me.RadioTagAll = New System.Windows.Forms.RadioButton()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.MsfDetails = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.FrameView.SuspendLayout()
        CType(Me.MsfSalesMan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.MsfDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FrameView
        '
        Me.FrameView.BackColor = System.Drawing.Color.Transparent
        Me.FrameView.Controls.Add(Me.MsfDetails)
        Me.FrameView.Controls.Add(Me.LstAddress)
        Me.FrameView.Controls.Add(Me.LstBranch)
        Me.FrameView.Controls.Add(Me.MsfSalesMan)
        Me.FrameView.Controls.Add(Me.DtpTmpDate)
        Me.FrameView.Controls.Add(Me.cbosubProductv)
        Me.FrameView.Controls.Add(Me.CmbParty)
        Me.FrameView.Controls.Add(Me.CmbParty1)
        Me.FrameView.Controls.Add(Me.cmdRate)
        Me.FrameView.Controls.Add(Me.cmdExit)
        Me.FrameView.Controls.Add(Me.LblHelp)
        Me.FrameView.Controls.Add(Me.ChkVendor)
        Me.FrameView.Controls.Add(Me.Label1)
        Me.FrameView.Controls.Add(Me.ChkBillWise)
        Me.FrameView.Controls.Add(Me.CmdView)
        Me.FrameView.Controls.Add(Me.DtpViewTo)
        Me.FrameView.Controls.Add(Me.TxtSearchBillNo)
        Me.FrameView.Controls.Add(Me.Label58)
        Me.FrameView.Controls.Add(Me.MSF)
        Me.FrameView.Controls.Add(Me.Label61)
        Me.FrameView.Controls.Add(Me.DtpView)
        Me.FrameView.Controls.Add(Me.Label64)
        Me.FrameView.Controls.Add(Me.Label59)
        Me.FrameView.Controls.Add(Me.cmdSalesMan)
        Me.FrameView.Controls.Add(Me.GroupBox4)
        Me.FrameView.Controls.Add(Me.Label6)
        Me.FrameView.Controls.Add(Me.GroupBox1)
        Me.FrameView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameView.Location = New System.Drawing.Point(-1, 1)
        Me.FrameView.Name = "FrameView"
        Me.FrameView.Size = New System.Drawing.Size(1010, 729)
        Me.FrameView.TabIndex = 541
        '
        'LstAddress
        '
        Me.LstAddress.AllowColumnReorder = True
        Me.LstAddress.AllowDrop = True
        Me.LstAddress.AutoArrange = False
        Me.LstAddress.BackColor = System.Drawing.Color.White
        Me.LstAddress.BackgroundImageTiled = True
        Me.LstAddress.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstAddress.ForeColor = System.Drawing.Color.Black
        Me.LstAddress.FullRowSelect = True
        Me.LstAddress.GridLines = True
        Me.LstAddress.LabelEdit = True
        Me.LstAddress.Location = New System.Drawing.Point(512, 164)
        Me.LstAddress.MultiSelect = False
        Me.LstAddress.Name = "LstAddress"
        Me.LstAddress.Size = New System.Drawing.Size(10, 134)
        Me.LstAddress.TabIndex = 6001
        Me.LstAddress.UseCompatibleStateImageBehavior = False
        Me.LstAddress.View = System.Windows.Forms.View.Details
        '
        'LstBranch
        '
        Me.LstBranch.AllowColumnReorder = True
        Me.LstBranch.AllowDrop = True
        Me.LstBranch.AutoArrange = False
        Me.LstBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstBranch.BackgroundImageTiled = True
        Me.LstBranch.CheckBoxes = True
        Me.LstBranch.Font = New System.Drawing.Font("Lucida Console", 11.25!)
        Me.LstBranch.ForeColor = System.Drawing.Color.Blue
        Me.LstBranch.FullRowSelect = True
        Me.LstBranch.GridLines = True
        Me.LstBranch.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstBranch.LabelEdit = True
        Me.LstBranch.Location = New System.Drawing.Point(566, 270)
        Me.LstBranch.Name = "LstBranch"
        Me.LstBranch.Size = New System.Drawing.Size(272, 23)
        Me.LstBranch.TabIndex = 6008
        Me.LstBranch.UseCompatibleStateImageBehavior = False
        Me.LstBranch.View = System.Windows.Forms.View.Details
        '
        'MsfSalesMan
        '
        Me.MsfSalesMan.AllowEditing = False
        Me.MsfSalesMan.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfSalesMan.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfSalesMan.Location = New System.Drawing.Point(3, 304)
        Me.MsfSalesMan.Name = "MsfSalesMan"
        Me.MsfSalesMan.Rows.DefaultSize = 19
        Me.MsfSalesMan.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfSalesMan.Size = New System.Drawing.Size(1004, 351)
        Me.MsfSalesMan.StyleInfo = resources.GetString("MsfSalesMan.StyleInfo")
        Me.MsfSalesMan.TabIndex = 6006
        Me.MsfSalesMan.Visible = False
        '
        'DtpTmpDate
        '
        Me.DtpTmpDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpTmpDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpTmpDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpTmpDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpTmpDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpTmpDate.Location = New System.Drawing.Point(421, 351)
        Me.DtpTmpDate.Name = "DtpTmpDate"
        Me.DtpTmpDate.Size = New System.Drawing.Size(168, 26)
        Me.DtpTmpDate.TabIndex = 6003
        Me.DtpTmpDate.Visible = False
        '
        'cbosubProductv
        '
        Me.cbosubProductv.AllowColumnReorder = True
        Me.cbosubProductv.AllowDrop = True
        Me.cbosubProductv.AutoArrange = False
        Me.cbosubProductv.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cbosubProductv.BackgroundImageTiled = True
        Me.cbosubProductv.CheckBoxes = True
        Me.cbosubProductv.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbosubProductv.ForeColor = System.Drawing.Color.Blue
        Me.cbosubProductv.FullRowSelect = True
        Me.cbosubProductv.GridLines = True
        Me.cbosubProductv.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.cbosubProductv.LabelEdit = True
        Me.cbosubProductv.Location = New System.Drawing.Point(11, 164)
        Me.cbosubProductv.Name = "cbosubProductv"
        Me.cbosubProductv.Size = New System.Drawing.Size(492, 134)
        Me.cbosubProductv.TabIndex = 2
        Me.cbosubProductv.UseCompatibleStateImageBehavior = False
        Me.cbosubProductv.View = System.Windows.Forms.View.Details
        '
        'CmbParty
        '
        Me.CmbParty.AllowColumnReorder = True
        Me.CmbParty.AllowDrop = True
        Me.CmbParty.AutoArrange = False
        Me.CmbParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbParty.BackgroundImageTiled = True
        Me.CmbParty.CheckBoxes = True
        Me.CmbParty.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty.ForeColor = System.Drawing.Color.Blue
        Me.CmbParty.FullRowSelect = True
        Me.CmbParty.GridLines = True
        Me.CmbParty.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CmbParty.LabelEdit = True
        Me.CmbParty.Location = New System.Drawing.Point(512, 16)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(492, 134)
        Me.CmbParty.TabIndex = 1
        Me.CmbParty.UseCompatibleStateImageBehavior = False
        Me.CmbParty.View = System.Windows.Forms.View.Details
        '
        'CmbParty1
        '
        Me.CmbParty1.AllowColumnReorder = True
        Me.CmbParty1.AllowDrop = True
        Me.CmbParty1.AutoArrange = False
        Me.CmbParty1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbParty1.BackgroundImageTiled = True
        Me.CmbParty1.CheckBoxes = True
        Me.CmbParty1.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty1.ForeColor = System.Drawing.Color.Blue
        Me.CmbParty1.FullRowSelect = True
        Me.CmbParty1.GridLines = True
        Me.CmbParty1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CmbParty1.LabelEdit = True
        Me.CmbParty1.Location = New System.Drawing.Point(11, 16)
        Me.CmbParty1.Name = "CmbParty1"
        Me.CmbParty1.Size = New System.Drawing.Size(492, 134)
        Me.CmbParty1.TabIndex = 0
        Me.CmbParty1.UseCompatibleStateImageBehavior = False
        Me.CmbParty1.View = System.Windows.Forms.View.Details
        '
        'cmdRate
        '
        Me.cmdRate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRate.AutoEllipsis = True
        Me.cmdRate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdRate.BackColor = System.Drawing.Color.Transparent
        Me.cmdRate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdRate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdRate.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdRate.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdRate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRate.ForeColor = System.Drawing.Color.Blue
        Me.cmdRate.Location = New System.Drawing.Point(765, 240)
        Me.cmdRate.Name = "cmdRate"
        Me.cmdRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRate.Size = New System.Drawing.Size(73, 25)
        Me.cmdRate.TabIndex = 678
        Me.cmdRate.Text = "RATE"
        Me.cmdRate.UseVisualStyleBackColor = False
        Me.cmdRate.Visible = False
        '
        'cmdExit
        '
        Me.cmdExit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExit.AutoEllipsis = True
        Me.cmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdExit.BackColor = System.Drawing.Color.Transparent
        Me.cmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.Color.Blue
        Me.cmdExit.Location = New System.Drawing.Point(923, 240)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(75, 25)
        Me.cmdExit.TabIndex = 9
        Me.cmdExit.Text = "E&XIT"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'LblHelp
        '
        Me.LblHelp.BackColor = System.Drawing.Color.Transparent
        Me.LblHelp.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHelp.ForeColor = System.Drawing.Color.Blue
        Me.LblHelp.Location = New System.Drawing.Point(7, 658)
        Me.LblHelp.Name = "LblHelp"
        Me.LblHelp.Size = New System.Drawing.Size(1000, 23)
        Me.LblHelp.TabIndex = 676
        Me.LblHelp.Text = " "
        Me.LblHelp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChkVendor
        '
        Me.ChkVendor.AutoSize = True
        Me.ChkVendor.ForeColor = System.Drawing.Color.Blue
        Me.ChkVendor.Location = New System.Drawing.Point(923, 204)
        Me.ChkVendor.Name = "ChkVendor"
        Me.ChkVendor.Size = New System.Drawing.Size(85, 20)
        Me.ChkVendor.TabIndex = 6
        Me.ChkVendor.Text = "VENODR"
        Me.ChkVendor.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(725, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 16)
        Me.Label1.TabIndex = 210
        Me.Label1.Text = "VENDOR"
        '
        'ChkBillWise
        '
        Me.ChkBillWise.AutoSize = True
        Me.ChkBillWise.ForeColor = System.Drawing.Color.Blue
        Me.ChkBillWise.Location = New System.Drawing.Point(831, 204)
        Me.ChkBillWise.Name = "ChkBillWise"
        Me.ChkBillWise.Size = New System.Drawing.Size(90, 20)
        Me.ChkBillWise.TabIndex = 5
        Me.ChkBillWise.Text = "BILL WISE"
        Me.ChkBillWise.UseVisualStyleBackColor = True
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
        Me.CmdView.Location = New System.Drawing.Point(844, 240)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(75, 25)
        Me.CmdView.TabIndex = 8
        Me.CmdView.Text = "&VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'DtpViewTo
        '
        Me.DtpViewTo.CustomFormat = "dd/MMM/yyyy"
        Me.DtpViewTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpViewTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpViewTo.Location = New System.Drawing.Point(697, 201)
        Me.DtpViewTo.Name = "DtpViewTo"
        Me.DtpViewTo.Size = New System.Drawing.Size(126, 24)
        Me.DtpViewTo.TabIndex = 4
        '
        'TxtSearchBillNo
        '
        Me.TxtSearchBillNo.Location = New System.Drawing.Point(566, 241)
        Me.TxtSearchBillNo.Name = "TxtSearchBillNo"
        Me.TxtSearchBillNo.Size = New System.Drawing.Size(272, 22)
        Me.TxtSearchBillNo.TabIndex = 7
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.ForeColor = System.Drawing.Color.Blue
        Me.Label58.Location = New System.Drawing.Point(215, 1)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(85, 16)
        Me.Label58.TabIndex = 199
        Me.Label58.Text = "CUSTOMER"
        '
        'MSF
        '
        Me.MSF.AllowEditing = False
        Me.MSF.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MSF.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MSF.Location = New System.Drawing.Point(3, 304)
        Me.MSF.Name = "MSF"
        Me.MSF.Rows.DefaultSize = 19
        Me.MSF.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MSF.Size = New System.Drawing.Size(1004, 351)
        Me.MSF.StyleInfo = resources.GetString("MSF.StyleInfo")
        Me.MSF.TabIndex = 10
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.ForeColor = System.Drawing.Color.Blue
        Me.Label61.Location = New System.Drawing.Point(512, 244)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(57, 16)
        Me.Label61.TabIndex = 94
        Me.Label61.Text = "BILL NO"
        '
        'DtpView
        '
        Me.DtpView.CustomFormat = "dd/MMM/yyyy"
        Me.DtpView.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpView.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpView.Location = New System.Drawing.Point(566, 201)
        Me.DtpView.Name = "DtpView"
        Me.DtpView.Size = New System.Drawing.Size(126, 24)
        Me.DtpView.TabIndex = 3
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.ForeColor = System.Drawing.Color.Blue
        Me.Label64.Location = New System.Drawing.Point(220, 149)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(75, 16)
        Me.Label64.TabIndex = 92
        Me.Label64.Text = "PRODUCT"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.ForeColor = System.Drawing.Color.Blue
        Me.Label59.Location = New System.Drawing.Point(512, 205)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(45, 16)
        Me.Label59.TabIndex = 206
        Me.Label59.Text = "DATE"
        '
        'cmdSalesMan
        '
        Me.cmdSalesMan.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSalesMan.AutoEllipsis = True
        Me.cmdSalesMan.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdSalesMan.BackColor = System.Drawing.Color.Transparent
        Me.cmdSalesMan.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSalesMan.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSalesMan.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdSalesMan.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdSalesMan.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSalesMan.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSalesMan.ForeColor = System.Drawing.Color.Blue
        Me.cmdSalesMan.Location = New System.Drawing.Point(844, 269)
        Me.cmdSalesMan.Name = "cmdSalesMan"
        Me.cmdSalesMan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSalesMan.Size = New System.Drawing.Size(155, 25)
        Me.cmdSalesMan.TabIndex = 6002
        Me.cmdSalesMan.Text = "SALES MAN REPORT"
        Me.cmdSalesMan.UseVisualStyleBackColor = False
        Me.cmdSalesMan.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox4.Controls.Add(Me.RadioHome)
        Me.GroupBox4.Controls.Add(Me.RadioWOHome)
        Me.GroupBox4.Controls.Add(Me.RadioAll)
        Me.GroupBox4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox4.Location = New System.Drawing.Point(512, 166)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(268, 24)
        Me.GroupBox4.TabIndex = 6007
        Me.GroupBox4.TabStop = False
        '
        'RadioHome
        '
        Me.RadioHome.AutoSize = True
        Me.RadioHome.ForeColor = System.Drawing.Color.Blue
        Me.RadioHome.Location = New System.Drawing.Point(202, 7)
        Me.RadioHome.Name = "RadioHome"
        Me.RadioHome.Size = New System.Drawing.Size(66, 20)
        Me.RadioHome.TabIndex = 2
        Me.RadioHome.Text = "HOME"
        Me.RadioHome.UseVisualStyleBackColor = True
        '
        'RadioWOHome
        '
        Me.RadioWOHome.AutoSize = True
        Me.RadioWOHome.ForeColor = System.Drawing.Color.Blue
        Me.RadioWOHome.Location = New System.Drawing.Point(58, 7)
        Me.RadioWOHome.Name = "RadioWOHome"
        Me.RadioWOHome.Size = New System.Drawing.Size(136, 20)
        Me.RadioWOHome.TabIndex = 1
        Me.RadioWOHome.Text = "WITH OUT HOME"
        Me.RadioWOHome.UseVisualStyleBackColor = True
        '
        'RadioAll
        '
        Me.RadioAll.AutoSize = True
        Me.RadioAll.Checked = True
        Me.RadioAll.ForeColor = System.Drawing.Color.Blue
        Me.RadioAll.Location = New System.Drawing.Point(1, 7)
        Me.RadioAll.Name = "RadioAll"
        Me.RadioAll.Size = New System.Drawing.Size(49, 20)
        Me.RadioAll.TabIndex = 0
        Me.RadioAll.TabStop = True
        Me.RadioAll.Text = "ALL"
        Me.RadioAll.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(512, 273)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 15)
        Me.Label6.TabIndex = 6005
        Me.Label6.Text = "BRANCH"
        '
        'GroupBox1
        '
        Me.GroupBox1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox1.Controls.Add(Me.RadioNonTaged)
        Me.GroupBox1.Controls.Add(Me.RadioTaged)
        Me.GroupBox1.Controls.Add(Me.RadioTagAll)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(780, 166)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(275, 24)
        Me.GroupBox1.TabIndex = 6009
        Me.GroupBox1.TabStop = False
        '
        'RadioNonTaged
        '
        Me.RadioNonTaged.AutoSize = True
        Me.RadioNonTaged.ForeColor = System.Drawing.Color.Blue
        Me.RadioNonTaged.Location = New System.Drawing.Point(148, 7)
        Me.RadioNonTaged.Name = "RadioNonTaged"
        Me.RadioNonTaged.Size = New System.Drawing.Size(106, 20)
        Me.RadioNonTaged.TabIndex = 2
        Me.RadioNonTaged.Text = "NON TAGED"
        Me.RadioNonTaged.UseVisualStyleBackColor = True
        '
        'RadioTaged
        '
        Me.RadioTaged.AutoSize = True
        Me.RadioTaged.ForeColor = System.Drawing.Color.Blue
        Me.RadioTaged.Location = New System.Drawing.Point(67, 7)
        Me.RadioTaged.Name = "RadioTaged"
        Me.RadioTaged.Size = New System.Drawing.Size(73, 20)
        Me.RadioTaged.TabIndex = 1
        Me.RadioTaged.Text = "TAGED"
        Me.RadioTaged.UseVisualStyleBackColor = True
        '
        'RadioTagAll
        '
        Me.RadioTagAll.AutoSize = True
        Me.RadioTagAll.Checked = True
        Me.RadioTagAll.ForeColor = System.Drawing.Color.Blue
        Me.RadioTagAll.Location = New System.Drawing.Point(10, 7)
        Me.RadioTagAll.Name = "RadioTagAll"
        Me.RadioTagAll.Size = New System.Drawing.Size(49, 20)
        Me.RadioTagAll.TabIndex = 0
        Me.RadioTagAll.TabStop = True
        Me.RadioTagAll.Text = "ALL"
        Me.RadioTagAll.UseVisualStyleBackColor = True
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'MsfDetails
        '
        Me.MsfDetails.AllowEditing = False
        Me.MsfDetails.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfDetails.Location = New System.Drawing.Point(3, 2)
        Me.MsfDetails.Name = "MsfDetails"
        Me.MsfDetails.Rows.DefaultSize = 19
        Me.MsfDetails.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfDetails.Size = New System.Drawing.Size(10, 29)
        Me.MsfDetails.StyleInfo = resources.GetString("MsfDetails.StyleInfo")
        Me.MsfDetails.TabIndex = 6010
        Me.MsfDetails.Visible = False
        '
        'FrmSalesGP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.FrameView)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmSalesGP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SALES GP REPORT"
        Me.FrameView.ResumeLayout(False)
        Me.FrameView.PerformLayout()
        CType(Me.MsfSalesMan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.MsfDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
