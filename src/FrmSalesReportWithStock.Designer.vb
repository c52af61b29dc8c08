Partial Class FrmSalesReportWithStock
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSalesReportWithStock))
        Me.DtpStock = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ChkWithNilSales = New System.Windows.Forms.CheckBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.CboColour = New System.Windows.Forms.ComboBox()
        Me.CboDesign = New System.Windows.Forms.ComboBox()
        Me.CboStyle = New System.Windows.Forms.ComboBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.ChkBranch = New System.Windows.Forms.CheckBox()
        Me.ChkDivision = New System.Windows.Forms.CheckBox()
        Me.CboDepartment = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CboSalesMan = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CboDivision = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CboBranch = New System.Windows.Forms.ListView()
        Me.cmdEmail = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.ChkWholeSales = New System.Windows.Forms.CheckBox()
        Me.ChkCollDetails = New System.Windows.Forms.CheckBox()
        Me.ChkInvoiceDetails = New System.Windows.Forms.CheckBox()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.cboMetal = New System.Windows.Forms.ComboBox()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.CboSize = New System.Windows.Forms.ComboBox()
        Me.CboSubProName = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.CboProName = New System.Windows.Forms.ComboBox()
        Me.CboTagType = New System.Windows.Forms.ComboBox()
        Me.CboPCounter = New System.Windows.Forms.ComboBox()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TXTEMAIL = New System.Windows.Forms.TextBox()
        Me.ChkSalesMan = New System.Windows.Forms.CheckBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ChkSelPurRate = New System.Windows.Forms.CheckBox()
        Me.ChkNilSales = New System.Windows.Forms.CheckBox()
        Me.ChkDate = New System.Windows.Forms.CheckBox()
        Me.SKTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LblHelp = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DtpStock
        '
        Me.DtpStock.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpStock.Checked = False
        Me.DtpStock.CustomFormat = "dd/MMM/yyyy"
        Me.DtpStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpStock.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpStock.Location = New System.Drawing.Point(933, 117)
        Me.DtpStock.Name = "DtpStock"
        Me.DtpStock.ShowCheckBox = True
        Me.DtpStock.Size = New System.Drawing.Size(119, 22)
        Me.DtpStock.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(856, 121)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 15)
        Me.Label2.TabIndex = 582
        Me.Label2.Text = "Stock Date"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.ChkWithNilSales)
        Me.Panel1.Controls.Add(Me.DtpStock)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label58)
        Me.Panel1.Controls.Add(Me.Label57)
        Me.Panel1.Controls.Add(Me.CboColour)
        Me.Panel1.Controls.Add(Me.CboDesign)
        Me.Panel1.Controls.Add(Me.CboStyle)
        Me.Panel1.Controls.Add(Me.Label59)
        Me.Panel1.Controls.Add(Me.ChkBranch)
        Me.Panel1.Controls.Add(Me.ChkDivision)
        Me.Panel1.Controls.Add(Me.CboDepartment)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.CboSalesMan)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.CboDivision)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.CboBranch)
        Me.Panel1.Controls.Add(Me.cmdEmail)
        Me.Panel1.Controls.Add(Me.CheckBox1)
        Me.Panel1.Controls.Add(Me.ChkWholeSales)
        Me.Panel1.Controls.Add(Me.ChkCollDetails)
        Me.Panel1.Controls.Add(Me.ChkInvoiceDetails)
        Me.Panel1.Controls.Add(Me.CmdView)
        Me.Panel1.Controls.Add(Me.CmdExit)
        Me.Panel1.Controls.Add(Me.cboMetal)
        Me.Panel1.Controls.Add(Me.DtpFrDate)
        Me.Panel1.Controls.Add(Me.Label45)
        Me.Panel1.Controls.Add(Me.CboSize)
        Me.Panel1.Controls.Add(Me.CboSubProName)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.CboProName)
        Me.Panel1.Controls.Add(Me.CboTagType)
        Me.Panel1.Controls.Add(Me.CboPCounter)
        Me.Panel1.Controls.Add(Me.DtpToDate)
        Me.Panel1.Controls.Add(Me.Label47)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label26)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.TXTEMAIL)
        Me.Panel1.Controls.Add(Me.ChkSalesMan)
        Me.Panel1.Controls.Add(Me.Label42)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.ChkSelPurRate)
        Me.Panel1.Controls.Add(Me.ChkNilSales)
        Me.Panel1.Controls.Add(Me.ChkDate)
        Me.Panel1.Location = New System.Drawing.Point(0, -1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1237, 214)
        Me.Panel1.TabIndex = 624
        '
        'ChkWithNilSales
        '
        Me.ChkWithNilSales.AutoSize = True
        Me.ChkWithNilSales.ForeColor = System.Drawing.Color.Blue
        Me.ChkWithNilSales.Location = New System.Drawing.Point(933, 153)
        Me.ChkWithNilSales.Name = "ChkWithNilSales"
        Me.ChkWithNilSales.Size = New System.Drawing.Size(112, 17)
        Me.ChkWithNilSales.TabIndex = 9
        Me.ChkWithNilSales.Text = "WITH NIL SALES"
        Me.ChkWithNilSales.UseVisualStyleBackColor = True
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Label58.ForeColor = System.Drawing.Color.Blue
        Me.Label58.Location = New System.Drawing.Point(71, 202)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(33, 15)
        Me.Label58.TabIndex = 580
        Me.Label58.Text = "Style"
        Me.Label58.Visible = False
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Label57.ForeColor = System.Drawing.Color.Blue
        Me.Label57.Location = New System.Drawing.Point(100, 196)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(46, 15)
        Me.Label57.TabIndex = 579
        Me.Label57.Text = "Design"
        Me.Label57.Visible = False
        '
        'CboColour
        '
        Me.CboColour.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboColour.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.CboColour.FormattingEnabled = True
        Me.CboColour.Location = New System.Drawing.Point(127, 225)
        Me.CboColour.Name = "CboColour"
        Me.CboColour.Size = New System.Drawing.Size(263, 23)
        Me.CboColour.TabIndex = 578
        Me.CboColour.Visible = False
        '
        'CboDesign
        '
        Me.CboDesign.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDesign.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.CboDesign.FormattingEnabled = True
        Me.CboDesign.Location = New System.Drawing.Point(328, 192)
        Me.CboDesign.Name = "CboDesign"
        Me.CboDesign.Size = New System.Drawing.Size(63, 23)
        Me.CboDesign.TabIndex = 576
        Me.CboDesign.Visible = False
        '
        'CboStyle
        '
        Me.CboStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.CboStyle.FormattingEnabled = True
        Me.CboStyle.Location = New System.Drawing.Point(128, 198)
        Me.CboStyle.Name = "CboStyle"
        Me.CboStyle.Size = New System.Drawing.Size(99, 23)
        Me.CboStyle.TabIndex = 577
        Me.CboStyle.Visible = False
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.Label59.ForeColor = System.Drawing.Color.Blue
        Me.Label59.Location = New System.Drawing.Point(71, 229)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(43, 15)
        Me.Label59.TabIndex = 581
        Me.Label59.Text = "Colour"
        Me.Label59.Visible = False
        '
        'ChkBranch
        '
        Me.ChkBranch.AutoSize = True
        Me.ChkBranch.ForeColor = System.Drawing.Color.Blue
        Me.ChkBranch.Location = New System.Drawing.Point(544, 153)
        Me.ChkBranch.Name = "ChkBranch"
        Me.ChkBranch.Size = New System.Drawing.Size(102, 17)
        Me.ChkBranch.TabIndex = 7
        Me.ChkBranch.Text = "BRANCH WISE"
        Me.ChkBranch.UseVisualStyleBackColor = True
        '
        'ChkDivision
        '
        Me.ChkDivision.AutoSize = True
        Me.ChkDivision.ForeColor = System.Drawing.Color.Blue
        Me.ChkDivision.Location = New System.Drawing.Point(142, 191)
        Me.ChkDivision.Name = "ChkDivision"
        Me.ChkDivision.Size = New System.Drawing.Size(73, 17)
        Me.ChkDivision.TabIndex = 11
        Me.ChkDivision.Text = "DIVISION"
        Me.ChkDivision.UseVisualStyleBackColor = True
        Me.ChkDivision.Visible = False
        '
        'CboDepartment
        '
        Me.CboDepartment.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDepartment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboDepartment.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboDepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDepartment.FormattingEnabled = True
        Me.CboDepartment.Location = New System.Drawing.Point(267, 191)
        Me.CboDepartment.Name = "CboDepartment"
        Me.CboDepartment.Size = New System.Drawing.Size(124, 23)
        Me.CboDepartment.TabIndex = 1
        Me.CboDepartment.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(39, 195)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 15)
        Me.Label7.TabIndex = 507
        Me.Label7.Text = "Department"
        Me.Label7.Visible = False
        '
        'CboSalesMan
        '
        Me.CboSalesMan.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSalesMan.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSalesMan.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboSalesMan.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSalesMan.FormattingEnabled = True
        Me.CboSalesMan.Location = New System.Drawing.Point(127, 252)
        Me.CboSalesMan.Name = "CboSalesMan"
        Me.CboSalesMan.Size = New System.Drawing.Size(263, 23)
        Me.CboSalesMan.TabIndex = 7
        Me.CboSalesMan.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(71, 256)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 15)
        Me.Label6.TabIndex = 505
        Me.Label6.Text = "Sal_Man"
        Me.Label6.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(-17, 196)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 15)
        Me.Label5.TabIndex = 503
        Me.Label5.Text = "Brand"
        Me.Label5.Visible = False
        '
        'CboDivision
        '
        Me.CboDivision.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDivision.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboDivision.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboDivision.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDivision.FormattingEnabled = True
        Me.CboDivision.Location = New System.Drawing.Point(97, 169)
        Me.CboDivision.Name = "CboDivision"
        Me.CboDivision.Size = New System.Drawing.Size(118, 23)
        Me.CboDivision.TabIndex = 2
        Me.CboDivision.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(14, 173)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 15)
        Me.Label1.TabIndex = 497
        Me.Label1.Text = "Division"
        Me.Label1.Visible = False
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
        Me.CboBranch.Location = New System.Drawing.Point(149, 4)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(307, 206)
        Me.CboBranch.TabIndex = 0
        Me.CboBranch.UseCompatibleStateImageBehavior = False
        Me.CboBranch.View = System.Windows.Forms.View.Details
        '
        'cmdEmail
        '
        Me.cmdEmail.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEmail.AutoEllipsis = True
        Me.cmdEmail.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdEmail.BackColor = System.Drawing.Color.Transparent
        Me.cmdEmail.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdEmail.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdEmail.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdEmail.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdEmail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEmail.ForeColor = System.Drawing.Color.Blue
        Me.cmdEmail.Image = CType(resources.GetObject("cmdEmail.Image"), System.Drawing.Image)
        Me.cmdEmail.Location = New System.Drawing.Point(910, 231)
        Me.cmdEmail.Name = "cmdEmail"
        Me.cmdEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEmail.Size = New System.Drawing.Size(320, 49)
        Me.cmdEmail.TabIndex = 279
        Me.cmdEmail.Text = "EMAIL"
        Me.cmdEmail.UseVisualStyleBackColor = False
        Me.cmdEmail.Visible = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.ForeColor = System.Drawing.Color.Blue
        Me.CheckBox1.Location = New System.Drawing.Point(774, 769)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(135, 17)
        Me.CheckBox1.TabIndex = 278
        Me.CheckBox1.Text = "CUSTOMER REPORT"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Visible = False
        '
        'ChkWholeSales
        '
        Me.ChkWholeSales.AutoSize = True
        Me.ChkWholeSales.ForeColor = System.Drawing.Color.Blue
        Me.ChkWholeSales.Location = New System.Drawing.Point(774, 658)
        Me.ChkWholeSales.Name = "ChkWholeSales"
        Me.ChkWholeSales.Size = New System.Drawing.Size(151, 17)
        Me.ChkWholeSales.TabIndex = 277
        Me.ChkWholeSales.Text = "WHOLE SALES DETAILS"
        Me.ChkWholeSales.UseVisualStyleBackColor = True
        Me.ChkWholeSales.Visible = False
        '
        'ChkCollDetails
        '
        Me.ChkCollDetails.AutoSize = True
        Me.ChkCollDetails.ForeColor = System.Drawing.Color.Blue
        Me.ChkCollDetails.Location = New System.Drawing.Point(774, 696)
        Me.ChkCollDetails.Name = "ChkCollDetails"
        Me.ChkCollDetails.Size = New System.Drawing.Size(141, 17)
        Me.ChkCollDetails.TabIndex = 276
        Me.ChkCollDetails.Text = "COLLECTION DETAILS"
        Me.ChkCollDetails.UseVisualStyleBackColor = True
        Me.ChkCollDetails.Visible = False
        '
        'ChkInvoiceDetails
        '
        Me.ChkInvoiceDetails.AutoSize = True
        Me.ChkInvoiceDetails.ForeColor = System.Drawing.Color.Blue
        Me.ChkInvoiceDetails.Location = New System.Drawing.Point(774, 730)
        Me.ChkInvoiceDetails.Name = "ChkInvoiceDetails"
        Me.ChkInvoiceDetails.Size = New System.Drawing.Size(117, 17)
        Me.ChkInvoiceDetails.TabIndex = 275
        Me.ChkInvoiceDetails.Text = "INVOICE DETAILS"
        Me.ChkInvoiceDetails.UseVisualStyleBackColor = True
        Me.ChkInvoiceDetails.Visible = False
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
        Me.CmdView.Location = New System.Drawing.Point(696, 184)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(97, 25)
        Me.CmdView.TabIndex = 10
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
        Me.CmdExit.Location = New System.Drawing.Point(796, 184)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(97, 25)
        Me.CmdExit.TabIndex = 11
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'cboMetal
        '
        Me.cboMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboMetal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMetal.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboMetal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMetal.FormattingEnabled = True
        Me.cboMetal.Location = New System.Drawing.Point(543, 6)
        Me.cboMetal.Name = "cboMetal"
        Me.cboMetal.Size = New System.Drawing.Size(508, 23)
        Me.cboMetal.TabIndex = 1
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(544, 117)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(119, 22)
        Me.DtpFrDate.TabIndex = 4
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.Blue
        Me.Label45.Location = New System.Drawing.Point(38, 202)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(31, 15)
        Me.Label45.TabIndex = 269
        Me.Label45.Text = "Size"
        Me.Label45.Visible = False
        '
        'CboSize
        '
        Me.CboSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSize.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSize.FormattingEnabled = True
        Me.CboSize.Location = New System.Drawing.Point(30, 193)
        Me.CboSize.Name = "CboSize"
        Me.CboSize.Size = New System.Drawing.Size(185, 23)
        Me.CboSize.TabIndex = 6
        Me.CboSize.Visible = False
        '
        'CboSubProName
        '
        Me.CboSubProName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSubProName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSubProName.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboSubProName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSubProName.FormattingEnabled = True
        Me.CboSubProName.Location = New System.Drawing.Point(544, 80)
        Me.CboSubProName.Name = "CboSubProName"
        Me.CboSubProName.Size = New System.Drawing.Size(508, 23)
        Me.CboSubProName.TabIndex = 3
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(462, 47)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(49, 15)
        Me.Label17.TabIndex = 267
        Me.Label17.Text = "Product"
        '
        'CboProName
        '
        Me.CboProName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboProName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboProName.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboProName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboProName.FormattingEnabled = True
        Me.CboProName.Location = New System.Drawing.Point(544, 43)
        Me.CboProName.Name = "CboProName"
        Me.CboProName.Size = New System.Drawing.Size(508, 23)
        Me.CboProName.TabIndex = 2
        '
        'CboTagType
        '
        Me.CboTagType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTagType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboTagType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboTagType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTagType.FormattingEnabled = True
        Me.CboTagType.Location = New System.Drawing.Point(212, 192)
        Me.CboTagType.Name = "CboTagType"
        Me.CboTagType.Size = New System.Drawing.Size(179, 23)
        Me.CboTagType.TabIndex = 5
        Me.CboTagType.Visible = False
        '
        'CboPCounter
        '
        Me.CboPCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboPCounter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboPCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPCounter.FormattingEnabled = True
        Me.CboPCounter.Location = New System.Drawing.Point(283, -22)
        Me.CboPCounter.Name = "CboPCounter"
        Me.CboPCounter.Size = New System.Drawing.Size(290, 23)
        Me.CboPCounter.TabIndex = 257
        Me.CboPCounter.Visible = False
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(729, 117)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(119, 22)
        Me.DtpToDate.TabIndex = 5
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.Blue
        Me.Label47.Location = New System.Drawing.Point(782, 216)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(21, 15)
        Me.Label47.TabIndex = 271
        Me.Label47.Text = "To"
        Me.Label47.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(461, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 15)
        Me.Label3.TabIndex = 272
        Me.Label3.Text = "Metal"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(201, -20)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(50, 15)
        Me.Label12.TabIndex = 265
        Me.Label12.Text = "Counter"
        Me.Label12.Visible = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(117, -35)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(46, 15)
        Me.Label26.TabIndex = 264
        Me.Label26.Text = "Branch"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(462, 84)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(74, 15)
        Me.Label20.TabIndex = 268
        Me.Label20.Text = "Sub Product"
        '
        'TXTEMAIL
        '
        Me.TXTEMAIL.Location = New System.Drawing.Point(467, -28)
        Me.TXTEMAIL.Name = "TXTEMAIL"
        Me.TXTEMAIL.Size = New System.Drawing.Size(75, 20)
        Me.TXTEMAIL.TabIndex = 494
        Me.TXTEMAIL.Visible = False
        '
        'ChkSalesMan
        '
        Me.ChkSalesMan.AutoSize = True
        Me.ChkSalesMan.ForeColor = System.Drawing.Color.Blue
        Me.ChkSalesMan.Location = New System.Drawing.Point(267, 191)
        Me.ChkSalesMan.Name = "ChkSalesMan"
        Me.ChkSalesMan.Size = New System.Drawing.Size(118, 17)
        Me.ChkSalesMan.TabIndex = 10
        Me.ChkSalesMan.Text = "SALES MAN WISE"
        Me.ChkSalesMan.UseVisualStyleBackColor = True
        Me.ChkSalesMan.Visible = False
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Blue
        Me.Label42.Location = New System.Drawing.Point(462, 121)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(65, 15)
        Me.Label42.TabIndex = 270
        Me.Label42.Text = "From Date"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(671, 121)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 15)
        Me.Label4.TabIndex = 584
        Me.Label4.Text = "To Date"
        '
        'ChkSelPurRate
        '
        Me.ChkSelPurRate.AutoSize = True
        Me.ChkSelPurRate.Checked = True
        Me.ChkSelPurRate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkSelPurRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ChkSelPurRate.ForeColor = System.Drawing.Color.Blue
        Me.ChkSelPurRate.Location = New System.Drawing.Point(298, 195)
        Me.ChkSelPurRate.Name = "ChkSelPurRate"
        Me.ChkSelPurRate.Size = New System.Drawing.Size(117, 17)
        Me.ChkSelPurRate.TabIndex = 586
        Me.ChkSelPurRate.Text = "PURCHASE RATE"
        Me.ChkSelPurRate.UseVisualStyleBackColor = True
        Me.ChkSelPurRate.Visible = False
        '
        'ChkNilSales
        '
        Me.ChkNilSales.AutoSize = True
        Me.ChkNilSales.ForeColor = System.Drawing.Color.Blue
        Me.ChkNilSales.Location = New System.Drawing.Point(729, 153)
        Me.ChkNilSales.Name = "ChkNilSales"
        Me.ChkNilSales.Size = New System.Drawing.Size(80, 17)
        Me.ChkNilSales.TabIndex = 8
        Me.ChkNilSales.Text = "NIL SALES"
        Me.ChkNilSales.UseVisualStyleBackColor = True
        '
        'ChkDate
        '
        Me.ChkDate.AutoSize = True
        Me.ChkDate.ForeColor = System.Drawing.Color.Blue
        Me.ChkDate.Location = New System.Drawing.Point(129, 187)
        Me.ChkDate.Name = "ChkDate"
        Me.ChkDate.Size = New System.Drawing.Size(86, 17)
        Me.ChkDate.TabIndex = 12
        Me.ChkDate.Text = "DATE WISE"
        Me.ChkDate.UseVisualStyleBackColor = True
        Me.ChkDate.Visible = False
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.BackColor = System.Drawing.Color.White
        Me.Msf.ColumnInfo = "15,0,0,0,0,105,Columns:"
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(0, 215)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 21
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(1237, 395)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 625
        '
        'LblHelp
        '
        Me.LblHelp.BackColor = System.Drawing.Color.Transparent
        Me.LblHelp.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHelp.ForeColor = System.Drawing.Color.Blue
        Me.LblHelp.Location = New System.Drawing.Point(-2, 657)
        Me.LblHelp.Name = "LblHelp"
        Me.LblHelp.Size = New System.Drawing.Size(1003, 23)
        Me.LblHelp.TabIndex = 626
        Me.LblHelp.Text = " "
        Me.LblHelp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrmSalesReportWithStock
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1234, 611)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.LblHelp)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmSalesReportWithStock"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SALES REPORT WITH STOCK"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
