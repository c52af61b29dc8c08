Partial Class FrmReOrderLevelJewellers
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmReOrderLevelJewellers))
        Me.ChkNewFormat = New System.Windows.Forms.CheckBox()
        Me.LstProduct = New System.Windows.Forms.ListView()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.LstTagType = New System.Windows.Forms.CheckedListBox()
        Me.ChkMinPcs = New System.Windows.Forms.CheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.DtpDueDate = New System.Windows.Forms.DateTimePicker()
        Me.TxtMaxAmt = New System.Windows.Forms.TextBox()
        Me.TxtSmith = New System.Windows.Forms.TextBox()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TxtMinAmt = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtMaxDWt = New System.Windows.Forms.TextBox()
        Me.TxtMaxDPcs = New System.Windows.Forms.TextBox()
        Me.TxtMinDWt = New System.Windows.Forms.TextBox()
        Me.TxtMinDpcs = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TxtMaxWt = New System.Windows.Forms.TextBox()
        Me.TxtMinWt = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cmdMain = New System.Windows.Forms.Button()
        Me.LstAdd = New System.Windows.Forms.ListView()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.CmdEdit = New System.Windows.Forms.Button()
        Me.TxtMaxPcs = New System.Windows.Forms.TextBox()
        Me.TxtToWt = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtFrWt = New System.Windows.Forms.TextBox()
        Me.FrameView = New System.Windows.Forms.TableLayoutPanel()
        Me.MsfReport = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.LstColour = New System.Windows.Forms.ListView()
        Me.LstStyle = New System.Windows.Forms.ListView()
        Me.LstDesigner = New System.Windows.Forms.ListView()
        Me.LstBrand = New System.Windows.Forms.ListView()
        Me.LstDesign = New System.Windows.Forms.ListView()
        Me.LstBranch = New System.Windows.Forms.ListView()
        Me.CmdAdd = New System.Windows.Forms.Button()
        Me.LstStockGroup = New System.Windows.Forms.ListView()
        Me.LstSize = New System.Windows.Forms.ListView()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.DtpTmpDate = New System.Windows.Forms.DateTimePicker()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LstProductGroup = New System.Windows.Forms.ListView()
        Me.LstSubProduct = New System.Windows.Forms.ListView()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.ChkDiamondCt = New System.Windows.Forms.CheckBox()
        Me.TxtRange = New System.Windows.Forms.TextBox()
        Me.TxtMinPcs = New System.Windows.Forms.TextBox()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdReport = New System.Windows.Forms.Button()
        Me.ChkStock = New System.Windows.Forms.CheckBox()
        Me.ChkMaxPcs = New System.Windows.Forms.CheckBox()
        Me.ChkOrder = New System.Windows.Forms.CheckBox()
        Me.ChkFilter = New System.Windows.Forms.CheckBox()
        Me.ChkSize = New System.Windows.Forms.CheckBox()
        Me.ChkRange = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.FrameDetails = New System.Windows.Forms.TableLayoutPanel()
        Me.MsfDetails = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Panel1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.FrameView.SuspendLayout()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.FrameDetails.SuspendLayout()
        CType(Me.MsfDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ChkNewFormat
        '
        Me.ChkNewFormat.AutoSize = True
        Me.ChkNewFormat.BackColor = System.Drawing.Color.Transparent
        Me.ChkNewFormat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChkNewFormat.ForeColor = System.Drawing.Color.Blue
        Me.ChkNewFormat.Location = New System.Drawing.Point(217, 47)
        Me.ChkNewFormat.Name = "ChkNewFormat"
        Me.ChkNewFormat.Size = New System.Drawing.Size(69, 16)
        Me.ChkNewFormat.TabIndex = 279
        Me.ChkNewFormat.Text = "NEW "
        Me.ChkNewFormat.UseVisualStyleBackColor = False
        '
        'LstProduct
        '
        Me.LstProduct.AllowColumnReorder = True
        Me.LstProduct.AllowDrop = True
        Me.LstProduct.AutoArrange = False
        Me.LstProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstProduct.BackgroundImageTiled = True
        Me.LstProduct.CheckBoxes = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.LstProduct, 2)
        Me.LstProduct.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstProduct.Font = New System.Drawing.Font("Lucida Console", 11.25!)
        Me.LstProduct.ForeColor = System.Drawing.Color.Blue
        Me.LstProduct.FullRowSelect = True
        Me.LstProduct.GridLines = True
        Me.LstProduct.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstProduct.LabelEdit = True
        Me.LstProduct.Location = New System.Drawing.Point(237, 21)
        Me.LstProduct.Name = "LstProduct"
        Me.LstProduct.Size = New System.Drawing.Size(257, 94)
        Me.LstProduct.TabIndex = 272
        Me.LstProduct.UseCompatibleStateImageBehavior = False
        Me.LstProduct.View = System.Windows.Forms.View.Details
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.TableLayoutPanel3.SetColumnSpan(Me.DtpToDate, 2)
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(217, 91)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(144, 22)
        Me.DtpToDate.TabIndex = 277
        '
        'LstTagType
        '
        Me.LstTagType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstTagType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstTagType.FormattingEnabled = True
        Me.LstTagType.Location = New System.Drawing.Point(323, 506)
        Me.LstTagType.Name = "LstTagType"
        Me.LstTagType.Size = New System.Drawing.Size(517, 21)
        Me.LstTagType.TabIndex = 324
        Me.LstTagType.Visible = False
        '
        'ChkMinPcs
        '
        Me.ChkMinPcs.AutoSize = True
        Me.ChkMinPcs.BackColor = System.Drawing.Color.Transparent
        Me.ChkMinPcs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChkMinPcs.ForeColor = System.Drawing.Color.Blue
        Me.ChkMinPcs.Location = New System.Drawing.Point(217, 3)
        Me.ChkMinPcs.Name = "ChkMinPcs"
        Me.ChkMinPcs.Size = New System.Drawing.Size(69, 16)
        Me.ChkMinPcs.TabIndex = 261
        Me.ChkMinPcs.Text = "MIN PCS"
        Me.ChkMinPcs.UseVisualStyleBackColor = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(301, 541)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(61, 17)
        Me.Label21.TabIndex = 325
        Me.Label21.Text = "Designer"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label21.Visible = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(301, 507)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(59, 17)
        Me.Label20.TabIndex = 323
        Me.Label20.Text = "TagType"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label20.Visible = False
        '
        'DtpDueDate
        '
        Me.DtpDueDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpDueDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpDueDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDueDate.Location = New System.Drawing.Point(734, 564)
        Me.DtpDueDate.Name = "DtpDueDate"
        Me.DtpDueDate.Size = New System.Drawing.Size(107, 21)
        Me.DtpDueDate.TabIndex = 322
        Me.DtpDueDate.Visible = False
        '
        'TxtMaxAmt
        '
        Me.TxtMaxAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMaxAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMaxAmt.Location = New System.Drawing.Point(506, 564)
        Me.TxtMaxAmt.Name = "TxtMaxAmt"
        Me.TxtMaxAmt.Size = New System.Drawing.Size(72, 20)
        Me.TxtMaxAmt.TabIndex = 316
        Me.TxtMaxAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMaxAmt.Visible = False
        '
        'TxtSmith
        '
        Me.TxtSmith.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSmith.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSmith.Location = New System.Drawing.Point(647, 564)
        Me.TxtSmith.Name = "TxtSmith"
        Me.TxtSmith.Size = New System.Drawing.Size(72, 20)
        Me.TxtSmith.TabIndex = 317
        Me.TxtSmith.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtSmith.Visible = False
        '
        'CmdExit
        '
        Me.CmdExit.AutoEllipsis = True
        Me.CmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.BackgroundImage = CType(resources.GetObject("CmdExit.BackgroundImage"), System.Drawing.Image)
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatAppearance.BorderSize = 0
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Location = New System.Drawing.Point(457, 47)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TableLayoutPanel3.SetRowSpan(Me.CmdExit, 2)
        Me.CmdExit.Size = New System.Drawing.Size(84, 38)
        Me.CmdExit.TabIndex = 19
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'CmdView
        '
        Me.CmdView.AutoEllipsis = True
        Me.CmdView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.BackgroundImage = CType(resources.GetObject("CmdView.BackgroundImage"), System.Drawing.Image)
        Me.CmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdView.FlatAppearance.BorderSize = 0
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Location = New System.Drawing.Point(367, 47)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TableLayoutPanel3.SetRowSpan(Me.CmdView, 2)
        Me.CmdView.Size = New System.Drawing.Size(84, 38)
        Me.CmdView.TabIndex = 19
        Me.CmdView.Text = "&VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LstTagType)
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.DtpDueDate)
        Me.Panel1.Controls.Add(Me.TxtSmith)
        Me.Panel1.Controls.Add(Me.TxtMaxAmt)
        Me.Panel1.Controls.Add(Me.TxtMinAmt)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.TxtMaxDWt)
        Me.Panel1.Controls.Add(Me.TxtMaxDPcs)
        Me.Panel1.Controls.Add(Me.TxtMinDWt)
        Me.Panel1.Controls.Add(Me.TxtMinDpcs)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.Label31)
        Me.Panel1.Controls.Add(Me.TxtMaxWt)
        Me.Panel1.Controls.Add(Me.TxtMinWt)
        Me.Panel1.Controls.Add(Me.Label33)
        Me.Panel1.Controls.Add(Me.Label34)
        Me.Panel1.Controls.Add(Me.Label36)
        Me.Panel1.Controls.Add(Me.GroupBox4)
        Me.Panel1.Controls.Add(Me.LstAdd)
        Me.Panel1.Controls.Add(Me.CmdDelete)
        Me.Panel1.Controls.Add(Me.CmdEdit)
        Me.Panel1.Location = New System.Drawing.Point(103, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(48, 29)
        Me.Panel1.TabIndex = 388
        Me.Panel1.Visible = False
        '
        'TxtMinAmt
        '
        Me.TxtMinAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMinAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMinAmt.Location = New System.Drawing.Point(376, 564)
        Me.TxtMinAmt.Name = "TxtMinAmt"
        Me.TxtMinAmt.Size = New System.Drawing.Size(72, 20)
        Me.TxtMinAmt.TabIndex = 315
        Me.TxtMinAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMinAmt.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(721, 566)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(66, 17)
        Me.Label16.TabIndex = 321
        Me.Label16.Text = "Due Date"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label16.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(581, 565)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(41, 17)
        Me.Label17.TabIndex = 320
        Me.Label17.Text = "Smith"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label17.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(449, 565)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(61, 17)
        Me.Label18.TabIndex = 319
        Me.Label18.Text = "MaxAmt"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label18.Visible = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(301, 565)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(57, 17)
        Me.Label19.TabIndex = 318
        Me.Label19.Text = "MinAmt"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label19.Visible = False
        '
        'TxtMaxDWt
        '
        Me.TxtMaxDWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMaxDWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMaxDWt.Location = New System.Drawing.Point(734, 529)
        Me.TxtMaxDWt.Name = "TxtMaxDWt"
        Me.TxtMaxDWt.Size = New System.Drawing.Size(107, 20)
        Me.TxtMaxDWt.TabIndex = 310
        Me.TxtMaxDWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMaxDWt.Visible = False
        '
        'TxtMaxDPcs
        '
        Me.TxtMaxDPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMaxDPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMaxDPcs.Location = New System.Drawing.Point(647, 529)
        Me.TxtMaxDPcs.Name = "TxtMaxDPcs"
        Me.TxtMaxDPcs.Size = New System.Drawing.Size(72, 20)
        Me.TxtMaxDPcs.TabIndex = 309
        Me.TxtMaxDPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMaxDPcs.Visible = False
        '
        'TxtMinDWt
        '
        Me.TxtMinDWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMinDWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMinDWt.Location = New System.Drawing.Point(506, 529)
        Me.TxtMinDWt.Name = "TxtMinDWt"
        Me.TxtMinDWt.Size = New System.Drawing.Size(72, 20)
        Me.TxtMinDWt.TabIndex = 308
        Me.TxtMinDWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMinDWt.Visible = False
        '
        'TxtMinDpcs
        '
        Me.TxtMinDpcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMinDpcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMinDpcs.Location = New System.Drawing.Point(376, 529)
        Me.TxtMinDpcs.Name = "TxtMinDpcs"
        Me.TxtMinDpcs.Size = New System.Drawing.Size(72, 20)
        Me.TxtMinDpcs.TabIndex = 307
        Me.TxtMinDpcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMinDpcs.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(723, 531)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(64, 17)
        Me.Label11.TabIndex = 314
        Me.Label11.Text = "MaxDWt"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label11.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(581, 529)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(68, 17)
        Me.Label14.TabIndex = 313
        Me.Label14.Text = "MaxDPcs"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label14.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(449, 529)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(57, 17)
        Me.Label15.TabIndex = 312
        Me.Label15.Text = "MinDwt"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label15.Visible = False
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Blue
        Me.Label31.Location = New System.Drawing.Point(301, 529)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(64, 17)
        Me.Label31.TabIndex = 311
        Me.Label31.Text = "MinDPcs"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label31.Visible = False
        '
        'TxtMaxWt
        '
        Me.TxtMaxWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMaxWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMaxWt.Location = New System.Drawing.Point(734, 494)
        Me.TxtMaxWt.Name = "TxtMaxWt"
        Me.TxtMaxWt.Size = New System.Drawing.Size(107, 20)
        Me.TxtMaxWt.TabIndex = 294
        Me.TxtMaxWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMaxWt.Visible = False
        '
        'TxtMinWt
        '
        Me.TxtMinWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMinWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMinWt.Location = New System.Drawing.Point(506, 494)
        Me.TxtMinWt.Name = "TxtMinWt"
        Me.TxtMinWt.Size = New System.Drawing.Size(72, 20)
        Me.TxtMinWt.TabIndex = 293
        Me.TxtMinWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMinWt.Visible = False
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Blue
        Me.Label33.Location = New System.Drawing.Point(723, 494)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(53, 17)
        Me.Label33.TabIndex = 303
        Me.Label33.Text = "MaxWt"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label33.Visible = False
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Blue
        Me.Label34.Location = New System.Drawing.Point(449, 494)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(49, 17)
        Me.Label34.TabIndex = 301
        Me.Label34.Text = "MinWt"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label34.Visible = False
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Blue
        Me.Label36.Location = New System.Drawing.Point(301, 529)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(32, 17)
        Me.Label36.TabIndex = 298
        Me.Label36.Text = "Size"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label36.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.GroupBox4.Controls.Add(Me.cmdMain)
        Me.GroupBox4.Location = New System.Drawing.Point(304, -19)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(590, 33)
        Me.GroupBox4.TabIndex = 292
        Me.GroupBox4.TabStop = False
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
        Me.cmdMain.Location = New System.Drawing.Point(109, 8)
        Me.cmdMain.Name = "cmdMain"
        Me.cmdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMain.Size = New System.Drawing.Size(0, 0)
        Me.cmdMain.TabIndex = 98
        Me.cmdMain.Text = "Main"
        Me.cmdMain.UseVisualStyleBackColor = False
        '
        'LstAdd
        '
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
        Me.LstAdd.Location = New System.Drawing.Point(251, 433)
        Me.LstAdd.MultiSelect = False
        Me.LstAdd.Name = "LstAdd"
        Me.LstAdd.Size = New System.Drawing.Size(588, 153)
        Me.LstAdd.TabIndex = 295
        Me.LstAdd.UseCompatibleStateImageBehavior = False
        Me.LstAdd.View = System.Windows.Forms.View.Details
        Me.LstAdd.Visible = False
        '
        'CmdDelete
        '
        Me.CmdDelete.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdDelete.AutoEllipsis = True
        Me.CmdDelete.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdDelete.BackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.BackgroundImage = CType(resources.GetObject("CmdDelete.BackgroundImage"), System.Drawing.Image)
        Me.CmdDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdDelete.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.ForeColor = System.Drawing.Color.Blue
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(784, 112)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdDelete.Size = New System.Drawing.Size(0, 0)
        Me.CmdDelete.TabIndex = 279
        Me.CmdDelete.Text = "&DELETE"
        Me.CmdDelete.UseVisualStyleBackColor = False
        Me.CmdDelete.Visible = False
        '
        'CmdEdit
        '
        Me.CmdEdit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdEdit.AutoEllipsis = True
        Me.CmdEdit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdEdit.BackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.BackgroundImage = CType(resources.GetObject("CmdEdit.BackgroundImage"), System.Drawing.Image)
        Me.CmdEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdEdit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdEdit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.ForeColor = System.Drawing.Color.Blue
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(643, 112)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEdit.Size = New System.Drawing.Size(0, 0)
        Me.CmdEdit.TabIndex = 277
        Me.CmdEdit.Text = "&EDIT"
        Me.CmdEdit.UseVisualStyleBackColor = False
        Me.CmdEdit.Visible = False
        '
        'TxtMaxPcs
        '
        Me.TxtMaxPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMaxPcs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtMaxPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TxtMaxPcs.Location = New System.Drawing.Point(103, 91)
        Me.TxtMaxPcs.Name = "TxtMaxPcs"
        Me.TxtMaxPcs.Size = New System.Drawing.Size(108, 23)
        Me.TxtMaxPcs.TabIndex = 19
        Me.TxtMaxPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtToWt
        '
        Me.TxtToWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtToWt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtToWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TxtToWt.Location = New System.Drawing.Point(103, 47)
        Me.TxtToWt.Name = "TxtToWt"
        Me.TxtToWt.Size = New System.Drawing.Size(108, 23)
        Me.TxtToWt.TabIndex = 19
        Me.TxtToWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(3, 88)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(94, 22)
        Me.Label7.TabIndex = 197
        Me.Label7.Text = "MAX PIECES"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(3, 66)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(94, 22)
        Me.Label5.TabIndex = 195
        Me.Label5.Text = "MIN PIECES"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label12.Font = New System.Drawing.Font("Times New Roman", 9.0!)
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(3, 44)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(94, 22)
        Me.Label12.TabIndex = 206
        Me.Label12.Text = "TO WEIGHT"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label22.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(3, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(94, 22)
        Me.Label22.TabIndex = 230
        Me.Label22.Text = "RANGE"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label13.Font = New System.Drawing.Font("Times New Roman", 9.0!)
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(3, 22)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(94, 22)
        Me.Label13.TabIndex = 205
        Me.Label13.Text = "FROM WEIGHT"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtFrWt
        '
        Me.TxtFrWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFrWt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtFrWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TxtFrWt.Location = New System.Drawing.Point(103, 25)
        Me.TxtFrWt.Name = "TxtFrWt"
        Me.TxtFrWt.Size = New System.Drawing.Size(108, 23)
        Me.TxtFrWt.TabIndex = 19
        Me.TxtFrWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FrameView
        '
        Me.FrameView.ColumnCount = 1
        Me.FrameView.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrameView.Controls.Add(Me.MsfReport, 0, 0)
        Me.FrameView.Location = New System.Drawing.Point(0, 0)
        Me.FrameView.Name = "FrameView"
        Me.FrameView.RowCount = 1
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameView.Size = New System.Drawing.Size(23, 63)
        Me.FrameView.TabIndex = 24
        Me.FrameView.Visible = False
        '
        'MsfReport
        '
        Me.MsfReport.AllowEditing = False
        Me.MsfReport.ColumnInfo = "10,0,0,0,0,120,Columns:"
        Me.MsfReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MsfReport.ExtendLastCol = True
        Me.MsfReport.Font = New System.Drawing.Font("Arial Unicode MS", 11.0!, System.Drawing.FontStyle.Bold)
        Me.MsfReport.ForeColor = System.Drawing.Color.Black
        Me.MsfReport.Location = New System.Drawing.Point(3, 3)
        Me.MsfReport.Name = "MsfReport"
        Me.MsfReport.Rows.DefaultSize = 24
        Me.MsfReport.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MsfReport.Size = New System.Drawing.Size(17, 57)
        Me.MsfReport.StyleInfo = resources.GetString("MsfReport.StyleInfo")
        Me.MsfReport.TabIndex = 259
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label24.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(3, 118)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(111, 18)
        Me.Label24.TabIndex = 274
        Me.Label24.Text = "SIZE"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LstColour
        '
        Me.LstColour.AllowColumnReorder = True
        Me.LstColour.AllowDrop = True
        Me.LstColour.AutoArrange = False
        Me.LstColour.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstColour.BackgroundImageTiled = True
        Me.LstColour.CheckBoxes = True
        Me.LstColour.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstColour.Font = New System.Drawing.Font("Lucida Console", 11.25!)
        Me.LstColour.ForeColor = System.Drawing.Color.Blue
        Me.LstColour.FullRowSelect = True
        Me.LstColour.GridLines = True
        Me.LstColour.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstColour.LabelEdit = True
        Me.LstColour.Location = New System.Drawing.Point(237, 257)
        Me.LstColour.Name = "LstColour"
        Me.TableLayoutPanel1.SetRowSpan(Me.LstColour, 2)
        Me.LstColour.Size = New System.Drawing.Size(157, 115)
        Me.LstColour.TabIndex = 241
        Me.LstColour.UseCompatibleStateImageBehavior = False
        Me.LstColour.View = System.Windows.Forms.View.Details
        '
        'LstStyle
        '
        Me.LstStyle.AllowColumnReorder = True
        Me.LstStyle.AllowDrop = True
        Me.LstStyle.AutoArrange = False
        Me.LstStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstStyle.BackgroundImageTiled = True
        Me.LstStyle.CheckBoxes = True
        Me.LstStyle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstStyle.Font = New System.Drawing.Font("Lucida Console", 11.25!)
        Me.LstStyle.ForeColor = System.Drawing.Color.Blue
        Me.LstStyle.FullRowSelect = True
        Me.LstStyle.GridLines = True
        Me.LstStyle.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstStyle.LabelEdit = True
        Me.LstStyle.Location = New System.Drawing.Point(120, 257)
        Me.LstStyle.Name = "LstStyle"
        Me.TableLayoutPanel1.SetRowSpan(Me.LstStyle, 2)
        Me.LstStyle.Size = New System.Drawing.Size(111, 115)
        Me.LstStyle.TabIndex = 239
        Me.LstStyle.UseCompatibleStateImageBehavior = False
        Me.LstStyle.View = System.Windows.Forms.View.Details
        '
        'LstDesigner
        '
        Me.LstDesigner.AllowColumnReorder = True
        Me.LstDesigner.AllowDrop = True
        Me.LstDesigner.AutoArrange = False
        Me.LstDesigner.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstDesigner.BackgroundImageTiled = True
        Me.LstDesigner.CheckBoxes = True
        Me.LstDesigner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstDesigner.Font = New System.Drawing.Font("Lucida Console", 11.25!)
        Me.LstDesigner.ForeColor = System.Drawing.Color.Blue
        Me.LstDesigner.FullRowSelect = True
        Me.LstDesigner.GridLines = True
        Me.LstDesigner.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstDesigner.LabelEdit = True
        Me.LstDesigner.Location = New System.Drawing.Point(500, 139)
        Me.LstDesigner.Name = "LstDesigner"
        Me.LstDesigner.Size = New System.Drawing.Size(444, 94)
        Me.LstDesigner.TabIndex = 19
        Me.LstDesigner.UseCompatibleStateImageBehavior = False
        Me.LstDesigner.View = System.Windows.Forms.View.Details
        '
        'LstBrand
        '
        Me.LstBrand.AllowColumnReorder = True
        Me.LstBrand.AllowDrop = True
        Me.LstBrand.AutoArrange = False
        Me.LstBrand.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstBrand.BackgroundImageTiled = True
        Me.LstBrand.CheckBoxes = True
        Me.LstBrand.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstBrand.Font = New System.Drawing.Font("Lucida Console", 11.25!)
        Me.LstBrand.ForeColor = System.Drawing.Color.Blue
        Me.LstBrand.FullRowSelect = True
        Me.LstBrand.GridLines = True
        Me.LstBrand.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstBrand.LabelEdit = True
        Me.LstBrand.Location = New System.Drawing.Point(120, 139)
        Me.LstBrand.Name = "LstBrand"
        Me.LstBrand.Size = New System.Drawing.Size(111, 94)
        Me.LstBrand.TabIndex = 235
        Me.LstBrand.UseCompatibleStateImageBehavior = False
        Me.LstBrand.View = System.Windows.Forms.View.Details
        '
        'LstDesign
        '
        Me.LstDesign.AllowColumnReorder = True
        Me.LstDesign.AllowDrop = True
        Me.LstDesign.AutoArrange = False
        Me.LstDesign.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstDesign.BackgroundImageTiled = True
        Me.LstDesign.CheckBoxes = True
        Me.LstDesign.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstDesign.Font = New System.Drawing.Font("Lucida Console", 11.25!)
        Me.LstDesign.ForeColor = System.Drawing.Color.Blue
        Me.LstDesign.FullRowSelect = True
        Me.LstDesign.GridLines = True
        Me.LstDesign.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstDesign.LabelEdit = True
        Me.LstDesign.Location = New System.Drawing.Point(3, 257)
        Me.LstDesign.Name = "LstDesign"
        Me.TableLayoutPanel1.SetRowSpan(Me.LstDesign, 2)
        Me.LstDesign.Size = New System.Drawing.Size(111, 115)
        Me.LstDesign.TabIndex = 266
        Me.LstDesign.UseCompatibleStateImageBehavior = False
        Me.LstDesign.View = System.Windows.Forms.View.Details
        '
        'LstBranch
        '
        Me.LstBranch.AllowColumnReorder = True
        Me.LstBranch.AllowDrop = True
        Me.LstBranch.AutoArrange = False
        Me.LstBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstBranch.BackgroundImageTiled = True
        Me.LstBranch.CheckBoxes = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.LstBranch, 2)
        Me.LstBranch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstBranch.Font = New System.Drawing.Font("Lucida Console", 11.25!)
        Me.LstBranch.ForeColor = System.Drawing.Color.Blue
        Me.LstBranch.FullRowSelect = True
        Me.LstBranch.GridLines = True
        Me.LstBranch.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstBranch.LabelEdit = True
        Me.LstBranch.Location = New System.Drawing.Point(237, 139)
        Me.LstBranch.Name = "LstBranch"
        Me.LstBranch.Size = New System.Drawing.Size(257, 94)
        Me.LstBranch.TabIndex = 19
        Me.LstBranch.UseCompatibleStateImageBehavior = False
        Me.LstBranch.View = System.Windows.Forms.View.Details
        '
        'CmdAdd
        '
        Me.CmdAdd.AutoEllipsis = True
        Me.CmdAdd.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdAdd.BackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.BackgroundImage = CType(resources.GetObject("CmdAdd.BackgroundImage"), System.Drawing.Image)
        Me.CmdAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdAdd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdAdd.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdAdd.FlatAppearance.BorderSize = 0
        Me.CmdAdd.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdAdd.ForeColor = System.Drawing.Color.Blue
        Me.CmdAdd.Location = New System.Drawing.Point(367, 3)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TableLayoutPanel3.SetRowSpan(Me.CmdAdd, 2)
        Me.CmdAdd.Size = New System.Drawing.Size(84, 38)
        Me.CmdAdd.TabIndex = 19
        Me.CmdAdd.Text = "&ADD"
        Me.CmdAdd.UseVisualStyleBackColor = False
        '
        'LstStockGroup
        '
        Me.LstStockGroup.AllowColumnReorder = True
        Me.LstStockGroup.AllowDrop = True
        Me.LstStockGroup.AutoArrange = False
        Me.LstStockGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstStockGroup.BackgroundImageTiled = True
        Me.LstStockGroup.CheckBoxes = True
        Me.LstStockGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstStockGroup.Font = New System.Drawing.Font("Lucida Console", 11.25!)
        Me.LstStockGroup.ForeColor = System.Drawing.Color.Blue
        Me.LstStockGroup.FullRowSelect = True
        Me.LstStockGroup.GridLines = True
        Me.LstStockGroup.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstStockGroup.LabelEdit = True
        Me.LstStockGroup.Location = New System.Drawing.Point(3, 21)
        Me.LstStockGroup.Name = "LstStockGroup"
        Me.LstStockGroup.Size = New System.Drawing.Size(111, 94)
        Me.LstStockGroup.TabIndex = 0
        Me.LstStockGroup.UseCompatibleStateImageBehavior = False
        Me.LstStockGroup.View = System.Windows.Forms.View.Details
        '
        'LstSize
        '
        Me.LstSize.AllowColumnReorder = True
        Me.LstSize.AllowDrop = True
        Me.LstSize.AutoArrange = False
        Me.LstSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstSize.BackgroundImageTiled = True
        Me.LstSize.CheckBoxes = True
        Me.LstSize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstSize.Font = New System.Drawing.Font("Lucida Console", 11.25!)
        Me.LstSize.ForeColor = System.Drawing.Color.Blue
        Me.LstSize.FullRowSelect = True
        Me.LstSize.GridLines = True
        Me.LstSize.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstSize.LabelEdit = True
        Me.LstSize.Location = New System.Drawing.Point(3, 139)
        Me.LstSize.Name = "LstSize"
        Me.LstSize.Size = New System.Drawing.Size(111, 94)
        Me.LstSize.TabIndex = 265
        Me.LstSize.UseCompatibleStateImageBehavior = False
        Me.LstSize.View = System.Windows.Forms.View.Details
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label29.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(3, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(111, 18)
        Me.Label29.TabIndex = 267
        Me.Label29.Text = "STOCK GROUP"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(120, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 18)
        Me.Label1.TabIndex = 268
        Me.Label1.Text = "PRODUCT GROUP"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label30, 2)
        Me.Label30.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label30.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Blue
        Me.Label30.Location = New System.Drawing.Point(237, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(257, 18)
        Me.Label30.TabIndex = 269
        Me.Label30.Text = "PRODUCT"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Msf, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 375)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 212.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(967, 147)
        Me.TableLayoutPanel2.TabIndex = 23
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.ColumnInfo = "10,0,0,0,0,110,Columns:"
        Me.Msf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Msf.ExtendLastCol = True
        Me.Msf.Font = New System.Drawing.Font("Arial Unicode MS", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Msf.ForeColor = System.Drawing.Color.Black
        Me.Msf.Location = New System.Drawing.Point(3, 3)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 22
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(961, 141)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 258
        '
        'DtpTmpDate
        '
        Me.DtpTmpDate.CalendarMonthBackground = System.Drawing.Color.LightCyan
        Me.DtpTmpDate.CalendarTitleForeColor = System.Drawing.Color.LightCyan
        Me.DtpTmpDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpTmpDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpTmpDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpTmpDate.Location = New System.Drawing.Point(3, 3)
        Me.DtpTmpDate.Name = "DtpTmpDate"
        Me.DtpTmpDate.Size = New System.Drawing.Size(94, 26)
        Me.DtpTmpDate.TabIndex = 387
        Me.DtpTmpDate.Visible = False
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel4.ColumnCount = 7
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 104.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.DtpTmpDate, 0, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 522)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(967, 35)
        Me.TableLayoutPanel4.TabIndex = 22
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 6
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 29.41177!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 29.41176!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 41.17647!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 450.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 19.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label24, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.LstColour, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.LstStyle, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.LstDesigner, 4, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.LstBranch, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.LstBrand, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.LstDesign, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.LstStockGroup, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LstSize, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label29, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label30, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LstProductGroup, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LstProduct, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LstSubProduct, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label25, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label23, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label26, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label27, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label28, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 3, 4)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 7
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 18.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 18.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 18.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 95.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(967, 375)
        Me.TableLayoutPanel1.TabIndex = 20
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(500, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(444, 18)
        Me.Label2.TabIndex = 270
        Me.Label2.Text = "SUBPRODUCT"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LstProductGroup
        '
        Me.LstProductGroup.AllowColumnReorder = True
        Me.LstProductGroup.AllowDrop = True
        Me.LstProductGroup.AutoArrange = False
        Me.LstProductGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstProductGroup.BackgroundImageTiled = True
        Me.LstProductGroup.CheckBoxes = True
        Me.LstProductGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstProductGroup.Font = New System.Drawing.Font("Lucida Console", 11.25!)
        Me.LstProductGroup.ForeColor = System.Drawing.Color.Blue
        Me.LstProductGroup.FullRowSelect = True
        Me.LstProductGroup.GridLines = True
        Me.LstProductGroup.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstProductGroup.LabelEdit = True
        Me.LstProductGroup.Location = New System.Drawing.Point(120, 21)
        Me.LstProductGroup.Name = "LstProductGroup"
        Me.LstProductGroup.Size = New System.Drawing.Size(111, 94)
        Me.LstProductGroup.TabIndex = 271
        Me.LstProductGroup.UseCompatibleStateImageBehavior = False
        Me.LstProductGroup.View = System.Windows.Forms.View.Details
        '
        'LstSubProduct
        '
        Me.LstSubProduct.AllowColumnReorder = True
        Me.LstSubProduct.AllowDrop = True
        Me.LstSubProduct.AutoArrange = False
        Me.LstSubProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstSubProduct.BackgroundImageTiled = True
        Me.LstSubProduct.CheckBoxes = True
        Me.LstSubProduct.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstSubProduct.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstSubProduct.ForeColor = System.Drawing.Color.Blue
        Me.LstSubProduct.FullRowSelect = True
        Me.LstSubProduct.GridLines = True
        Me.LstSubProduct.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstSubProduct.LabelEdit = True
        Me.LstSubProduct.Location = New System.Drawing.Point(500, 21)
        Me.LstSubProduct.Name = "LstSubProduct"
        Me.LstSubProduct.Size = New System.Drawing.Size(444, 94)
        Me.LstSubProduct.TabIndex = 273
        Me.LstSubProduct.UseCompatibleStateImageBehavior = False
        Me.LstSubProduct.View = System.Windows.Forms.View.Details
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label25.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(120, 118)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(111, 18)
        Me.Label25.TabIndex = 274
        Me.Label25.Text = "BRAND"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label3, 2)
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(237, 118)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(257, 18)
        Me.Label3.TabIndex = 275
        Me.Label3.Text = "BRANCH"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label23.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(500, 118)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(444, 18)
        Me.Label23.TabIndex = 276
        Me.Label23.Text = "DESIGNER"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label26.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(3, 236)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(111, 18)
        Me.Label26.TabIndex = 277
        Me.Label26.Text = "DESIGN"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label27.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(120, 236)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(111, 18)
        Me.Label27.TabIndex = 278
        Me.Label27.Text = "STYLE"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label28.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(237, 236)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(157, 18)
        Me.Label28.TabIndex = 279
        Me.Label28.Text = "COLOUR"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 6
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel3, 2)
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.ChkDiamondCt, 5, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.ChkNewFormat, 2, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.DtpToDate, 2, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.ChkMinPcs, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.CmdExit, 5, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.CmdView, 4, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.TxtMaxPcs, 1, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.TxtToWt, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label7, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.Label5, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label12, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label22, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label13, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.TxtFrWt, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.TxtRange, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.TxtMinPcs, 1, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.CmdSave, 5, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.CmdAdd, 4, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.CmdReport, 4, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.ChkStock, 2, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.ChkMaxPcs, 3, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.ChkOrder, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.ChkFilter, 3, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.ChkSize, 3, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.ChkRange, 3, 3)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(400, 239)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 6
        Me.TableLayoutPanel1.SetRowSpan(Me.TableLayoutPanel3, 3)
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(544, 133)
        Me.TableLayoutPanel3.TabIndex = 281
        '
        'ChkDiamondCt
        '
        Me.ChkDiamondCt.AutoSize = True
        Me.ChkDiamondCt.BackColor = System.Drawing.Color.Transparent
        Me.ChkDiamondCt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChkDiamondCt.ForeColor = System.Drawing.Color.Blue
        Me.ChkDiamondCt.Location = New System.Drawing.Point(457, 91)
        Me.ChkDiamondCt.Name = "ChkDiamondCt"
        Me.ChkDiamondCt.Size = New System.Drawing.Size(84, 16)
        Me.ChkDiamondCt.TabIndex = 280
        Me.ChkDiamondCt.Text = "DIA.CT"
        Me.ChkDiamondCt.UseVisualStyleBackColor = False
        '
        'TxtRange
        '
        Me.TxtRange.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRange.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtRange.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TxtRange.Location = New System.Drawing.Point(103, 3)
        Me.TxtRange.Name = "TxtRange"
        Me.TxtRange.Size = New System.Drawing.Size(108, 23)
        Me.TxtRange.TabIndex = 19
        Me.TxtRange.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMinPcs
        '
        Me.TxtMinPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMinPcs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxtMinPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.TxtMinPcs.Location = New System.Drawing.Point(103, 69)
        Me.TxtMinPcs.Name = "TxtMinPcs"
        Me.TxtMinPcs.Size = New System.Drawing.Size(108, 23)
        Me.TxtMinPcs.TabIndex = 19
        Me.TxtMinPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CmdSave
        '
        Me.CmdSave.AutoEllipsis = True
        Me.CmdSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdSave.BackColor = System.Drawing.Color.Transparent
        Me.CmdSave.BackgroundImage = CType(resources.GetObject("CmdSave.BackgroundImage"), System.Drawing.Image)
        Me.CmdSave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdSave.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdSave.FlatAppearance.BorderSize = 0
        Me.CmdSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CmdSave.ForeColor = System.Drawing.Color.Blue
        Me.CmdSave.Location = New System.Drawing.Point(457, 3)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TableLayoutPanel3.SetRowSpan(Me.CmdSave, 2)
        Me.CmdSave.Size = New System.Drawing.Size(84, 38)
        Me.CmdSave.TabIndex = 19
        Me.CmdSave.Text = "&SAVE"
        Me.CmdSave.UseVisualStyleBackColor = False
        '
        'CmdReport
        '
        Me.CmdReport.AutoEllipsis = True
        Me.CmdReport.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdReport.BackColor = System.Drawing.Color.Transparent
        Me.CmdReport.BackgroundImage = CType(resources.GetObject("CmdReport.BackgroundImage"), System.Drawing.Image)
        Me.CmdReport.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdReport.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdReport.FlatAppearance.BorderSize = 0
        Me.CmdReport.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CmdReport.ForeColor = System.Drawing.Color.Blue
        Me.CmdReport.Location = New System.Drawing.Point(367, 91)
        Me.CmdReport.Name = "CmdReport"
        Me.CmdReport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TableLayoutPanel3.SetRowSpan(Me.CmdReport, 2)
        Me.CmdReport.Size = New System.Drawing.Size(84, 39)
        Me.CmdReport.TabIndex = 278
        Me.CmdReport.Text = "&REPORT"
        Me.CmdReport.UseVisualStyleBackColor = False
        '
        'ChkStock
        '
        Me.ChkStock.AutoSize = True
        Me.ChkStock.BackColor = System.Drawing.Color.Transparent
        Me.ChkStock.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChkStock.ForeColor = System.Drawing.Color.Blue
        Me.ChkStock.Location = New System.Drawing.Point(217, 69)
        Me.ChkStock.Name = "ChkStock"
        Me.ChkStock.Size = New System.Drawing.Size(69, 16)
        Me.ChkStock.TabIndex = 270
        Me.ChkStock.Text = "STOCK"
        Me.ChkStock.UseVisualStyleBackColor = False
        '
        'ChkMaxPcs
        '
        Me.ChkMaxPcs.AutoSize = True
        Me.ChkMaxPcs.BackColor = System.Drawing.Color.Transparent
        Me.ChkMaxPcs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChkMaxPcs.ForeColor = System.Drawing.Color.Blue
        Me.ChkMaxPcs.Location = New System.Drawing.Point(292, 3)
        Me.ChkMaxPcs.Name = "ChkMaxPcs"
        Me.ChkMaxPcs.Size = New System.Drawing.Size(69, 16)
        Me.ChkMaxPcs.TabIndex = 271
        Me.ChkMaxPcs.Text = "MAX PCS"
        Me.ChkMaxPcs.UseVisualStyleBackColor = False
        '
        'ChkOrder
        '
        Me.ChkOrder.AutoSize = True
        Me.ChkOrder.BackColor = System.Drawing.Color.Transparent
        Me.ChkOrder.Checked = True
        Me.ChkOrder.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkOrder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChkOrder.ForeColor = System.Drawing.Color.Blue
        Me.ChkOrder.Location = New System.Drawing.Point(217, 25)
        Me.ChkOrder.Name = "ChkOrder"
        Me.ChkOrder.Size = New System.Drawing.Size(69, 16)
        Me.ChkOrder.TabIndex = 272
        Me.ChkOrder.Text = "ORDER"
        Me.ChkOrder.UseVisualStyleBackColor = False
        '
        'ChkFilter
        '
        Me.ChkFilter.AutoSize = True
        Me.ChkFilter.BackColor = System.Drawing.Color.Transparent
        Me.ChkFilter.Checked = True
        Me.ChkFilter.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChkFilter.ForeColor = System.Drawing.Color.Blue
        Me.ChkFilter.Location = New System.Drawing.Point(292, 25)
        Me.ChkFilter.Name = "ChkFilter"
        Me.ChkFilter.Size = New System.Drawing.Size(69, 16)
        Me.ChkFilter.TabIndex = 273
        Me.ChkFilter.Text = "FILTER"
        Me.ChkFilter.UseVisualStyleBackColor = False
        '
        'ChkSize
        '
        Me.ChkSize.AutoSize = True
        Me.ChkSize.BackColor = System.Drawing.Color.Transparent
        Me.ChkSize.Checked = True
        Me.ChkSize.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkSize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChkSize.ForeColor = System.Drawing.Color.Blue
        Me.ChkSize.Location = New System.Drawing.Point(292, 47)
        Me.ChkSize.Name = "ChkSize"
        Me.ChkSize.Size = New System.Drawing.Size(69, 16)
        Me.ChkSize.TabIndex = 275
        Me.ChkSize.Text = "SIZE"
        Me.ChkSize.UseVisualStyleBackColor = False
        '
        'ChkRange
        '
        Me.ChkRange.AutoSize = True
        Me.ChkRange.BackColor = System.Drawing.Color.Transparent
        Me.ChkRange.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChkRange.ForeColor = System.Drawing.Color.Blue
        Me.ChkRange.Location = New System.Drawing.Point(292, 69)
        Me.ChkRange.Name = "ChkRange"
        Me.ChkRange.Size = New System.Drawing.Size(69, 16)
        Me.ChkRange.TabIndex = 274
        Me.ChkRange.Text = "RANGE"
        Me.ChkRange.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(357, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "To Date"
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'FrameDetails
        '
        Me.FrameDetails.ColumnCount = 1
        Me.FrameDetails.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrameDetails.Controls.Add(Me.MsfDetails, 0, 0)
        Me.FrameDetails.Location = New System.Drawing.Point(611, 280)
        Me.FrameDetails.Name = "FrameDetails"
        Me.FrameDetails.RowCount = 1
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 63.0!))
        Me.FrameDetails.Size = New System.Drawing.Size(23, 63)
        Me.FrameDetails.TabIndex = 25
        Me.FrameDetails.Visible = False
        '
        'MsfDetails
        '
        Me.MsfDetails.AllowEditing = False
        Me.MsfDetails.ColumnInfo = "10,0,0,0,0,120,Columns:"
        Me.MsfDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MsfDetails.ExtendLastCol = True
        Me.MsfDetails.Font = New System.Drawing.Font("Arial Unicode MS", 11.0!, System.Drawing.FontStyle.Bold)
        Me.MsfDetails.ForeColor = System.Drawing.Color.Black
        Me.MsfDetails.Location = New System.Drawing.Point(3, 3)
        Me.MsfDetails.Name = "MsfDetails"
        Me.MsfDetails.Rows.DefaultSize = 24
        Me.MsfDetails.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MsfDetails.Size = New System.Drawing.Size(17, 57)
        Me.MsfDetails.StyleInfo = resources.GetString("MsfDetails.StyleInfo")
        Me.MsfDetails.TabIndex = 259
        '
        'FrmReOrderLevelJewellers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(967, 557)
        Me.Controls.Add(Me.FrameDetails)
        Me.Controls.Add(Me.FrameView)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.TableLayoutPanel4)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Label4)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmReOrderLevelJewellers"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "REORDER LEVEL"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.FrameView.ResumeLayout(False)
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.FrameDetails.ResumeLayout(False)
        CType(Me.MsfDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
