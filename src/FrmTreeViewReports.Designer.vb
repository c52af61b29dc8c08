Partial Class FrmTreeViewReports
    Inherits System.Windows.Forms.Form

    'NOTE: THE FOLLOWING PROCEDURE IS REQUIRED BY THE WINDOWS FORM DESIGNER
    'IT CAN BE MODIFIED USING THE WINDOWS FORM DESIGNER.
    'DO NOT MODIFY IT USING THE CODE EDITOR.
    <DEBUGGERSTEPTHROUGH()> _
    Private Sub InitializeComponent()
        Dim RESOURCES As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmTreeViewReports))
        Me.cmdRefresh = New System.Windows.Forms.Button
        Me.ProductList = New System.Windows.Forms.TreeView
        Me.ChkExpand = New System.Windows.Forms.CheckBox
        Me.FrameProduct = New System.Windows.Forms.Panel
        Me.FrameReport = New System.Windows.Forms.Panel
        Me.MsfReport = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.FrameFilter = New System.Windows.Forms.Panel
        Me.RadioCritical = New System.Windows.Forms.RadioButton
        Me.LblProduct = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ChkIncludeOrderBarcodes = New System.Windows.Forms.CheckBox
        Me.RadioNetWt = New System.Windows.Forms.RadioButton
        Me.RAdioGrsWt = New System.Windows.Forms.RadioButton
        Me.RadioSmithWise = New System.Windows.Forms.RadioButton
        Me.RadioAll = New System.Windows.Forms.RadioButton
        Me.CmdView = New System.Windows.Forms.Button
        Me.TxtFrWt = New System.Windows.Forms.TextBox
        Me.TxtToWt = New System.Windows.Forms.TextBox
        Me.LblToWt = New System.Windows.Forms.Label
        Me.LblFromWt = New System.Windows.Forms.Label
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.LblToDate = New System.Windows.Forms.Label
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.LblFromDate = New System.Windows.Forms.Label
        Me.CboSize = New System.Windows.Forms.ComboBox
        Me.LblSize = New System.Windows.Forms.Label
        Me.CboSmith = New System.Windows.Forms.ComboBox
        Me.LblSmith = New System.Windows.Forms.Label
        Me.CboBranch = New System.Windows.Forms.ComboBox
        Me.LblBranch = New System.Windows.Forms.Label
        Me.RadioNilStockNonTag = New System.Windows.Forms.RadioButton
        Me.RadioNilStock = New System.Windows.Forms.RadioButton
        Me.RadioExcessNonTag = New System.Windows.Forms.RadioButton
        Me.RadioExcess = New System.Windows.Forms.RadioButton
        Me.RadioWantedNonTag = New System.Windows.Forms.RadioButton
        Me.RadioWanted = New System.Windows.Forms.RadioButton
        Me.RadioBarcodedSoldStock = New System.Windows.Forms.RadioButton
        Me.RadioNonTagedDetail = New System.Windows.Forms.RadioButton
        Me.RadioNonTagedSummary = New System.Windows.Forms.RadioButton
        Me.RadioSmithWastage = New System.Windows.Forms.RadioButton
        Me.RadioSalesWastage = New System.Windows.Forms.RadioButton
        Me.RadioBarcodedDetail = New System.Windows.Forms.RadioButton
        Me.RadioBarcodedSummary = New System.Windows.Forms.RadioButton
        Me.RadioOrderedStock = New System.Windows.Forms.RadioButton
        Me.RadioPartlySoldPendingStock = New System.Windows.Forms.RadioButton
        Me.RadioStockNonTag = New System.Windows.Forms.RadioButton
        Me.RadioStockDetail = New System.Windows.Forms.RadioButton
        Me.RadioStockSummary = New System.Windows.Forms.RadioButton
        Me.RadioSalesNonTag = New System.Windows.Forms.RadioButton
        Me.RadioSalesDetail = New System.Windows.Forms.RadioButton
        Me.RadioSalesSummary = New System.Windows.Forms.RadioButton
        Me.TxtAge = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.FrameProduct.SuspendLayout()
        Me.FrameReport.SuspendLayout()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameFilter.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdRefresh
        '
        Me.cmdRefresh.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdRefresh.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdRefresh.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRefresh.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRefresh.ForeColor = System.Drawing.Color.Blue
        Me.cmdRefresh.Image = CType(RESOURCES.GetObject("cmdRefresh.Image"), System.Drawing.Image)
        Me.cmdRefresh.Location = New System.Drawing.Point(3, 4)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(84, 30)
        Me.cmdRefresh.TabIndex = 20
        Me.cmdRefresh.Text = "Refresh"
        Me.cmdRefresh.UseVisualStyleBackColor = False
        '
        'ProductList
        '
        Me.ProductList.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.ProductList.Location = New System.Drawing.Point(4, 38)
        Me.ProductList.Name = "ProductList"
        Me.ProductList.Size = New System.Drawing.Size(380, 617)
        Me.ProductList.TabIndex = 19
        '
        'ChkExpand
        '
        Me.ChkExpand.AutoSize = True
        Me.ChkExpand.BackColor = System.Drawing.Color.Transparent
        Me.ChkExpand.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkExpand.Location = New System.Drawing.Point(283, 8)
        Me.ChkExpand.Name = "ChkExpand"
        Me.ChkExpand.Size = New System.Drawing.Size(101, 23)
        Me.ChkExpand.TabIndex = 21
        Me.ChkExpand.Text = "Expand All"
        Me.ChkExpand.UseVisualStyleBackColor = False
        '
        'FrameProduct
        '
        Me.FrameProduct.BackColor = System.Drawing.Color.Transparent
        Me.FrameProduct.Controls.Add(Me.ProductList)
        Me.FrameProduct.Controls.Add(Me.cmdRefresh)
        Me.FrameProduct.Controls.Add(Me.ChkExpand)
        Me.FrameProduct.Location = New System.Drawing.Point(0, 0)
        Me.FrameProduct.Name = "FrameProduct"
        Me.FrameProduct.Size = New System.Drawing.Size(388, 620)
        Me.FrameProduct.TabIndex = 22
        '
        'FrameReport
        '
        Me.FrameReport.Controls.Add(Me.MsfReport)
        Me.FrameReport.Location = New System.Drawing.Point(391, 0)
        Me.FrameReport.Name = "FrameReport"
        Me.FrameReport.Size = New System.Drawing.Size(463, 620)
        Me.FrameReport.TabIndex = 0
        '
        'MsfReport
        '
        Me.MsfReport.AllowEditing = False
        Me.MsfReport.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.MsfReport.ColumnInfo = "0,0,0,0,0,95,Columns:"
        Me.MsfReport.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfReport.ForeColor = System.Drawing.Color.Black
        Me.MsfReport.Location = New System.Drawing.Point(3, 3)
        Me.MsfReport.Name = "MsfReport"
        Me.MsfReport.Rows.Count = 0
        Me.MsfReport.Rows.DefaultSize = 19
        Me.MsfReport.Rows.Fixed = 0
        Me.MsfReport.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfReport.Size = New System.Drawing.Size(457, 617)
        Me.MsfReport.StyleInfo = RESOURCES.GetString("MsfReport.StyleInfo")
        Me.MsfReport.TabIndex = 275
        '
        'FrameFilter
        '
        Me.FrameFilter.BackColor = System.Drawing.Color.Transparent
        Me.FrameFilter.Controls.Add(Me.TxtAge)
        Me.FrameFilter.Controls.Add(Me.Label1)
        Me.FrameFilter.Controls.Add(Me.RadioCritical)
        Me.FrameFilter.Controls.Add(Me.LblProduct)
        Me.FrameFilter.Controls.Add(Me.Panel1)
        Me.FrameFilter.Controls.Add(Me.TxtFrWt)
        Me.FrameFilter.Controls.Add(Me.TxtToWt)
        Me.FrameFilter.Controls.Add(Me.LblToWt)
        Me.FrameFilter.Controls.Add(Me.LblFromWt)
        Me.FrameFilter.Controls.Add(Me.DtpToDate)
        Me.FrameFilter.Controls.Add(Me.LblToDate)
        Me.FrameFilter.Controls.Add(Me.DtpFrDate)
        Me.FrameFilter.Controls.Add(Me.LblFromDate)
        Me.FrameFilter.Controls.Add(Me.CboSize)
        Me.FrameFilter.Controls.Add(Me.LblSize)
        Me.FrameFilter.Controls.Add(Me.CboSmith)
        Me.FrameFilter.Controls.Add(Me.LblSmith)
        Me.FrameFilter.Controls.Add(Me.CboBranch)
        Me.FrameFilter.Controls.Add(Me.LblBranch)
        Me.FrameFilter.Controls.Add(Me.RadioNilStockNonTag)
        Me.FrameFilter.Controls.Add(Me.RadioNilStock)
        Me.FrameFilter.Controls.Add(Me.RadioExcessNonTag)
        Me.FrameFilter.Controls.Add(Me.RadioExcess)
        Me.FrameFilter.Controls.Add(Me.RadioWantedNonTag)
        Me.FrameFilter.Controls.Add(Me.RadioWanted)
        Me.FrameFilter.Controls.Add(Me.RadioBarcodedSoldStock)
        Me.FrameFilter.Controls.Add(Me.RadioNonTagedDetail)
        Me.FrameFilter.Controls.Add(Me.RadioNonTagedSummary)
        Me.FrameFilter.Controls.Add(Me.RadioSmithWastage)
        Me.FrameFilter.Controls.Add(Me.RadioSalesWastage)
        Me.FrameFilter.Controls.Add(Me.RadioBarcodedDetail)
        Me.FrameFilter.Controls.Add(Me.RadioBarcodedSummary)
        Me.FrameFilter.Controls.Add(Me.RadioOrderedStock)
        Me.FrameFilter.Controls.Add(Me.RadioPartlySoldPendingStock)
        Me.FrameFilter.Controls.Add(Me.RadioStockNonTag)
        Me.FrameFilter.Controls.Add(Me.RadioStockDetail)
        Me.FrameFilter.Controls.Add(Me.RadioStockSummary)
        Me.FrameFilter.Controls.Add(Me.RadioSalesNonTag)
        Me.FrameFilter.Controls.Add(Me.RadioSalesDetail)
        Me.FrameFilter.Controls.Add(Me.RadioSalesSummary)
        Me.FrameFilter.Location = New System.Drawing.Point(855, 0)
        Me.FrameFilter.Name = "FrameFilter"
        Me.FrameFilter.Size = New System.Drawing.Size(388, 620)
        Me.FrameFilter.TabIndex = 1
        '
        'RadioCritical
        '
        Me.RadioCritical.AutoSize = True
        Me.RadioCritical.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RadioCritical.Location = New System.Drawing.Point(226, 259)
        Me.RadioCritical.Name = "RadioCritical"
        Me.RadioCritical.Size = New System.Drawing.Size(79, 23)
        Me.RadioCritical.TabIndex = 280
        Me.RadioCritical.TabStop = True
        Me.RadioCritical.Text = "Critical"
        Me.RadioCritical.UseVisualStyleBackColor = True
        '
        'LblProduct
        '
        Me.LblProduct.BackColor = System.Drawing.Color.Transparent
        Me.LblProduct.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.LblProduct.ForeColor = System.Drawing.Color.Blue
        Me.LblProduct.Location = New System.Drawing.Point(3, 5)
        Me.LblProduct.Name = "LblProduct"
        Me.LblProduct.Size = New System.Drawing.Size(381, 20)
        Me.LblProduct.TabIndex = 279
        Me.LblProduct.Text = "FILTER SELECTION"
        Me.LblProduct.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ChkIncludeOrderBarcodes)
        Me.Panel1.Controls.Add(Me.RadioNetWt)
        Me.Panel1.Controls.Add(Me.RAdioGrsWt)
        Me.Panel1.Controls.Add(Me.RadioSmithWise)
        Me.Panel1.Controls.Add(Me.RadioAll)
        Me.Panel1.Controls.Add(Me.CmdView)
        Me.Panel1.Location = New System.Drawing.Point(4, 547)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(381, 68)
        Me.Panel1.TabIndex = 1
        '
        'ChkIncludeOrderBarcodes
        '
        Me.ChkIncludeOrderBarcodes.AutoSize = True
        Me.ChkIncludeOrderBarcodes.BackColor = System.Drawing.Color.Transparent
        Me.ChkIncludeOrderBarcodes.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkIncludeOrderBarcodes.Location = New System.Drawing.Point(193, 7)
        Me.ChkIncludeOrderBarcodes.Name = "ChkIncludeOrderBarcodes"
        Me.ChkIncludeOrderBarcodes.Size = New System.Drawing.Size(190, 23)
        Me.ChkIncludeOrderBarcodes.TabIndex = 26
        Me.ChkIncludeOrderBarcodes.Text = "Include Order Barcodes"
        Me.ChkIncludeOrderBarcodes.UseVisualStyleBackColor = False
        Me.ChkIncludeOrderBarcodes.Visible = False
        '
        'RadioNetWt
        '
        Me.RadioNetWt.AutoSize = True
        Me.RadioNetWt.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RadioNetWt.Location = New System.Drawing.Point(83, 39)
        Me.RadioNetWt.Name = "RadioNetWt"
        Me.RadioNetWt.Size = New System.Drawing.Size(77, 23)
        Me.RadioNetWt.TabIndex = 25
        Me.RadioNetWt.TabStop = True
        Me.RadioNetWt.Text = "Net Wt"
        Me.RadioNetWt.UseVisualStyleBackColor = True
        Me.RadioNetWt.Visible = False
        '
        'RAdioGrsWt
        '
        Me.RAdioGrsWt.AutoSize = True
        Me.RAdioGrsWt.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RAdioGrsWt.Location = New System.Drawing.Point(3, 39)
        Me.RAdioGrsWt.Name = "RAdioGrsWt"
        Me.RAdioGrsWt.Size = New System.Drawing.Size(77, 23)
        Me.RAdioGrsWt.TabIndex = 24
        Me.RAdioGrsWt.TabStop = True
        Me.RAdioGrsWt.Text = "Grs Wt"
        Me.RAdioGrsWt.UseVisualStyleBackColor = True
        Me.RAdioGrsWt.Visible = False
        '
        'RadioSmithWise
        '
        Me.RadioSmithWise.AutoSize = True
        Me.RadioSmithWise.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RadioSmithWise.Location = New System.Drawing.Point(83, 7)
        Me.RadioSmithWise.Name = "RadioSmithWise"
        Me.RadioSmithWise.Size = New System.Drawing.Size(106, 23)
        Me.RadioSmithWise.TabIndex = 23
        Me.RadioSmithWise.TabStop = True
        Me.RadioSmithWise.Text = "Smith Wise"
        Me.RadioSmithWise.UseVisualStyleBackColor = True
        Me.RadioSmithWise.Visible = False
        '
        'RadioAll
        '
        Me.RadioAll.AutoSize = True
        Me.RadioAll.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RadioAll.Location = New System.Drawing.Point(3, 7)
        Me.RadioAll.Name = "RadioAll"
        Me.RadioAll.Size = New System.Drawing.Size(48, 23)
        Me.RadioAll.TabIndex = 22
        Me.RadioAll.TabStop = True
        Me.RadioAll.Text = "All"
        Me.RadioAll.UseVisualStyleBackColor = True
        Me.RadioAll.Visible = False
        '
        'CmdView
        '
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdView.FlatAppearance.BorderSize = 2
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Location = New System.Drawing.Point(193, 35)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.Size = New System.Drawing.Size(188, 30)
        Me.CmdView.TabIndex = 21
        Me.CmdView.Text = "View"
        Me.CmdView.UseVisualStyleBackColor = False
        Me.CmdView.Visible = False
        '
        'TxtFrWt
        '
        Me.TxtFrWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFrWt.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFrWt.Location = New System.Drawing.Point(70, 485)
        Me.TxtFrWt.Name = "TxtFrWt"
        Me.TxtFrWt.Size = New System.Drawing.Size(142, 25)
        Me.TxtFrWt.TabIndex = 277
        Me.TxtFrWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtFrWt.Visible = False
        '
        'TxtToWt
        '
        Me.TxtToWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtToWt.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtToWt.Location = New System.Drawing.Point(249, 485)
        Me.TxtToWt.Name = "TxtToWt"
        Me.TxtToWt.Size = New System.Drawing.Size(142, 25)
        Me.TxtToWt.TabIndex = 275
        Me.TxtToWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtToWt.Visible = False
        '
        'LblToWt
        '
        Me.LblToWt.AutoSize = True
        Me.LblToWt.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.LblToWt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblToWt.Location = New System.Drawing.Point(219, 488)
        Me.LblToWt.Name = "LblToWt"
        Me.LblToWt.Size = New System.Drawing.Size(26, 19)
        Me.LblToWt.TabIndex = 276
        Me.LblToWt.Text = "To"
        Me.LblToWt.Visible = False
        '
        'LblFromWt
        '
        Me.LblFromWt.AutoSize = True
        Me.LblFromWt.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.LblFromWt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblFromWt.Location = New System.Drawing.Point(1, 488)
        Me.LblFromWt.Name = "LblFromWt"
        Me.LblFromWt.Size = New System.Drawing.Size(71, 19)
        Me.LblFromWt.TabIndex = 278
        Me.LblFromWt.Text = "From Wt"
        Me.LblFromWt.Visible = False
        '
        'DtpToDate
        '
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(249, 418)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(142, 26)
        Me.DtpToDate.TabIndex = 274
        Me.DtpToDate.Visible = False
        '
        'LblToDate
        '
        Me.LblToDate.AutoSize = True
        Me.LblToDate.BackColor = System.Drawing.Color.Transparent
        Me.LblToDate.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.LblToDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblToDate.Location = New System.Drawing.Point(219, 422)
        Me.LblToDate.Name = "LblToDate"
        Me.LblToDate.Size = New System.Drawing.Size(26, 19)
        Me.LblToDate.TabIndex = 273
        Me.LblToDate.Text = "To"
        Me.LblToDate.Visible = False
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(70, 418)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(142, 26)
        Me.DtpFrDate.TabIndex = 272
        Me.DtpFrDate.Visible = False
        '
        'LblFromDate
        '
        Me.LblFromDate.AutoSize = True
        Me.LblFromDate.BackColor = System.Drawing.Color.Transparent
        Me.LblFromDate.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.LblFromDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblFromDate.Location = New System.Drawing.Point(1, 422)
        Me.LblFromDate.Name = "LblFromDate"
        Me.LblFromDate.Size = New System.Drawing.Size(46, 19)
        Me.LblFromDate.TabIndex = 271
        Me.LblFromDate.Text = "From"
        Me.LblFromDate.Visible = False
        '
        'CboSize
        '
        Me.CboSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSize.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSize.FormattingEnabled = True
        Me.CboSize.Location = New System.Drawing.Point(70, 519)
        Me.CboSize.Name = "CboSize"
        Me.CboSize.Size = New System.Drawing.Size(315, 23)
        Me.CboSize.TabIndex = 269
        Me.CboSize.Visible = False
        '
        'LblSize
        '
        Me.LblSize.AutoSize = True
        Me.LblSize.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.LblSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblSize.Location = New System.Drawing.Point(1, 521)
        Me.LblSize.Name = "LblSize"
        Me.LblSize.Size = New System.Drawing.Size(38, 19)
        Me.LblSize.TabIndex = 270
        Me.LblSize.Text = "Size"
        Me.LblSize.Visible = False
        '
        'CboSmith
        '
        Me.CboSmith.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSmith.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSmith.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboSmith.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSmith.FormattingEnabled = True
        Me.CboSmith.Location = New System.Drawing.Point(70, 453)
        Me.CboSmith.Name = "CboSmith"
        Me.CboSmith.Size = New System.Drawing.Size(315, 23)
        Me.CboSmith.TabIndex = 267
        Me.CboSmith.Visible = False
        '
        'LblSmith
        '
        Me.LblSmith.AutoSize = True
        Me.LblSmith.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.LblSmith.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblSmith.Location = New System.Drawing.Point(1, 455)
        Me.LblSmith.Name = "LblSmith"
        Me.LblSmith.Size = New System.Drawing.Size(49, 19)
        Me.LblSmith.TabIndex = 268
        Me.LblSmith.Text = "Smith"
        Me.LblSmith.Visible = False
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(70, 386)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(315, 23)
        Me.CboBranch.TabIndex = 265
        '
        'LblBranch
        '
        Me.LblBranch.AutoSize = True
        Me.LblBranch.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.LblBranch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblBranch.Location = New System.Drawing.Point(1, 388)
        Me.LblBranch.Name = "LblBranch"
        Me.LblBranch.Size = New System.Drawing.Size(57, 19)
        Me.LblBranch.TabIndex = 266
        Me.LblBranch.Text = "Branch"
        '
        'RadioNilStockNonTag
        '
        Me.RadioNilStockNonTag.AutoSize = True
        Me.RadioNilStockNonTag.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RadioNilStockNonTag.Location = New System.Drawing.Point(226, 346)
        Me.RadioNilStockNonTag.Name = "RadioNilStockNonTag"
        Me.RadioNilStockNonTag.Size = New System.Drawing.Size(162, 23)
        Me.RadioNilStockNonTag.TabIndex = 20
        Me.RadioNilStockNonTag.TabStop = True
        Me.RadioNilStockNonTag.Text = "Nil Stock - Non Tag"
        Me.RadioNilStockNonTag.UseVisualStyleBackColor = True
        '
        'RadioNilStock
        '
        Me.RadioNilStock.AutoSize = True
        Me.RadioNilStock.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RadioNilStock.Location = New System.Drawing.Point(15, 346)
        Me.RadioNilStock.Name = "RadioNilStock"
        Me.RadioNilStock.Size = New System.Drawing.Size(92, 23)
        Me.RadioNilStock.TabIndex = 19
        Me.RadioNilStock.TabStop = True
        Me.RadioNilStock.Text = "Nil Stock"
        Me.RadioNilStock.UseVisualStyleBackColor = True
        '
        'RadioExcessNonTag
        '
        Me.RadioExcessNonTag.AutoSize = True
        Me.RadioExcessNonTag.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RadioExcessNonTag.Location = New System.Drawing.Point(226, 317)
        Me.RadioExcessNonTag.Name = "RadioExcessNonTag"
        Me.RadioExcessNonTag.Size = New System.Drawing.Size(145, 23)
        Me.RadioExcessNonTag.TabIndex = 18
        Me.RadioExcessNonTag.TabStop = True
        Me.RadioExcessNonTag.Text = "Excess - Non Tag"
        Me.RadioExcessNonTag.UseVisualStyleBackColor = True
        '
        'RadioExcess
        '
        Me.RadioExcess.AutoSize = True
        Me.RadioExcess.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RadioExcess.Location = New System.Drawing.Point(15, 317)
        Me.RadioExcess.Name = "RadioExcess"
        Me.RadioExcess.Size = New System.Drawing.Size(75, 23)
        Me.RadioExcess.TabIndex = 17
        Me.RadioExcess.TabStop = True
        Me.RadioExcess.Text = "Excess"
        Me.RadioExcess.UseVisualStyleBackColor = True
        '
        'RadioWantedNonTag
        '
        Me.RadioWantedNonTag.AutoSize = True
        Me.RadioWantedNonTag.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RadioWantedNonTag.Location = New System.Drawing.Point(226, 288)
        Me.RadioWantedNonTag.Name = "RadioWantedNonTag"
        Me.RadioWantedNonTag.Size = New System.Drawing.Size(148, 23)
        Me.RadioWantedNonTag.TabIndex = 16
        Me.RadioWantedNonTag.TabStop = True
        Me.RadioWantedNonTag.Text = "Wanted - Non Tag"
        Me.RadioWantedNonTag.UseVisualStyleBackColor = True
        '
        'RadioWanted
        '
        Me.RadioWanted.AutoSize = True
        Me.RadioWanted.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RadioWanted.Location = New System.Drawing.Point(15, 288)
        Me.RadioWanted.Name = "RadioWanted"
        Me.RadioWanted.Size = New System.Drawing.Size(78, 23)
        Me.RadioWanted.TabIndex = 15
        Me.RadioWanted.TabStop = True
        Me.RadioWanted.Text = "Wanted"
        Me.RadioWanted.UseVisualStyleBackColor = True
        '
        'RadioBarcodedSoldStock
        '
        Me.RadioBarcodedSoldStock.AutoSize = True
        Me.RadioBarcodedSoldStock.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RadioBarcodedSoldStock.Location = New System.Drawing.Point(15, 259)
        Me.RadioBarcodedSoldStock.Name = "RadioBarcodedSoldStock"
        Me.RadioBarcodedSoldStock.Size = New System.Drawing.Size(188, 23)
        Me.RadioBarcodedSoldStock.TabIndex = 14
        Me.RadioBarcodedSoldStock.TabStop = True
        Me.RadioBarcodedSoldStock.Text = "Barcoded / Sold / Stock"
        Me.RadioBarcodedSoldStock.UseVisualStyleBackColor = True
        '
        'RadioNonTagedDetail
        '
        Me.RadioNonTagedDetail.AutoSize = True
        Me.RadioNonTagedDetail.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RadioNonTagedDetail.Location = New System.Drawing.Point(226, 230)
        Me.RadioNonTagedDetail.Name = "RadioNonTagedDetail"
        Me.RadioNonTagedDetail.Size = New System.Drawing.Size(155, 23)
        Me.RadioNonTagedDetail.TabIndex = 13
        Me.RadioNonTagedDetail.TabStop = True
        Me.RadioNonTagedDetail.Text = "Non Taged - Detail"
        Me.RadioNonTagedDetail.UseVisualStyleBackColor = True
        '
        'RadioNonTagedSummary
        '
        Me.RadioNonTagedSummary.AutoSize = True
        Me.RadioNonTagedSummary.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RadioNonTagedSummary.Location = New System.Drawing.Point(15, 230)
        Me.RadioNonTagedSummary.Name = "RadioNonTagedSummary"
        Me.RadioNonTagedSummary.Size = New System.Drawing.Size(177, 23)
        Me.RadioNonTagedSummary.TabIndex = 12
        Me.RadioNonTagedSummary.TabStop = True
        Me.RadioNonTagedSummary.Text = "Non Taged - Summary"
        Me.RadioNonTagedSummary.UseVisualStyleBackColor = True
        '
        'RadioSmithWastage
        '
        Me.RadioSmithWastage.AutoSize = True
        Me.RadioSmithWastage.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RadioSmithWastage.Location = New System.Drawing.Point(226, 201)
        Me.RadioSmithWastage.Name = "RadioSmithWastage"
        Me.RadioSmithWastage.Size = New System.Drawing.Size(128, 23)
        Me.RadioSmithWastage.TabIndex = 11
        Me.RadioSmithWastage.TabStop = True
        Me.RadioSmithWastage.Text = "Smith Wastage"
        Me.RadioSmithWastage.UseVisualStyleBackColor = True
        '
        'RadioSalesWastage
        '
        Me.RadioSalesWastage.AutoSize = True
        Me.RadioSalesWastage.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RadioSalesWastage.Location = New System.Drawing.Point(15, 201)
        Me.RadioSalesWastage.Name = "RadioSalesWastage"
        Me.RadioSalesWastage.Size = New System.Drawing.Size(124, 23)
        Me.RadioSalesWastage.TabIndex = 10
        Me.RadioSalesWastage.TabStop = True
        Me.RadioSalesWastage.Text = "Sales Wastage"
        Me.RadioSalesWastage.UseVisualStyleBackColor = True
        '
        'RadioBarcodedDetail
        '
        Me.RadioBarcodedDetail.AutoSize = True
        Me.RadioBarcodedDetail.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RadioBarcodedDetail.Location = New System.Drawing.Point(226, 172)
        Me.RadioBarcodedDetail.Name = "RadioBarcodedDetail"
        Me.RadioBarcodedDetail.Size = New System.Drawing.Size(148, 23)
        Me.RadioBarcodedDetail.TabIndex = 9
        Me.RadioBarcodedDetail.TabStop = True
        Me.RadioBarcodedDetail.Text = "Barcoded - Detail"
        Me.RadioBarcodedDetail.UseVisualStyleBackColor = True
        '
        'RadioBarcodedSummary
        '
        Me.RadioBarcodedSummary.AutoSize = True
        Me.RadioBarcodedSummary.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RadioBarcodedSummary.Location = New System.Drawing.Point(15, 172)
        Me.RadioBarcodedSummary.Name = "RadioBarcodedSummary"
        Me.RadioBarcodedSummary.Size = New System.Drawing.Size(170, 23)
        Me.RadioBarcodedSummary.TabIndex = 8
        Me.RadioBarcodedSummary.TabStop = True
        Me.RadioBarcodedSummary.Text = "Barcoded - Summary"
        Me.RadioBarcodedSummary.UseVisualStyleBackColor = True
        '
        'RadioOrderedStock
        '
        Me.RadioOrderedStock.AutoSize = True
        Me.RadioOrderedStock.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RadioOrderedStock.Location = New System.Drawing.Point(226, 143)
        Me.RadioOrderedStock.Name = "RadioOrderedStock"
        Me.RadioOrderedStock.Size = New System.Drawing.Size(126, 23)
        Me.RadioOrderedStock.TabIndex = 7
        Me.RadioOrderedStock.TabStop = True
        Me.RadioOrderedStock.Text = "Ordered Stock"
        Me.RadioOrderedStock.UseVisualStyleBackColor = True
        '
        'RadioPartlySoldPendingStock
        '
        Me.RadioPartlySoldPendingStock.AutoSize = True
        Me.RadioPartlySoldPendingStock.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RadioPartlySoldPendingStock.Location = New System.Drawing.Point(15, 143)
        Me.RadioPartlySoldPendingStock.Name = "RadioPartlySoldPendingStock"
        Me.RadioPartlySoldPendingStock.Size = New System.Drawing.Size(203, 23)
        Me.RadioPartlySoldPendingStock.TabIndex = 6
        Me.RadioPartlySoldPendingStock.TabStop = True
        Me.RadioPartlySoldPendingStock.Text = "Partly Sold pending Stock"
        Me.RadioPartlySoldPendingStock.UseVisualStyleBackColor = True
        '
        'RadioStockNonTag
        '
        Me.RadioStockNonTag.AutoSize = True
        Me.RadioStockNonTag.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RadioStockNonTag.Location = New System.Drawing.Point(15, 114)
        Me.RadioStockNonTag.Name = "RadioStockNonTag"
        Me.RadioStockNonTag.Size = New System.Drawing.Size(136, 23)
        Me.RadioStockNonTag.TabIndex = 5
        Me.RadioStockNonTag.TabStop = True
        Me.RadioStockNonTag.Text = "Stock - Non Tag"
        Me.RadioStockNonTag.UseVisualStyleBackColor = True
        '
        'RadioStockDetail
        '
        Me.RadioStockDetail.AutoSize = True
        Me.RadioStockDetail.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RadioStockDetail.Location = New System.Drawing.Point(226, 85)
        Me.RadioStockDetail.Name = "RadioStockDetail"
        Me.RadioStockDetail.Size = New System.Drawing.Size(122, 23)
        Me.RadioStockDetail.TabIndex = 4
        Me.RadioStockDetail.TabStop = True
        Me.RadioStockDetail.Text = "Stock - Detail"
        Me.RadioStockDetail.UseVisualStyleBackColor = True
        '
        'RadioStockSummary
        '
        Me.RadioStockSummary.AutoSize = True
        Me.RadioStockSummary.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RadioStockSummary.Location = New System.Drawing.Point(15, 85)
        Me.RadioStockSummary.Name = "RadioStockSummary"
        Me.RadioStockSummary.Size = New System.Drawing.Size(144, 23)
        Me.RadioStockSummary.TabIndex = 3
        Me.RadioStockSummary.TabStop = True
        Me.RadioStockSummary.Text = "Stock - Summary"
        Me.RadioStockSummary.UseVisualStyleBackColor = True
        '
        'RadioSalesNonTag
        '
        Me.RadioSalesNonTag.AutoSize = True
        Me.RadioSalesNonTag.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RadioSalesNonTag.Location = New System.Drawing.Point(15, 56)
        Me.RadioSalesNonTag.Name = "RadioSalesNonTag"
        Me.RadioSalesNonTag.Size = New System.Drawing.Size(133, 23)
        Me.RadioSalesNonTag.TabIndex = 2
        Me.RadioSalesNonTag.TabStop = True
        Me.RadioSalesNonTag.Text = "Sales - Non Tag"
        Me.RadioSalesNonTag.UseVisualStyleBackColor = True
        '
        'RadioSalesDetail
        '
        Me.RadioSalesDetail.AutoSize = True
        Me.RadioSalesDetail.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RadioSalesDetail.Location = New System.Drawing.Point(226, 27)
        Me.RadioSalesDetail.Name = "RadioSalesDetail"
        Me.RadioSalesDetail.Size = New System.Drawing.Size(119, 23)
        Me.RadioSalesDetail.TabIndex = 1
        Me.RadioSalesDetail.TabStop = True
        Me.RadioSalesDetail.Text = "Sales - Detail"
        Me.RadioSalesDetail.UseVisualStyleBackColor = True
        '
        'RadioSalesSummary
        '
        Me.RadioSalesSummary.AutoSize = True
        Me.RadioSalesSummary.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.RadioSalesSummary.Location = New System.Drawing.Point(15, 27)
        Me.RadioSalesSummary.Name = "RadioSalesSummary"
        Me.RadioSalesSummary.Size = New System.Drawing.Size(141, 23)
        Me.RadioSalesSummary.TabIndex = 0
        Me.RadioSalesSummary.TabStop = True
        Me.RadioSalesSummary.Text = "Sales - Summary"
        Me.RadioSalesSummary.UseVisualStyleBackColor = True
        '
        'TxtAge
        '
        Me.TxtAge.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAge.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAge.Location = New System.Drawing.Point(338, 113)
        Me.TxtAge.Name = "TxtAge"
        Me.TxtAge.Size = New System.Drawing.Size(47, 25)
        Me.TxtAge.TabIndex = 281
        Me.TxtAge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 12.75!)
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(226, 116)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 19)
        Me.Label1.TabIndex = 282
        Me.Label1.Text = "AgeAnalizeDay"
        '
        'FrmTreeViewReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 622)
        Me.Controls.Add(Me.FrameFilter)
        Me.Controls.Add(Me.FrameReport)
        Me.Controls.Add(Me.FrameProduct)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(RESOURCES.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmTreeViewReports"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TREE VIEW REPORTS"
        Me.FrameProduct.ResumeLayout(False)
        Me.FrameProduct.PerformLayout()
        Me.FrameReport.ResumeLayout(False)
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameFilter.ResumeLayout(False)
        Me.FrameFilter.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
