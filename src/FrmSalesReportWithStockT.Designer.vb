Partial Class FrmSalesReportWithStockT
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSalesReportWithStockT))
        Me.Label1 = New System.Windows.Forms.Label
        Me.CmdExit = New System.Windows.Forms.Button
        Me.FrameHUID = New System.Windows.Forms.Panel
        Me.ChkInvoiceDetails = New System.Windows.Forms.CheckBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.DtpStock = New System.Windows.Forms.DateTimePicker
        Me.ChkDate = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.ChkDivision = New System.Windows.Forms.CheckBox
        Me.ChkSalesMan = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.CboSalesMan = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.CboSize = New System.Windows.Forms.ComboBox
        Me.CboPCounter = New System.Windows.Forms.ComboBox
        Me.CboColour = New System.Windows.Forms.ComboBox
        Me.CboDepartment = New System.Windows.Forms.ComboBox
        Me.CboDesign = New System.Windows.Forms.ComboBox
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.CboStyle = New System.Windows.Forms.ComboBox
        Me.CboDivision = New System.Windows.Forms.ComboBox
        Me.CboTagType = New System.Windows.Forms.ComboBox
        Me.ChkTotal = New System.Windows.Forms.CheckBox
        Me.ChkTax = New System.Windows.Forms.CheckBox
        Me.ChkAmount = New System.Windows.Forms.CheckBox
        Me.ChkQty = New System.Windows.Forms.CheckBox
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel
        Me.DtpTmpDate = New System.Windows.Forms.DateTimePicker
        Me.CmdView = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.RadioProductDealer = New System.Windows.Forms.RadioButton
        Me.RadioDealer = New System.Windows.Forms.RadioButton
        Me.RadioProduct = New System.Windows.Forms.RadioButton
        Me.ChkWithNilSales = New System.Windows.Forms.CheckBox
        Me.ChkNilSales = New System.Windows.Forms.CheckBox
        Me.ChkBranch = New System.Windows.Forms.CheckBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.CboCategory = New System.Windows.Forms.ComboBox
        Me.LstDealer = New System.Windows.Forms.ListView
        Me.LstSubProName = New System.Windows.Forms.ListView
        Me.LstProName = New System.Windows.Forms.ListView
        Me.Label29 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.LstMetal = New System.Windows.Forms.ListView
        Me.CboBranch = New System.Windows.Forms.ListView
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.MsfReport = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.ChkRange = New System.Windows.Forms.CheckBox
        Me.FrameHUID.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Navy
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label1, 8)
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1234, 35)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "SALES REPORT WITH STOCK"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmdExit
        '
        Me.CmdExit.AutoEllipsis = True
        Me.CmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TableLayoutPanel1.SetColumnSpan(Me.CmdExit, 2)
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(1128, 108)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TableLayoutPanel1.SetRowSpan(Me.CmdExit, 2)
        Me.CmdExit.Size = New System.Drawing.Size(109, 64)
        Me.CmdExit.TabIndex = 12
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'FrameHUID
        '
        Me.FrameHUID.BackColor = System.Drawing.Color.Transparent
        Me.FrameHUID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FrameHUID.Controls.Add(Me.ChkInvoiceDetails)
        Me.FrameHUID.Controls.Add(Me.Label17)
        Me.FrameHUID.Controls.Add(Me.Label4)
        Me.FrameHUID.Controls.Add(Me.DtpStock)
        Me.FrameHUID.Controls.Add(Me.ChkDate)
        Me.FrameHUID.Controls.Add(Me.Label5)
        Me.FrameHUID.Controls.Add(Me.ChkDivision)
        Me.FrameHUID.Controls.Add(Me.ChkSalesMan)
        Me.FrameHUID.Controls.Add(Me.Label2)
        Me.FrameHUID.Controls.Add(Me.Label51)
        Me.FrameHUID.Controls.Add(Me.CboSalesMan)
        Me.FrameHUID.Controls.Add(Me.Label3)
        Me.FrameHUID.Controls.Add(Me.Label46)
        Me.FrameHUID.Controls.Add(Me.DtpToDate)
        Me.FrameHUID.Controls.Add(Me.CboSize)
        Me.FrameHUID.Controls.Add(Me.CboPCounter)
        Me.FrameHUID.Controls.Add(Me.CboColour)
        Me.FrameHUID.Controls.Add(Me.CboDepartment)
        Me.FrameHUID.Controls.Add(Me.CboDesign)
        Me.FrameHUID.Controls.Add(Me.DtpFrDate)
        Me.FrameHUID.Controls.Add(Me.CboStyle)
        Me.FrameHUID.Controls.Add(Me.CboDivision)
        Me.FrameHUID.Controls.Add(Me.CboTagType)
        Me.FrameHUID.Controls.Add(Me.ChkTotal)
        Me.FrameHUID.Controls.Add(Me.ChkTax)
        Me.FrameHUID.Controls.Add(Me.ChkAmount)
        Me.FrameHUID.Controls.Add(Me.ChkQty)
        Me.FrameHUID.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrameHUID.Location = New System.Drawing.Point(843, 38)
        Me.FrameHUID.Name = "FrameHUID"
        Me.TableLayoutPanel1.SetRowSpan(Me.FrameHUID, 4)
        Me.FrameHUID.Size = New System.Drawing.Size(154, 134)
        Me.FrameHUID.TabIndex = 4
        '
        'ChkInvoiceDetails
        '
        Me.ChkInvoiceDetails.AutoSize = True
        Me.ChkInvoiceDetails.ForeColor = System.Drawing.Color.Blue
        Me.ChkInvoiceDetails.Location = New System.Drawing.Point(-12, 142)
        Me.ChkInvoiceDetails.Name = "ChkInvoiceDetails"
        Me.ChkInvoiceDetails.Size = New System.Drawing.Size(117, 17)
        Me.ChkInvoiceDetails.TabIndex = 591
        Me.ChkInvoiceDetails.Text = "INVOICE DETAILS"
        Me.ChkInvoiceDetails.UseVisualStyleBackColor = True
        Me.ChkInvoiceDetails.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(22, 149)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(49, 15)
        Me.Label17.TabIndex = 590
        Me.Label17.Text = "Product"
        Me.Label17.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(19, 117)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "To Date"
        Me.Label4.Visible = False
        '
        'DtpStock
        '
        Me.DtpStock.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpStock.Checked = False
        Me.DtpStock.CustomFormat = "dd/MMM/yyyy"
        Me.DtpStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.DtpStock.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpStock.Location = New System.Drawing.Point(-1, 103)
        Me.DtpStock.Name = "DtpStock"
        Me.DtpStock.ShowCheckBox = True
        Me.DtpStock.Size = New System.Drawing.Size(151, 26)
        Me.DtpStock.TabIndex = 7
        '
        'ChkDate
        '
        Me.ChkDate.AutoSize = True
        Me.ChkDate.ForeColor = System.Drawing.Color.Blue
        Me.ChkDate.Location = New System.Drawing.Point(3, 144)
        Me.ChkDate.Name = "ChkDate"
        Me.ChkDate.Size = New System.Drawing.Size(86, 17)
        Me.ChkDate.TabIndex = 589
        Me.ChkDate.Text = "DATE WISE"
        Me.ChkDate.UseVisualStyleBackColor = True
        Me.ChkDate.Visible = False
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(-1, 87)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(151, 15)
        Me.Label5.TabIndex = 584
        Me.Label5.Text = "STOCK DATE"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChkDivision
        '
        Me.ChkDivision.AutoSize = True
        Me.ChkDivision.ForeColor = System.Drawing.Color.Blue
        Me.ChkDivision.Location = New System.Drawing.Point(10, 142)
        Me.ChkDivision.Name = "ChkDivision"
        Me.ChkDivision.Size = New System.Drawing.Size(73, 17)
        Me.ChkDivision.TabIndex = 588
        Me.ChkDivision.Text = "DIVISION"
        Me.ChkDivision.UseVisualStyleBackColor = True
        Me.ChkDivision.Visible = False
        '
        'ChkSalesMan
        '
        Me.ChkSalesMan.AutoSize = True
        Me.ChkSalesMan.ForeColor = System.Drawing.Color.Blue
        Me.ChkSalesMan.Location = New System.Drawing.Point(-13, 137)
        Me.ChkSalesMan.Name = "ChkSalesMan"
        Me.ChkSalesMan.Size = New System.Drawing.Size(118, 17)
        Me.ChkSalesMan.TabIndex = 587
        Me.ChkSalesMan.Text = "SALES MAN WISE"
        Me.ChkSalesMan.UseVisualStyleBackColor = True
        Me.ChkSalesMan.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(8, 117)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 16)
        Me.Label2.TabIndex = 606
        Me.Label2.Text = "PRODUCT"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Visible = False
        '
        'Label51
        '
        Me.Label51.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Blue
        Me.Label51.Location = New System.Drawing.Point(-1, 3)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(151, 16)
        Me.Label51.TabIndex = 4
        Me.Label51.Text = "FROM DATE"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CboSalesMan
        '
        Me.CboSalesMan.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSalesMan.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSalesMan.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboSalesMan.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSalesMan.FormattingEnabled = True
        Me.CboSalesMan.Location = New System.Drawing.Point(-85, 140)
        Me.CboSalesMan.Name = "CboSalesMan"
        Me.CboSalesMan.Size = New System.Drawing.Size(263, 23)
        Me.CboSalesMan.TabIndex = 586
        Me.CboSalesMan.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(7, 120)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(106, 16)
        Me.Label3.TabIndex = 607
        Me.Label3.Text = "SUB PRODUCT"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label3.Visible = False
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(-1, 45)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(151, 16)
        Me.Label46.TabIndex = 293
        Me.Label46.Text = "TO DATE"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DtpToDate
        '
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(-1, 61)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(151, 26)
        Me.DtpToDate.TabIndex = 6
        '
        'CboSize
        '
        Me.CboSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSize.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSize.FormattingEnabled = True
        Me.CboSize.Location = New System.Drawing.Point(-46, 151)
        Me.CboSize.Name = "CboSize"
        Me.CboSize.Size = New System.Drawing.Size(185, 23)
        Me.CboSize.TabIndex = 585
        Me.CboSize.Visible = False
        '
        'CboPCounter
        '
        Me.CboPCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboPCounter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboPCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPCounter.FormattingEnabled = True
        Me.CboPCounter.Location = New System.Drawing.Point(-99, 138)
        Me.CboPCounter.Name = "CboPCounter"
        Me.CboPCounter.Size = New System.Drawing.Size(290, 23)
        Me.CboPCounter.TabIndex = 584
        Me.CboPCounter.Visible = False
        '
        'CboColour
        '
        Me.CboColour.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboColour.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.CboColour.FormattingEnabled = True
        Me.CboColour.Location = New System.Drawing.Point(-85, 154)
        Me.CboColour.Name = "CboColour"
        Me.CboColour.Size = New System.Drawing.Size(263, 23)
        Me.CboColour.TabIndex = 583
        Me.CboColour.Visible = False
        '
        'CboDepartment
        '
        Me.CboDepartment.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDepartment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboDepartment.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboDepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDepartment.FormattingEnabled = True
        Me.CboDepartment.Location = New System.Drawing.Point(-16, 132)
        Me.CboDepartment.Name = "CboDepartment"
        Me.CboDepartment.Size = New System.Drawing.Size(124, 23)
        Me.CboDepartment.TabIndex = 582
        Me.CboDepartment.Visible = False
        '
        'CboDesign
        '
        Me.CboDesign.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDesign.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.CboDesign.FormattingEnabled = True
        Me.CboDesign.Location = New System.Drawing.Point(130, 153)
        Me.CboDesign.Name = "CboDesign"
        Me.CboDesign.Size = New System.Drawing.Size(63, 23)
        Me.CboDesign.TabIndex = 580
        Me.CboDesign.Visible = False
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(-1, 19)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(151, 26)
        Me.DtpFrDate.TabIndex = 5
        '
        'CboStyle
        '
        Me.CboStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.CboStyle.FormattingEnabled = True
        Me.CboStyle.Location = New System.Drawing.Point(-70, 159)
        Me.CboStyle.Name = "CboStyle"
        Me.CboStyle.Size = New System.Drawing.Size(99, 23)
        Me.CboStyle.TabIndex = 581
        Me.CboStyle.Visible = False
        '
        'CboDivision
        '
        Me.CboDivision.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboDivision.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboDivision.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboDivision.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboDivision.FormattingEnabled = True
        Me.CboDivision.Location = New System.Drawing.Point(-101, 141)
        Me.CboDivision.Name = "CboDivision"
        Me.CboDivision.Size = New System.Drawing.Size(118, 23)
        Me.CboDivision.TabIndex = 578
        Me.CboDivision.Visible = False
        '
        'CboTagType
        '
        Me.CboTagType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTagType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboTagType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboTagType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTagType.FormattingEnabled = True
        Me.CboTagType.Location = New System.Drawing.Point(14, 153)
        Me.CboTagType.Name = "CboTagType"
        Me.CboTagType.Size = New System.Drawing.Size(179, 23)
        Me.CboTagType.TabIndex = 579
        Me.CboTagType.Visible = False
        '
        'ChkTotal
        '
        Me.ChkTotal.AutoSize = True
        Me.ChkTotal.Checked = True
        Me.ChkTotal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkTotal.ForeColor = System.Drawing.Color.Blue
        Me.ChkTotal.Location = New System.Drawing.Point(18, 122)
        Me.ChkTotal.Name = "ChkTotal"
        Me.ChkTotal.Size = New System.Drawing.Size(61, 17)
        Me.ChkTotal.TabIndex = 9
        Me.ChkTotal.Text = "TOTAL"
        Me.ChkTotal.UseVisualStyleBackColor = True
        Me.ChkTotal.Visible = False
        '
        'ChkTax
        '
        Me.ChkTax.AutoSize = True
        Me.ChkTax.Checked = True
        Me.ChkTax.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkTax.ForeColor = System.Drawing.Color.Blue
        Me.ChkTax.Location = New System.Drawing.Point(18, 121)
        Me.ChkTax.Name = "ChkTax"
        Me.ChkTax.Size = New System.Drawing.Size(47, 17)
        Me.ChkTax.TabIndex = 8
        Me.ChkTax.Text = "TAX"
        Me.ChkTax.UseVisualStyleBackColor = True
        Me.ChkTax.Visible = False
        '
        'ChkAmount
        '
        Me.ChkAmount.AutoSize = True
        Me.ChkAmount.Checked = True
        Me.ChkAmount.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkAmount.ForeColor = System.Drawing.Color.Blue
        Me.ChkAmount.Location = New System.Drawing.Point(18, 121)
        Me.ChkAmount.Name = "ChkAmount"
        Me.ChkAmount.Size = New System.Drawing.Size(73, 17)
        Me.ChkAmount.TabIndex = 7
        Me.ChkAmount.Text = "AMOUNT"
        Me.ChkAmount.UseVisualStyleBackColor = True
        Me.ChkAmount.Visible = False
        '
        'ChkQty
        '
        Me.ChkQty.AutoSize = True
        Me.ChkQty.Checked = True
        Me.ChkQty.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkQty.ForeColor = System.Drawing.Color.Blue
        Me.ChkQty.Location = New System.Drawing.Point(18, 121)
        Me.ChkQty.Name = "ChkQty"
        Me.ChkQty.Size = New System.Drawing.Size(48, 17)
        Me.ChkQty.TabIndex = 6
        Me.ChkQty.Text = "QTY"
        Me.ChkQty.UseVisualStyleBackColor = True
        Me.ChkQty.Visible = False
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
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 103.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.DtpTmpDate, 0, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 582)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(1240, 35)
        Me.TableLayoutPanel4.TabIndex = 21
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
        'CmdView
        '
        Me.CmdView.AutoEllipsis = True
        Me.CmdView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TableLayoutPanel1.SetColumnSpan(Me.CmdView, 2)
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Image = CType(resources.GetObject("CmdView.Image"), System.Drawing.Image)
        Me.CmdView.Location = New System.Drawing.Point(1128, 38)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TableLayoutPanel1.SetRowSpan(Me.CmdView, 2)
        Me.CmdView.Size = New System.Drawing.Size(109, 64)
        Me.CmdView.TabIndex = 11
        Me.CmdView.Text = "&View"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.ChkRange)
        Me.Panel1.Controls.Add(Me.ChkWithNilSales)
        Me.Panel1.Controls.Add(Me.ChkNilSales)
        Me.Panel1.Controls.Add(Me.ChkBranch)
        Me.Panel1.Controls.Add(Me.Label29)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(1003, 38)
        Me.Panel1.Name = "Panel1"
        Me.TableLayoutPanel1.SetRowSpan(Me.Panel1, 4)
        Me.Panel1.Size = New System.Drawing.Size(119, 134)
        Me.Panel1.TabIndex = 605
        '
        'RadioProductDealer
        '
        Me.RadioProductDealer.AutoSize = True
        Me.RadioProductDealer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadioProductDealer.ForeColor = System.Drawing.Color.Blue
        Me.RadioProductDealer.Location = New System.Drawing.Point(843, 178)
        Me.RadioProductDealer.Name = "RadioProductDealer"
        Me.RadioProductDealer.Size = New System.Drawing.Size(154, 29)
        Me.RadioProductDealer.TabIndex = 13
        Me.RadioProductDealer.Text = "PRODUCT DEALER"
        Me.RadioProductDealer.UseVisualStyleBackColor = True
        '
        'RadioDealer
        '
        Me.RadioDealer.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.RadioDealer, 2)
        Me.RadioDealer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadioDealer.ForeColor = System.Drawing.Color.Blue
        Me.RadioDealer.Location = New System.Drawing.Point(1128, 178)
        Me.RadioDealer.Name = "RadioDealer"
        Me.RadioDealer.Size = New System.Drawing.Size(109, 29)
        Me.RadioDealer.TabIndex = 12
        Me.RadioDealer.Text = "DEALER WISE"
        Me.RadioDealer.UseVisualStyleBackColor = True
        '
        'RadioProduct
        '
        Me.RadioProduct.AutoSize = True
        Me.RadioProduct.Checked = True
        Me.RadioProduct.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadioProduct.ForeColor = System.Drawing.Color.Blue
        Me.RadioProduct.Location = New System.Drawing.Point(1003, 178)
        Me.RadioProduct.Name = "RadioProduct"
        Me.RadioProduct.Size = New System.Drawing.Size(119, 29)
        Me.RadioProduct.TabIndex = 11
        Me.RadioProduct.TabStop = True
        Me.RadioProduct.Text = "PRODUCT WISE"
        Me.RadioProduct.UseVisualStyleBackColor = True
        '
        'ChkWithNilSales
        '
        Me.ChkWithNilSales.AutoSize = True
        Me.ChkWithNilSales.ForeColor = System.Drawing.Color.Blue
        Me.ChkWithNilSales.Location = New System.Drawing.Point(3, 73)
        Me.ChkWithNilSales.Name = "ChkWithNilSales"
        Me.ChkWithNilSales.Size = New System.Drawing.Size(112, 17)
        Me.ChkWithNilSales.TabIndex = 10
        Me.ChkWithNilSales.Text = "WITH NIL SALES"
        Me.ChkWithNilSales.UseVisualStyleBackColor = True
        '
        'ChkNilSales
        '
        Me.ChkNilSales.AutoSize = True
        Me.ChkNilSales.ForeColor = System.Drawing.Color.Blue
        Me.ChkNilSales.Location = New System.Drawing.Point(3, 42)
        Me.ChkNilSales.Name = "ChkNilSales"
        Me.ChkNilSales.Size = New System.Drawing.Size(80, 17)
        Me.ChkNilSales.TabIndex = 9
        Me.ChkNilSales.Text = "NIL SALES"
        Me.ChkNilSales.UseVisualStyleBackColor = True
        '
        'ChkBranch
        '
        Me.ChkBranch.AutoSize = True
        Me.ChkBranch.Checked = True
        Me.ChkBranch.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkBranch.ForeColor = System.Drawing.Color.Blue
        Me.ChkBranch.Location = New System.Drawing.Point(3, 11)
        Me.ChkBranch.Name = "ChkBranch"
        Me.ChkBranch.Size = New System.Drawing.Size(102, 17)
        Me.ChkBranch.TabIndex = 8
        Me.ChkBranch.Text = "BRANCH WISE"
        Me.ChkBranch.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 8
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 160.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 125.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.CboCategory, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.RadioProduct, 5, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.RadioDealer, 6, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.RadioProductDealer, 4, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.LstDealer, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.LstSubProName, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LstProName, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 5, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FrameHUID, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.CmdExit, 6, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.CmdView, 6, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 7
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1240, 209)
        Me.TableLayoutPanel1.TabIndex = 19
        '
        'CboCategory
        '
        Me.CboCategory.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCategory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CboCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.CboCategory.FormattingEnabled = True
        Me.CboCategory.Location = New System.Drawing.Point(203, 38)
        Me.CboCategory.Name = "CboCategory"
        Me.CboCategory.Size = New System.Drawing.Size(186, 28)
        Me.CboCategory.TabIndex = 607
        '
        'LstDealer
        '
        Me.LstDealer.AllowColumnReorder = True
        Me.LstDealer.AllowDrop = True
        Me.LstDealer.AutoArrange = False
        Me.LstDealer.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstDealer.BackgroundImageTiled = True
        Me.LstDealer.CheckBoxes = True
        Me.LstDealer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstDealer.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstDealer.ForeColor = System.Drawing.Color.Blue
        Me.LstDealer.FullRowSelect = True
        Me.LstDealer.GridLines = True
        Me.LstDealer.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstDealer.LabelEdit = True
        Me.LstDealer.Location = New System.Drawing.Point(203, 73)
        Me.LstDealer.Name = "LstDealer"
        Me.TableLayoutPanel1.SetRowSpan(Me.LstDealer, 4)
        Me.LstDealer.Size = New System.Drawing.Size(186, 134)
        Me.LstDealer.TabIndex = 606
        Me.LstDealer.UseCompatibleStateImageBehavior = False
        Me.LstDealer.View = System.Windows.Forms.View.Details
        '
        'LstSubProName
        '
        Me.LstSubProName.AllowColumnReorder = True
        Me.LstSubProName.AllowDrop = True
        Me.LstSubProName.AutoArrange = False
        Me.LstSubProName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstSubProName.BackgroundImageTiled = True
        Me.LstSubProName.CheckBoxes = True
        Me.LstSubProName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstSubProName.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstSubProName.ForeColor = System.Drawing.Color.Blue
        Me.LstSubProName.FullRowSelect = True
        Me.LstSubProName.GridLines = True
        Me.LstSubProName.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstSubProName.LabelEdit = True
        Me.LstSubProName.Location = New System.Drawing.Point(619, 38)
        Me.LstSubProName.Name = "LstSubProName"
        Me.TableLayoutPanel1.SetRowSpan(Me.LstSubProName, 5)
        Me.LstSubProName.Size = New System.Drawing.Size(218, 169)
        Me.LstSubProName.TabIndex = 3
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
        Me.LstProName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LstProName.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstProName.ForeColor = System.Drawing.Color.Blue
        Me.LstProName.FullRowSelect = True
        Me.LstProName.GridLines = True
        Me.LstProName.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstProName.LabelEdit = True
        Me.LstProName.Location = New System.Drawing.Point(395, 38)
        Me.LstProName.Name = "LstProName"
        Me.TableLayoutPanel1.SetRowSpan(Me.LstProName, 5)
        Me.LstProName.Size = New System.Drawing.Size(218, 169)
        Me.LstProName.TabIndex = 2
        Me.LstProName.UseCompatibleStateImageBehavior = False
        Me.LstProName.View = System.Windows.Forms.View.Details
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(32, 94)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(80, 24)
        Me.Label29.TabIndex = 604
        Me.Label29.Text = "To Date"
        Me.Label29.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.LstMetal)
        Me.Panel2.Controls.Add(Me.CboBranch)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 38)
        Me.Panel2.Name = "Panel2"
        Me.TableLayoutPanel1.SetRowSpan(Me.Panel2, 5)
        Me.Panel2.Size = New System.Drawing.Size(194, 169)
        Me.Panel2.TabIndex = 0
        '
        'LstMetal
        '
        Me.LstMetal.AllowColumnReorder = True
        Me.LstMetal.AllowDrop = True
        Me.LstMetal.AutoArrange = False
        Me.LstMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstMetal.BackgroundImageTiled = True
        Me.LstMetal.CheckBoxes = True
        Me.LstMetal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LstMetal.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstMetal.ForeColor = System.Drawing.Color.Blue
        Me.LstMetal.FullRowSelect = True
        Me.LstMetal.GridLines = True
        Me.LstMetal.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstMetal.LabelEdit = True
        Me.LstMetal.Location = New System.Drawing.Point(0, 83)
        Me.LstMetal.Name = "LstMetal"
        Me.LstMetal.Size = New System.Drawing.Size(194, 86)
        Me.LstMetal.TabIndex = 1
        Me.LstMetal.UseCompatibleStateImageBehavior = False
        Me.LstMetal.View = System.Windows.Forms.View.Details
        '
        'CboBranch
        '
        Me.CboBranch.AllowColumnReorder = True
        Me.CboBranch.AllowDrop = True
        Me.CboBranch.AutoArrange = False
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.BackgroundImageTiled = True
        Me.CboBranch.CheckBoxes = True
        Me.CboBranch.Dock = System.Windows.Forms.DockStyle.Top
        Me.CboBranch.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.ForeColor = System.Drawing.Color.Blue
        Me.CboBranch.FullRowSelect = True
        Me.CboBranch.GridLines = True
        Me.CboBranch.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboBranch.LabelEdit = True
        Me.CboBranch.Location = New System.Drawing.Point(0, 0)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(194, 77)
        Me.CboBranch.TabIndex = 0
        Me.CboBranch.UseCompatibleStateImageBehavior = False
        Me.CboBranch.View = System.Windows.Forms.View.Details
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.MsfReport, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 209)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 555.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1240, 373)
        Me.TableLayoutPanel2.TabIndex = 22
        '
        'MsfReport
        '
        Me.MsfReport.AllowEditing = False
        Me.MsfReport.BackColor = System.Drawing.Color.White
        Me.MsfReport.ColumnInfo = "15,0,0,0,0,105,Columns:"
        Me.MsfReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MsfReport.ExtendLastCol = True
        Me.MsfReport.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfReport.Location = New System.Drawing.Point(3, 3)
        Me.MsfReport.Name = "MsfReport"
        Me.MsfReport.Rows.DefaultSize = 21
        Me.MsfReport.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfReport.Size = New System.Drawing.Size(1234, 367)
        Me.MsfReport.StyleInfo = resources.GetString("MsfReport.StyleInfo")
        Me.MsfReport.TabIndex = 13
        '
        'ChkRange
        '
        Me.ChkRange.AutoSize = True
        Me.ChkRange.ForeColor = System.Drawing.Color.Blue
        Me.ChkRange.Location = New System.Drawing.Point(3, 104)
        Me.ChkRange.Name = "ChkRange"
        Me.ChkRange.Size = New System.Drawing.Size(64, 17)
        Me.ChkRange.TabIndex = 14
        Me.ChkRange.Text = "RANGE"
        Me.ChkRange.UseVisualStyleBackColor = True
        '
        'FrmSalesReportWithStockT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.OBVITO.My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1240, 617)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.TableLayoutPanel4)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSalesReportWithStockT"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SALES REPORT WITH STOCK"
        Me.FrameHUID.ResumeLayout(False)
        Me.FrameHUID.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
