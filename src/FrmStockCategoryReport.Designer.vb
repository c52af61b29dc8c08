Partial Class FrmStockCategoryReport
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmStockCategoryReport))
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.FrameView = New System.Windows.Forms.Panel()
        Me.MsfDetail = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TxtPictPath = New System.Windows.Forms.TextBox()
        Me.cboMetal = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.CboCategory = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.RadioDealerApprovalWO = New System.Windows.Forms.RadioButton()
        Me.RadioDealerApprovalOnly = New System.Windows.Forms.RadioButton()
        Me.RadioDealerApprovalAll = New System.Windows.Forms.RadioButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.RadioWOWornOut = New System.Windows.Forms.RadioButton()
        Me.RadioWornOut = New System.Windows.Forms.RadioButton()
        Me.RadioAll = New System.Windows.Forms.RadioButton()
        Me.ChkNil = New System.Windows.Forms.CheckBox()
        Me.ChkAllWeight = New System.Windows.Forms.CheckBox()
        Me.CboWeight = New System.Windows.Forms.ComboBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.PictPrint = New System.Windows.Forms.PictureBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.RadioStockType = New System.Windows.Forms.RadioButton()
        Me.RadioSubProduct = New System.Windows.Forms.RadioButton()
        Me.RadioProduct = New System.Windows.Forms.RadioButton()
        Me.RadioCategory = New System.Windows.Forms.RadioButton()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.ChkEntryType = New System.Windows.Forms.CheckBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ChkBranch = New System.Windows.Forms.CheckBox()
        Me.FrameView.SuspendLayout()
        CType(Me.MsfDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.PictPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'FrameView
        '
        Me.FrameView.BackColor = System.Drawing.Color.Transparent
        Me.FrameView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.FrameView.Controls.Add(Me.MsfDetail)
        Me.FrameView.Controls.Add(Me.Msf)
        Me.FrameView.Controls.Add(Me.TxtPictPath)
        Me.FrameView.Location = New System.Drawing.Point(14, 73)
        Me.FrameView.Name = "FrameView"
        Me.FrameView.Size = New System.Drawing.Size(1229, 650)
        Me.FrameView.TabIndex = 251
        '
        'MsfDetail
        '
        Me.MsfDetail.AllowEditing = False
        Me.MsfDetail.BackColor = System.Drawing.Color.White
        Me.MsfDetail.ColumnInfo = "15,0,0,0,0,95,Columns:"
        Me.MsfDetail.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfDetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfDetail.Location = New System.Drawing.Point(2, 7)
        Me.MsfDetail.Name = "MsfDetail"
        Me.MsfDetail.Rows.DefaultSize = 19
        Me.MsfDetail.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MsfDetail.Size = New System.Drawing.Size(1225, 500)
        Me.MsfDetail.StyleInfo = resources.GetString("MsfDetail.StyleInfo")
        Me.MsfDetail.TabIndex = 312
        Me.MsfDetail.Visible = False
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.BackColor = System.Drawing.Color.White
        Me.Msf.ColumnInfo = "15,0,0,0,0,95,Columns:"
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(1, 7)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 19
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.Msf.Size = New System.Drawing.Size(1225, 500)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 311
        '
        'TxtPictPath
        '
        Me.TxtPictPath.Location = New System.Drawing.Point(436, 324)
        Me.TxtPictPath.Name = "TxtPictPath"
        Me.TxtPictPath.Size = New System.Drawing.Size(135, 20)
        Me.TxtPictPath.TabIndex = 283
        Me.TxtPictPath.Visible = False
        '
        'cboMetal
        '
        Me.cboMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboMetal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMetal.FormattingEnabled = True
        Me.cboMetal.Location = New System.Drawing.Point(335, 87)
        Me.cboMetal.Name = "cboMetal"
        Me.cboMetal.Size = New System.Drawing.Size(190, 23)
        Me.cboMetal.TabIndex = 255
        Me.cboMetal.Visible = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(283, 90)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(38, 15)
        Me.Label28.TabIndex = 256
        Me.Label28.Text = "Metal"
        Me.Label28.Visible = False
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
        Me.CmdView.Location = New System.Drawing.Point(895, 41)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(81, 28)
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
        Me.CmdExit.Location = New System.Drawing.Point(978, 41)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(81, 28)
        Me.CmdExit.TabIndex = 248
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(543, 42)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(157, 26)
        Me.DtpFrDate.TabIndex = 0
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(535, 90)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(55, 15)
        Me.Label17.TabIndex = 87
        Me.Label17.Text = "Category"
        Me.Label17.Visible = False
        '
        'CboCategory
        '
        Me.CboCategory.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCategory.FormattingEnabled = True
        Me.CboCategory.Location = New System.Drawing.Point(603, 87)
        Me.CboCategory.Name = "CboCategory"
        Me.CboCategory.Size = New System.Drawing.Size(420, 23)
        Me.CboCategory.TabIndex = 86
        Me.CboCategory.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.ChkAllWeight)
        Me.Panel1.Controls.Add(Me.CboWeight)
        Me.Panel1.Controls.Add(Me.PictPrint)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.FrameView)
        Me.Panel1.Controls.Add(Me.cboMetal)
        Me.Panel1.Controls.Add(Me.Label28)
        Me.Panel1.Controls.Add(Me.CmdView)
        Me.Panel1.Controls.Add(Me.CmdExit)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.CboCategory)
        Me.Panel1.Controls.Add(Me.DtpToDate)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.DtpFrDate)
        Me.Panel1.Controls.Add(Me.CboBranch)
        Me.Panel1.Controls.Add(Me.Label26)
        Me.Panel1.Controls.Add(Me.Label42)
        Me.Panel1.Controls.Add(Me.ChkEntryType)
        Me.Panel1.Controls.Add(Me.ChkBranch)
        Me.Panel1.Controls.Add(Me.Label46)
        Me.Panel1.Location = New System.Drawing.Point(1, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1248, 726)
        Me.Panel1.TabIndex = 29
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Controls.Add(Me.RadioDealerApprovalWO)
        Me.Panel4.Controls.Add(Me.RadioDealerApprovalOnly)
        Me.Panel4.Controls.Add(Me.RadioDealerApprovalAll)
        Me.Panel4.Location = New System.Drawing.Point(167, 6)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(330, 34)
        Me.Panel4.TabIndex = 287
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, -2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Dealer Purchase"
        '
        'RadioDealerApprovalWO
        '
        Me.RadioDealerApprovalWO.AutoSize = True
        Me.RadioDealerApprovalWO.ForeColor = System.Drawing.Color.Blue
        Me.RadioDealerApprovalWO.Location = New System.Drawing.Point(189, 13)
        Me.RadioDealerApprovalWO.Name = "RadioDealerApprovalWO"
        Me.RadioDealerApprovalWO.Size = New System.Drawing.Size(140, 17)
        Me.RadioDealerApprovalWO.TabIndex = 2
        Me.RadioDealerApprovalWO.Text = "WITH OUT APPROVAL"
        Me.RadioDealerApprovalWO.UseVisualStyleBackColor = True
        '
        'RadioDealerApprovalOnly
        '
        Me.RadioDealerApprovalOnly.AutoSize = True
        Me.RadioDealerApprovalOnly.ForeColor = System.Drawing.Color.Blue
        Me.RadioDealerApprovalOnly.Location = New System.Drawing.Point(63, 13)
        Me.RadioDealerApprovalOnly.Name = "RadioDealerApprovalOnly"
        Me.RadioDealerApprovalOnly.Size = New System.Drawing.Size(114, 17)
        Me.RadioDealerApprovalOnly.TabIndex = 1
        Me.RadioDealerApprovalOnly.Text = "APPROVAL ONLY"
        Me.RadioDealerApprovalOnly.UseVisualStyleBackColor = True
        '
        'RadioDealerApprovalAll
        '
        Me.RadioDealerApprovalAll.AutoSize = True
        Me.RadioDealerApprovalAll.Checked = True
        Me.RadioDealerApprovalAll.ForeColor = System.Drawing.Color.Blue
        Me.RadioDealerApprovalAll.Location = New System.Drawing.Point(7, 13)
        Me.RadioDealerApprovalAll.Name = "RadioDealerApprovalAll"
        Me.RadioDealerApprovalAll.Size = New System.Drawing.Size(44, 17)
        Me.RadioDealerApprovalAll.TabIndex = 0
        Me.RadioDealerApprovalAll.TabStop = True
        Me.RadioDealerApprovalAll.Text = "ALL"
        Me.RadioDealerApprovalAll.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.RadioWOWornOut)
        Me.Panel3.Controls.Add(Me.RadioWornOut)
        Me.Panel3.Controls.Add(Me.RadioAll)
        Me.Panel3.Controls.Add(Me.ChkNil)
        Me.Panel3.Location = New System.Drawing.Point(14, 5)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(153, 69)
        Me.Panel3.TabIndex = 286
        '
        'RadioWOWornOut
        '
        Me.RadioWOWornOut.AutoSize = True
        Me.RadioWOWornOut.ForeColor = System.Drawing.Color.Blue
        Me.RadioWOWornOut.Location = New System.Drawing.Point(7, 45)
        Me.RadioWOWornOut.Name = "RadioWOWornOut"
        Me.RadioWOWornOut.Size = New System.Drawing.Size(144, 17)
        Me.RadioWOWornOut.TabIndex = 2
        Me.RadioWOWornOut.Text = "WITH OUT WORN OUT"
        Me.RadioWOWornOut.UseVisualStyleBackColor = True
        '
        'RadioWornOut
        '
        Me.RadioWornOut.AutoSize = True
        Me.RadioWornOut.ForeColor = System.Drawing.Color.Blue
        Me.RadioWornOut.Location = New System.Drawing.Point(7, 23)
        Me.RadioWornOut.Name = "RadioWornOut"
        Me.RadioWornOut.Size = New System.Drawing.Size(118, 17)
        Me.RadioWornOut.TabIndex = 1
        Me.RadioWornOut.Text = "WORN OUT ONLY"
        Me.RadioWornOut.UseVisualStyleBackColor = True
        '
        'RadioAll
        '
        Me.RadioAll.AutoSize = True
        Me.RadioAll.Checked = True
        Me.RadioAll.ForeColor = System.Drawing.Color.Blue
        Me.RadioAll.Location = New System.Drawing.Point(7, 1)
        Me.RadioAll.Name = "RadioAll"
        Me.RadioAll.Size = New System.Drawing.Size(44, 17)
        Me.RadioAll.TabIndex = 0
        Me.RadioAll.TabStop = True
        Me.RadioAll.Text = "ALL"
        Me.RadioAll.UseVisualStyleBackColor = True
        '
        'ChkNil
        '
        Me.ChkNil.AutoSize = True
        Me.ChkNil.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ChkNil.ForeColor = System.Drawing.Color.Blue
        Me.ChkNil.Location = New System.Drawing.Point(68, -1)
        Me.ChkNil.Name = "ChkNil"
        Me.ChkNil.Size = New System.Drawing.Size(72, 20)
        Me.ChkNil.TabIndex = 287
        Me.ChkNil.Text = "With Nil"
        Me.ChkNil.UseVisualStyleBackColor = True
        '
        'ChkAllWeight
        '
        Me.ChkAllWeight.AutoSize = True
        Me.ChkAllWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ChkAllWeight.ForeColor = System.Drawing.Color.Blue
        Me.ChkAllWeight.Location = New System.Drawing.Point(776, 12)
        Me.ChkAllWeight.Name = "ChkAllWeight"
        Me.ChkAllWeight.Size = New System.Drawing.Size(99, 20)
        Me.ChkAllWeight.TabIndex = 284
        Me.ChkAllWeight.Text = "GRS && NET"
        Me.ChkAllWeight.UseVisualStyleBackColor = True
        '
        'CboWeight
        '
        Me.CboWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboWeight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboWeight.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboWeight.FormattingEnabled = True
        Me.CboWeight.Location = New System.Drawing.Point(943, 8)
        Me.CboWeight.Name = "CboWeight"
        Me.CboWeight.Size = New System.Drawing.Size(153, 28)
        Me.CboWeight.TabIndex = 282
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(877, 14)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(67, 16)
        Me.Label46.TabIndex = 283
        Me.Label46.Text = "BASE ON"
        '
        'PictPrint
        '
        Me.PictPrint.BackColor = System.Drawing.Color.Transparent
        Me.PictPrint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictPrint.Image = My.Resources.Resources.Print
        Me.PictPrint.Location = New System.Drawing.Point(1063, 40)
        Me.PictPrint.Name = "PictPrint"
        Me.PictPrint.Size = New System.Drawing.Size(33, 28)
        Me.PictPrint.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictPrint.TabIndex = 259
        Me.PictPrint.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.RadioStockType)
        Me.Panel2.Controls.Add(Me.RadioSubProduct)
        Me.Panel2.Controls.Add(Me.RadioProduct)
        Me.Panel2.Controls.Add(Me.RadioCategory)
        Me.Panel2.Location = New System.Drawing.Point(1099, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(148, 68)
        Me.Panel2.TabIndex = 257
        '
        'RadioStockType
        '
        Me.RadioStockType.AutoSize = True
        Me.RadioStockType.Checked = True
        Me.RadioStockType.Location = New System.Drawing.Point(4, 17)
        Me.RadioStockType.Name = "RadioStockType"
        Me.RadioStockType.Size = New System.Drawing.Size(107, 17)
        Me.RadioStockType.TabIndex = 3
        Me.RadioStockType.TabStop = True
        Me.RadioStockType.Text = "Stock Type Wise"
        Me.RadioStockType.UseVisualStyleBackColor = True
        '
        'RadioSubProduct
        '
        Me.RadioSubProduct.AutoSize = True
        Me.RadioSubProduct.Location = New System.Drawing.Point(4, 51)
        Me.RadioSubProduct.Name = "RadioSubProduct"
        Me.RadioSubProduct.Size = New System.Drawing.Size(108, 17)
        Me.RadioSubProduct.TabIndex = 2
        Me.RadioSubProduct.Text = "SubProduct Wise"
        Me.RadioSubProduct.UseVisualStyleBackColor = True
        '
        'RadioProduct
        '
        Me.RadioProduct.AutoSize = True
        Me.RadioProduct.Location = New System.Drawing.Point(4, 34)
        Me.RadioProduct.Name = "RadioProduct"
        Me.RadioProduct.Size = New System.Drawing.Size(89, 17)
        Me.RadioProduct.TabIndex = 1
        Me.RadioProduct.Text = "Product Wise"
        Me.RadioProduct.UseVisualStyleBackColor = True
        '
        'RadioCategory
        '
        Me.RadioCategory.AutoSize = True
        Me.RadioCategory.Location = New System.Drawing.Point(4, 0)
        Me.RadioCategory.Name = "RadioCategory"
        Me.RadioCategory.Size = New System.Drawing.Size(94, 17)
        Me.RadioCategory.TabIndex = 0
        Me.RadioCategory.Text = "Category Wise"
        Me.RadioCategory.UseVisualStyleBackColor = True
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(733, 42)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(157, 26)
        Me.DtpToDate.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(708, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(23, 15)
        Me.Label1.TabIndex = 258
        Me.Label1.Text = "TO"
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(227, 41)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(270, 28)
        Me.CboBranch.TabIndex = 45
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(171, 48)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(57, 15)
        Me.Label26.TabIndex = 49
        Me.Label26.Text = "BRANCH"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Blue
        Me.Label42.Location = New System.Drawing.Point(498, 48)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(43, 15)
        Me.Label42.TabIndex = 242
        Me.Label42.Text = "FROM"
        '
        'ChkEntryType
        '
        Me.ChkEntryType.AutoSize = True
        Me.ChkEntryType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ChkEntryType.ForeColor = System.Drawing.Color.Blue
        Me.ChkEntryType.Location = New System.Drawing.Point(498, 12)
        Me.ChkEntryType.Name = "ChkEntryType"
        Me.ChkEntryType.Size = New System.Drawing.Size(113, 20)
        Me.ChkEntryType.TabIndex = 288
        Me.ChkEntryType.Text = "ENTRY TYPE"
        Me.ChkEntryType.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'ChkBranch
        '
        Me.ChkBranch.AutoSize = True
        Me.ChkBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ChkBranch.ForeColor = System.Drawing.Color.Blue
        Me.ChkBranch.Location = New System.Drawing.Point(618, 12)
        Me.ChkBranch.Name = "ChkBranch"
        Me.ChkBranch.Size = New System.Drawing.Size(151, 20)
        Me.ChkBranch.TabIndex = 289
        Me.ChkBranch.Text = "BRANCH BREAKUP"
        Me.ChkBranch.UseVisualStyleBackColor = True
        '
        'FrmStockCategoryReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 622)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmStockCategoryReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "STOCK CATEGORY REPORT"
        Me.FrameView.ResumeLayout(False)
        Me.FrameView.PerformLayout()
        CType(Me.MsfDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.PictPrint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
