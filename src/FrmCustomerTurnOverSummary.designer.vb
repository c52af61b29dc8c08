Partial Class FrmCustomerTurnOverSummary
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCustomerTurnOverSummary))
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Me.CboStockType = New System.Windows.Forms.ComboBox()
        Me.CboMetal = New System.Windows.Forms.ComboBox()
        Me.CmbParty = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ChkSR = New System.Windows.Forms.CheckBox()
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.CmdChart = New System.Windows.Forms.Button()
        Me.RadioCity = New System.Windows.Forms.RadioButton()
        Me.RadioCustomer = New System.Windows.Forms.RadioButton()
        Me.RadioStockGroup = New System.Windows.Forms.RadioButton()
        Me.TxtCount = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.RadioMetal = New System.Windows.Forms.RadioButton()
        Me.RadioDate = New System.Windows.Forms.RadioButton()
        Me.CboCity = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.RadioCityProduct = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ChkAmount = New System.Windows.Forms.CheckBox()
        Me.ChkWeight = New System.Windows.Forms.CheckBox()
        Me.ChkNoOfBills = New System.Windows.Forms.CheckBox()
        Me.RadioMonthWithProduct = New System.Windows.Forms.RadioButton()
        Me.RadioMonth = New System.Windows.Forms.RadioButton()
        Me.CboProduct = New System.Windows.Forms.ListView()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtAgeTo = New System.Windows.Forms.TextBox()
        Me.TxtAgeFrom = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TxtCusCode = New System.Windows.Forms.TextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.RadioProduct = New System.Windows.Forms.RadioButton()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'CboStockType
        '
        Me.CboStockType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboStockType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboStockType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStockType.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboStockType.FormattingEnabled = True
        Me.CboStockType.Location = New System.Drawing.Point(362, 74)
        Me.CboStockType.Name = "CboStockType"
        Me.CboStockType.Size = New System.Drawing.Size(423, 27)
        Me.CboStockType.TabIndex = 728
        '
        'CboMetal
        '
        Me.CboMetal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboMetal.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMetal.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboMetal.FormattingEnabled = True
        Me.CboMetal.Location = New System.Drawing.Point(362, 42)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Size = New System.Drawing.Size(423, 27)
        Me.CboMetal.TabIndex = 727
        '
        'CmbParty
        '
        Me.CmbParty.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CmbParty.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbParty.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(362, 106)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(423, 27)
        Me.CmbParty.TabIndex = 729
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(260, 110)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 19)
        Me.Label3.TabIndex = 739
        Me.Label3.Text = "SMITH"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(260, 46)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 19)
        Me.Label5.TabIndex = 738
        Me.Label5.Text = "METAL"
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(362, 11)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(175, 26)
        Me.DtpFrDate.TabIndex = 725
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
        Me.CmdView.Location = New System.Drawing.Point(600, 349)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(59, 30)
        Me.CmdView.TabIndex = 730
        Me.CmdView.Text = "&VIEW"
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
        Me.CmdExit.Location = New System.Drawing.Point(728, 349)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(59, 30)
        Me.CmdExit.TabIndex = 731
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(610, 11)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(175, 26)
        Me.DtpToDate.TabIndex = 726
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(260, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 19)
        Me.Label2.TabIndex = 737
        Me.Label2.Text = "FROM DATE"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(535, 15)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(72, 19)
        Me.Label46.TabIndex = 733
        Me.Label46.Text = "TO DATE"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(260, 78)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 19)
        Me.Label6.TabIndex = 741
        Me.Label6.Text = "STOCK TYPE"
        '
        'ChkSR
        '
        Me.ChkSR.AutoSize = True
        Me.ChkSR.BackColor = System.Drawing.Color.Transparent
        Me.ChkSR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ChkSR.ForeColor = System.Drawing.Color.Blue
        Me.ChkSR.Location = New System.Drawing.Point(710, 143)
        Me.ChkSR.Name = "ChkSR"
        Me.ChkSR.Size = New System.Drawing.Size(75, 20)
        Me.ChkSR.TabIndex = 742
        Me.ChkSR.Text = "With SR"
        Me.ChkSR.UseVisualStyleBackColor = False
        '
        'Chart1
        '
        Me.Chart1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        ChartArea1.AxisX.Interval = 1.0R
        ChartArea1.InnerPlotPosition.Auto = False
        ChartArea1.InnerPlotPosition.Height = 75.0!
        ChartArea1.InnerPlotPosition.Width = 20.0!
        ChartArea1.InnerPlotPosition.X = 6.32309!
        ChartArea1.InnerPlotPosition.Y = 1.67553!
        ChartArea1.Name = "ChartArea1"
        Me.Chart1.ChartAreas.Add(ChartArea1)
        Legend1.Name = "Legend1"
        Me.Chart1.Legends.Add(Legend1)
        Me.Chart1.Location = New System.Drawing.Point(6, 4)
        Me.Chart1.Name = "Chart1"
        Series1.ChartArea = "ChartArea1"
        Series1.Legend = "Legend1"
        Series1.Name = "Series1"
        Me.Chart1.Series.Add(Series1)
        Me.Chart1.Size = New System.Drawing.Size(110, 46)
        Me.Chart1.TabIndex = 744
        Me.Chart1.Text = "Chart1"
        Me.Chart1.Visible = False
        '
        'CmdChart
        '
        Me.CmdChart.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdChart.AutoEllipsis = True
        Me.CmdChart.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdChart.BackColor = System.Drawing.Color.Transparent
        Me.CmdChart.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdChart.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdChart.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdChart.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdChart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdChart.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdChart.ForeColor = System.Drawing.Color.Blue
        Me.CmdChart.Image = CType(resources.GetObject("CmdChart.Image"), System.Drawing.Image)
        Me.CmdChart.Location = New System.Drawing.Point(661, 349)
        Me.CmdChart.Name = "CmdChart"
        Me.CmdChart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdChart.Size = New System.Drawing.Size(65, 30)
        Me.CmdChart.TabIndex = 743
        Me.CmdChart.Text = "&CHART"
        Me.CmdChart.UseVisualStyleBackColor = False
        '
        'RadioCity
        '
        Me.RadioCity.AutoSize = True
        Me.RadioCity.BackColor = System.Drawing.Color.Transparent
        Me.RadioCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.RadioCity.ForeColor = System.Drawing.Color.Blue
        Me.RadioCity.Location = New System.Drawing.Point(803, 13)
        Me.RadioCity.Name = "RadioCity"
        Me.RadioCity.Size = New System.Drawing.Size(93, 20)
        Me.RadioCity.TabIndex = 745
        Me.RadioCity.Text = "CITY WISE"
        Me.RadioCity.UseVisualStyleBackColor = False
        '
        'RadioCustomer
        '
        Me.RadioCustomer.AutoSize = True
        Me.RadioCustomer.BackColor = System.Drawing.Color.Transparent
        Me.RadioCustomer.Checked = True
        Me.RadioCustomer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.RadioCustomer.ForeColor = System.Drawing.Color.Blue
        Me.RadioCustomer.Location = New System.Drawing.Point(803, 56)
        Me.RadioCustomer.Name = "RadioCustomer"
        Me.RadioCustomer.Size = New System.Drawing.Size(140, 20)
        Me.RadioCustomer.TabIndex = 746
        Me.RadioCustomer.TabStop = True
        Me.RadioCustomer.Text = "CUSTOMER WISE"
        Me.RadioCustomer.UseVisualStyleBackColor = False
        '
        'RadioStockGroup
        '
        Me.RadioStockGroup.AutoSize = True
        Me.RadioStockGroup.BackColor = System.Drawing.Color.Transparent
        Me.RadioStockGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.RadioStockGroup.ForeColor = System.Drawing.Color.Blue
        Me.RadioStockGroup.Location = New System.Drawing.Point(803, 185)
        Me.RadioStockGroup.Name = "RadioStockGroup"
        Me.RadioStockGroup.Size = New System.Drawing.Size(123, 20)
        Me.RadioStockGroup.TabIndex = 747
        Me.RadioStockGroup.Text = "STOCK GROUP"
        Me.RadioStockGroup.UseVisualStyleBackColor = False
        '
        'TxtCount
        '
        Me.TxtCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCount.Location = New System.Drawing.Point(645, 138)
        Me.TxtCount.Name = "TxtCount"
        Me.TxtCount.Size = New System.Drawing.Size(60, 30)
        Me.TxtCount.TabIndex = 751
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(587, 144)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 19)
        Me.Label7.TabIndex = 752
        Me.Label7.Text = "SHOW"
        '
        'RadioMetal
        '
        Me.RadioMetal.AutoSize = True
        Me.RadioMetal.BackColor = System.Drawing.Color.Transparent
        Me.RadioMetal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.RadioMetal.ForeColor = System.Drawing.Color.Blue
        Me.RadioMetal.Location = New System.Drawing.Point(803, 142)
        Me.RadioMetal.Name = "RadioMetal"
        Me.RadioMetal.Size = New System.Drawing.Size(108, 20)
        Me.RadioMetal.TabIndex = 753
        Me.RadioMetal.Text = "METAL WISE"
        Me.RadioMetal.UseVisualStyleBackColor = False
        '
        'RadioDate
        '
        Me.RadioDate.AutoSize = True
        Me.RadioDate.BackColor = System.Drawing.Color.Transparent
        Me.RadioDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.RadioDate.ForeColor = System.Drawing.Color.Blue
        Me.RadioDate.Location = New System.Drawing.Point(803, 99)
        Me.RadioDate.Name = "RadioDate"
        Me.RadioDate.Size = New System.Drawing.Size(100, 20)
        Me.RadioDate.TabIndex = 754
        Me.RadioDate.Text = "DATE WISE"
        Me.RadioDate.UseVisualStyleBackColor = False
        '
        'CboCity
        '
        Me.CboCity.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboCity.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboCity.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCity.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboCity.FormattingEnabled = True
        Me.CboCity.Location = New System.Drawing.Point(362, 174)
        Me.CboCity.Name = "CboCity"
        Me.CboCity.Size = New System.Drawing.Size(423, 27)
        Me.CboCity.TabIndex = 755
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(260, 177)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 19)
        Me.Label8.TabIndex = 756
        Me.Label8.Text = "CITY"
        '
        'RadioCityProduct
        '
        Me.RadioCityProduct.AutoSize = True
        Me.RadioCityProduct.BackColor = System.Drawing.Color.Transparent
        Me.RadioCityProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.RadioCityProduct.ForeColor = System.Drawing.Color.Blue
        Me.RadioCityProduct.Location = New System.Drawing.Point(803, 228)
        Me.RadioCityProduct.Name = "RadioCityProduct"
        Me.RadioCityProduct.Size = New System.Drawing.Size(194, 20)
        Me.RadioCityProduct.TabIndex = 757
        Me.RadioCityProduct.Text = "CITY WITH STOCK GROUP"
        Me.RadioCityProduct.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.ChkAmount)
        Me.Panel1.Controls.Add(Me.ChkWeight)
        Me.Panel1.Controls.Add(Me.ChkNoOfBills)
        Me.Panel1.Location = New System.Drawing.Point(362, 306)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(423, 30)
        Me.Panel1.TabIndex = 758
        '
        'ChkAmount
        '
        Me.ChkAmount.AutoSize = True
        Me.ChkAmount.BackColor = System.Drawing.Color.Transparent
        Me.ChkAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ChkAmount.ForeColor = System.Drawing.Color.Blue
        Me.ChkAmount.Location = New System.Drawing.Point(333, 5)
        Me.ChkAmount.Name = "ChkAmount"
        Me.ChkAmount.Size = New System.Drawing.Size(86, 20)
        Me.ChkAmount.TabIndex = 745
        Me.ChkAmount.Text = "AMOUNT"
        Me.ChkAmount.UseVisualStyleBackColor = False
        '
        'ChkWeight
        '
        Me.ChkWeight.AutoSize = True
        Me.ChkWeight.BackColor = System.Drawing.Color.Transparent
        Me.ChkWeight.Checked = True
        Me.ChkWeight.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ChkWeight.ForeColor = System.Drawing.Color.Blue
        Me.ChkWeight.Location = New System.Drawing.Point(174, 5)
        Me.ChkWeight.Name = "ChkWeight"
        Me.ChkWeight.Size = New System.Drawing.Size(81, 20)
        Me.ChkWeight.TabIndex = 744
        Me.ChkWeight.Text = "WEIGHT"
        Me.ChkWeight.UseVisualStyleBackColor = False
        '
        'ChkNoOfBills
        '
        Me.ChkNoOfBills.AutoSize = True
        Me.ChkNoOfBills.BackColor = System.Drawing.Color.Transparent
        Me.ChkNoOfBills.Checked = True
        Me.ChkNoOfBills.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkNoOfBills.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ChkNoOfBills.ForeColor = System.Drawing.Color.Blue
        Me.ChkNoOfBills.Location = New System.Drawing.Point(7, 5)
        Me.ChkNoOfBills.Name = "ChkNoOfBills"
        Me.ChkNoOfBills.Size = New System.Drawing.Size(89, 20)
        Me.ChkNoOfBills.TabIndex = 743
        Me.ChkNoOfBills.Text = "NO_BILLS"
        Me.ChkNoOfBills.UseVisualStyleBackColor = False
        '
        'RadioMonthWithProduct
        '
        Me.RadioMonthWithProduct.AutoSize = True
        Me.RadioMonthWithProduct.BackColor = System.Drawing.Color.Transparent
        Me.RadioMonthWithProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.RadioMonthWithProduct.ForeColor = System.Drawing.Color.Blue
        Me.RadioMonthWithProduct.Location = New System.Drawing.Point(803, 271)
        Me.RadioMonthWithProduct.Name = "RadioMonthWithProduct"
        Me.RadioMonthWithProduct.Size = New System.Drawing.Size(214, 20)
        Me.RadioMonthWithProduct.TabIndex = 759
        Me.RadioMonthWithProduct.Text = "MONTH WITH STOCK GROUP"
        Me.RadioMonthWithProduct.UseVisualStyleBackColor = False
        '
        'RadioMonth
        '
        Me.RadioMonth.AutoSize = True
        Me.RadioMonth.BackColor = System.Drawing.Color.Transparent
        Me.RadioMonth.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.RadioMonth.ForeColor = System.Drawing.Color.Blue
        Me.RadioMonth.Location = New System.Drawing.Point(803, 357)
        Me.RadioMonth.Name = "RadioMonth"
        Me.RadioMonth.Size = New System.Drawing.Size(113, 20)
        Me.RadioMonth.TabIndex = 760
        Me.RadioMonth.Text = "MONTH WISE"
        Me.RadioMonth.UseVisualStyleBackColor = False
        '
        'CboProduct
        '
        Me.CboProduct.AllowColumnReorder = True
        Me.CboProduct.AllowDrop = True
        Me.CboProduct.AutoArrange = False
        Me.CboProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboProduct.BackgroundImageTiled = True
        Me.CboProduct.CheckBoxes = True
        Me.CboProduct.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboProduct.ForeColor = System.Drawing.Color.Blue
        Me.CboProduct.FullRowSelect = True
        Me.CboProduct.GridLines = True
        Me.CboProduct.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboProduct.LabelEdit = True
        Me.CboProduct.Location = New System.Drawing.Point(362, 209)
        Me.CboProduct.Name = "CboProduct"
        Me.CboProduct.Size = New System.Drawing.Size(423, 91)
        Me.CboProduct.TabIndex = 761
        Me.CboProduct.UseCompatibleStateImageBehavior = False
        Me.CboProduct.View = System.Windows.Forms.View.Details
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label50.ForeColor = System.Drawing.Color.Blue
        Me.Label50.Location = New System.Drawing.Point(260, 144)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(74, 19)
        Me.Label50.TabIndex = 763
        Me.Label50.Text = "BRANCH"
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(362, 139)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(228, 28)
        Me.CboBranch.TabIndex = 762
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.RadioProduct)
        Me.Panel2.Controls.Add(Me.Label50)
        Me.Panel2.Controls.Add(Me.CboBranch)
        Me.Panel2.Controls.Add(Me.CboProduct)
        Me.Panel2.Controls.Add(Me.RadioMonth)
        Me.Panel2.Controls.Add(Me.RadioMonthWithProduct)
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Controls.Add(Me.RadioCityProduct)
        Me.Panel2.Controls.Add(Me.CboCity)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.RadioDate)
        Me.Panel2.Controls.Add(Me.RadioMetal)
        Me.Panel2.Controls.Add(Me.TxtCount)
        Me.Panel2.Controls.Add(Me.RadioStockGroup)
        Me.Panel2.Controls.Add(Me.RadioCustomer)
        Me.Panel2.Controls.Add(Me.RadioCity)
        Me.Panel2.Controls.Add(Me.CmdChart)
        Me.Panel2.Controls.Add(Me.ChkSR)
        Me.Panel2.Controls.Add(Me.CboStockType)
        Me.Panel2.Controls.Add(Me.CboMetal)
        Me.Panel2.Controls.Add(Me.CmbParty)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.DtpFrDate)
        Me.Panel2.Controls.Add(Me.CmdView)
        Me.Panel2.Controls.Add(Me.CmdExit)
        Me.Panel2.Controls.Add(Me.DtpToDate)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label46)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.TxtAgeTo)
        Me.Panel2.Controls.Add(Me.TxtAgeFrom)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Location = New System.Drawing.Point(8, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1228, 607)
        Me.Panel2.TabIndex = 764
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(260, 209)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(82, 19)
        Me.Label9.TabIndex = 764
        Me.Label9.Text = "PRODUCT"
        '
        'TxtAgeTo
        '
        Me.TxtAgeTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAgeTo.Location = New System.Drawing.Point(495, 349)
        Me.TxtAgeTo.Name = "TxtAgeTo"
        Me.TxtAgeTo.Size = New System.Drawing.Size(101, 30)
        Me.TxtAgeTo.TabIndex = 767
        '
        'TxtAgeFrom
        '
        Me.TxtAgeFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAgeFrom.Location = New System.Drawing.Point(361, 349)
        Me.TxtAgeFrom.Name = "TxtAgeFrom"
        Me.TxtAgeFrom.Size = New System.Drawing.Size(101, 30)
        Me.TxtAgeFrom.TabIndex = 765
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(260, 355)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(89, 19)
        Me.Label10.TabIndex = 766
        Me.Label10.Text = "AGE FROM"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(462, 355)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(30, 19)
        Me.Label11.TabIndex = 768
        Me.Label11.Text = "TO"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(580, 121)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(80, 24)
        Me.Label29.TabIndex = 734
        Me.Label29.Text = "To Date"
        Me.Label29.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(597, 126)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 15)
        Me.Label4.TabIndex = 735
        Me.Label4.Text = "LessWt"
        Me.Label4.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(588, 126)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 15)
        Me.Label1.TabIndex = 736
        Me.Label1.Text = "GrsWeight"
        Me.Label1.Visible = False
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.Msf.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.ForeColor = System.Drawing.Color.Black
        Me.Msf.Location = New System.Drawing.Point(3, 4)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 19
        Me.Msf.Rows.Fixed = 3
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(1229, 607)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 732
        '
        'TxtCusCode
        '
        Me.TxtCusCode.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtCusCode.Location = New System.Drawing.Point(533, 132)
        Me.TxtCusCode.Name = "TxtCusCode"
        Me.TxtCusCode.Size = New System.Drawing.Size(175, 26)
        Me.TxtCusCode.TabIndex = 740
        Me.TxtCusCode.Visible = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.Chart1)
        Me.Panel3.Controls.Add(Me.TxtCusCode)
        Me.Panel3.Controls.Add(Me.Msf)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.Label29)
        Me.Panel3.Location = New System.Drawing.Point(8, -1)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(124, 62)
        Me.Panel3.TabIndex = 765
        Me.Panel3.Visible = False
        '
        'RadioProduct
        '
        Me.RadioProduct.AutoSize = True
        Me.RadioProduct.BackColor = System.Drawing.Color.Transparent
        Me.RadioProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.RadioProduct.ForeColor = System.Drawing.Color.Blue
        Me.RadioProduct.Location = New System.Drawing.Point(803, 314)
        Me.RadioProduct.Name = "RadioProduct"
        Me.RadioProduct.Size = New System.Drawing.Size(93, 20)
        Me.RadioProduct.TabIndex = 769
        Me.RadioProduct.Text = "PRODUCT"
        Me.RadioProduct.UseVisualStyleBackColor = False
        '
        'FrmCustomerTurnOverSummary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.OBVITO.My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 622)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmCustomerTurnOverSummary"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CUSTOMER TURN OVER SUMMARY"
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
