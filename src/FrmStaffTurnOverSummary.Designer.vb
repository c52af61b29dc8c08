Partial Class FrmStaffTurnOverSummary
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmStaffTurnOverSummary))
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Me.TxtCusCode = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.CboMetal = New System.Windows.Forms.ComboBox()
        Me.CmbParty = New System.Windows.Forms.ComboBox()
        Me.CboStockType = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.CmdChart = New System.Windows.Forms.Button()
        Me.ChkSR = New System.Windows.Forms.CheckBox()
        Me.RadioProduct = New System.Windows.Forms.RadioButton()
        Me.RadioSalesMan = New System.Windows.Forms.RadioButton()
        Me.TxtCount = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ChkRefID = New System.Windows.Forms.CheckBox()
        Me.cmdChartPrint = New System.Windows.Forms.Button()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CboWeight = New System.Windows.Forms.ComboBox()
        Me.RadioStockGroup = New System.Windows.Forms.RadioButton()
        Me.ChkHome = New System.Windows.Forms.CheckBox()
        Me.CboPcs = New System.Windows.Forms.ComboBox()
        Me.ChkBranch = New System.Windows.Forms.CheckBox()
        Me.ChkSpl = New System.Windows.Forms.CheckBox()
        Me.LstBranch = New System.Windows.Forms.ListView()
        Me.ChkSalesIncentive = New System.Windows.Forms.CheckBox()
        Me.ChkStaffDepartment = New System.Windows.Forms.CheckBox()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TxtCusCode
        '
        Me.TxtCusCode.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtCusCode.Location = New System.Drawing.Point(535, 312)
        Me.TxtCusCode.Name = "TxtCusCode"
        Me.TxtCusCode.Size = New System.Drawing.Size(175, 26)
        Me.TxtCusCode.TabIndex = 346
        Me.TxtCusCode.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(12, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 19)
        Me.Label3.TabIndex = 342
        Me.Label3.Text = "STAFF"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(404, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 19)
        Me.Label5.TabIndex = 341
        Me.Label5.Text = "METAL"
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(93, 12)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(138, 26)
        Me.DtpFrDate.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(590, 306)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 15)
        Me.Label1.TabIndex = 339
        Me.Label1.Text = "GrsWeight"
        Me.Label1.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(599, 306)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 15)
        Me.Label4.TabIndex = 338
        Me.Label4.Text = "LessWt"
        Me.Label4.Visible = False
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(582, 301)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(80, 24)
        Me.Label29.TabIndex = 337
        Me.Label29.Text = "To Date"
        Me.Label29.Visible = False
        '
        'CmdView
        '
        Me.CmdView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        Me.CmdView.Location = New System.Drawing.Point(704, 108)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(95, 25)
        Me.CmdView.TabIndex = 6
        Me.CmdView.Text = "&VIEW"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'CmdExit
        '
        Me.CmdExit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        Me.CmdExit.Location = New System.Drawing.Point(897, 108)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(95, 25)
        Me.CmdExit.TabIndex = 7
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(266, 12)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(138, 26)
        Me.DtpToDate.TabIndex = 1
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.Msf.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.ForeColor = System.Drawing.Color.Black
        Me.Msf.Location = New System.Drawing.Point(8, 152)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 19
        Me.Msf.Rows.Fixed = 3
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.Msf.Size = New System.Drawing.Size(1229, 450)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 335
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(12, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 19)
        Me.Label2.TabIndex = 340
        Me.Label2.Text = "FROM"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(232, 16)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(30, 19)
        Me.Label46.TabIndex = 336
        Me.Label46.Text = "TO"
        '
        'CboMetal
        '
        Me.CboMetal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboMetal.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMetal.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboMetal.FormattingEnabled = True
        Me.CboMetal.Location = New System.Drawing.Point(466, 12)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Size = New System.Drawing.Size(227, 27)
        Me.CboMetal.TabIndex = 3
        '
        'CmbParty
        '
        Me.CmbParty.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CmbParty.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbParty.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(93, 53)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(294, 27)
        Me.CmbParty.TabIndex = 5
        '
        'CboStockType
        '
        Me.CboStockType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboStockType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboStockType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStockType.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboStockType.FormattingEnabled = True
        Me.CboStockType.Location = New System.Drawing.Point(814, 12)
        Me.CboStockType.Name = "CboStockType"
        Me.CboStockType.Size = New System.Drawing.Size(423, 27)
        Me.CboStockType.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(704, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 19)
        Me.Label6.TabIndex = 724
        Me.Label6.Text = "STOCK TYPE"
        '
        'Chart1
        '
        Me.Chart1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        Me.Chart1.Location = New System.Drawing.Point(8, 152)
        Me.Chart1.Name = "Chart1"
        Series1.ChartArea = "ChartArea1"
        Series1.Legend = "Legend1"
        Series1.Name = "Series1"
        Me.Chart1.Series.Add(Series1)
        Me.Chart1.Size = New System.Drawing.Size(1229, 450)
        Me.Chart1.TabIndex = 746
        Me.Chart1.Text = "Chart1"
        Me.Chart1.Visible = False
        '
        'CmdChart
        '
        Me.CmdChart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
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
        Me.CmdChart.Location = New System.Drawing.Point(800, 108)
        Me.CmdChart.Name = "CmdChart"
        Me.CmdChart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdChart.Size = New System.Drawing.Size(95, 25)
        Me.CmdChart.TabIndex = 745
        Me.CmdChart.Text = "&CHART"
        Me.CmdChart.UseVisualStyleBackColor = False
        '
        'ChkSR
        '
        Me.ChkSR.AutoSize = True
        Me.ChkSR.BackColor = System.Drawing.Color.Transparent
        Me.ChkSR.Checked = True
        Me.ChkSR.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkSR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ChkSR.ForeColor = System.Drawing.Color.Blue
        Me.ChkSR.Location = New System.Drawing.Point(880, 56)
        Me.ChkSR.Name = "ChkSR"
        Me.ChkSR.Size = New System.Drawing.Size(75, 20)
        Me.ChkSR.TabIndex = 747
        Me.ChkSR.Text = "With SR"
        Me.ChkSR.UseVisualStyleBackColor = False
        '
        'RadioProduct
        '
        Me.RadioProduct.AutoSize = True
        Me.RadioProduct.BackColor = System.Drawing.Color.Transparent
        Me.RadioProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.RadioProduct.ForeColor = System.Drawing.Color.Blue
        Me.RadioProduct.Location = New System.Drawing.Point(1106, 56)
        Me.RadioProduct.Name = "RadioProduct"
        Me.RadioProduct.Size = New System.Drawing.Size(130, 20)
        Me.RadioProduct.TabIndex = 749
        Me.RadioProduct.Text = "PRODUCT WISE"
        Me.RadioProduct.UseVisualStyleBackColor = False
        '
        'RadioSalesMan
        '
        Me.RadioSalesMan.AutoSize = True
        Me.RadioSalesMan.BackColor = System.Drawing.Color.Transparent
        Me.RadioSalesMan.Checked = True
        Me.RadioSalesMan.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.RadioSalesMan.ForeColor = System.Drawing.Color.Blue
        Me.RadioSalesMan.Location = New System.Drawing.Point(961, 56)
        Me.RadioSalesMan.Name = "RadioSalesMan"
        Me.RadioSalesMan.Size = New System.Drawing.Size(139, 20)
        Me.RadioSalesMan.TabIndex = 748
        Me.RadioSalesMan.TabStop = True
        Me.RadioSalesMan.Text = "SALES MAN WISE"
        Me.RadioSalesMan.UseVisualStyleBackColor = False
        '
        'TxtCount
        '
        Me.TxtCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCount.Location = New System.Drawing.Point(814, 51)
        Me.TxtCount.Name = "TxtCount"
        Me.TxtCount.Size = New System.Drawing.Size(60, 30)
        Me.TxtCount.TabIndex = 750
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(704, 57)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(93, 19)
        Me.Label7.TabIndex = 751
        Me.Label7.Text = "SHOW NOS"
        '
        'ChkRefID
        '
        Me.ChkRefID.AutoSize = True
        Me.ChkRefID.BackColor = System.Drawing.Color.Transparent
        Me.ChkRefID.Font = New System.Drawing.Font("Times New Roman", 8.0!)
        Me.ChkRefID.ForeColor = System.Drawing.Color.Blue
        Me.ChkRefID.Location = New System.Drawing.Point(287, 95)
        Me.ChkRefID.Name = "ChkRefID"
        Me.ChkRefID.Size = New System.Drawing.Size(117, 18)
        Me.ChkRefID.TabIndex = 777
        Me.ChkRefID.Text = "REFRENCE STAFF"
        Me.ChkRefID.UseVisualStyleBackColor = False
        '
        'cmdChartPrint
        '
        Me.cmdChartPrint.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdChartPrint.AutoEllipsis = True
        Me.cmdChartPrint.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdChartPrint.BackColor = System.Drawing.Color.Transparent
        Me.cmdChartPrint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdChartPrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdChartPrint.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdChartPrint.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdChartPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdChartPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdChartPrint.ForeColor = System.Drawing.Color.Blue
        Me.cmdChartPrint.Location = New System.Drawing.Point(994, 108)
        Me.cmdChartPrint.Name = "cmdChartPrint"
        Me.cmdChartPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdChartPrint.Size = New System.Drawing.Size(109, 25)
        Me.cmdChartPrint.TabIndex = 778
        Me.cmdChartPrint.Text = "CHART PRINT"
        Me.cmdChartPrint.UseVisualStyleBackColor = False
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(12, 98)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(67, 16)
        Me.Label9.TabIndex = 780
        Me.Label9.Text = "BASE ON"
        '
        'CboWeight
        '
        Me.CboWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboWeight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboWeight.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboWeight.FormattingEnabled = True
        Me.CboWeight.Location = New System.Drawing.Point(93, 92)
        Me.CboWeight.Name = "CboWeight"
        Me.CboWeight.Size = New System.Drawing.Size(126, 24)
        Me.CboWeight.TabIndex = 779
        '
        'RadioStockGroup
        '
        Me.RadioStockGroup.AutoSize = True
        Me.RadioStockGroup.BackColor = System.Drawing.Color.Transparent
        Me.RadioStockGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.RadioStockGroup.ForeColor = System.Drawing.Color.Blue
        Me.RadioStockGroup.Location = New System.Drawing.Point(961, 82)
        Me.RadioStockGroup.Name = "RadioStockGroup"
        Me.RadioStockGroup.Size = New System.Drawing.Size(123, 20)
        Me.RadioStockGroup.TabIndex = 781
        Me.RadioStockGroup.Text = "STOCK GROUP"
        Me.RadioStockGroup.UseVisualStyleBackColor = False
        '
        'ChkHome
        '
        Me.ChkHome.AutoSize = True
        Me.ChkHome.BackColor = System.Drawing.Color.Transparent
        Me.ChkHome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ChkHome.ForeColor = System.Drawing.Color.Blue
        Me.ChkHome.Location = New System.Drawing.Point(1106, 82)
        Me.ChkHome.Name = "ChkHome"
        Me.ChkHome.Size = New System.Drawing.Size(67, 20)
        Me.ChkHome.TabIndex = 782
        Me.ChkHome.Text = "HOME"
        Me.ChkHome.UseVisualStyleBackColor = False
        '
        'CboPcs
        '
        Me.CboPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPcs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboPcs.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPcs.FormattingEnabled = True
        Me.CboPcs.Location = New System.Drawing.Point(222, 92)
        Me.CboPcs.Name = "CboPcs"
        Me.CboPcs.Size = New System.Drawing.Size(62, 24)
        Me.CboPcs.TabIndex = 783
        '
        'ChkBranch
        '
        Me.ChkBranch.AutoSize = True
        Me.ChkBranch.BackColor = System.Drawing.Color.Transparent
        Me.ChkBranch.ForeColor = System.Drawing.Color.Blue
        Me.ChkBranch.Location = New System.Drawing.Point(389, 59)
        Me.ChkBranch.Name = "ChkBranch"
        Me.ChkBranch.Size = New System.Drawing.Size(15, 14)
        Me.ChkBranch.TabIndex = 784
        Me.ChkBranch.UseVisualStyleBackColor = False
        '
        'ChkSpl
        '
        Me.ChkSpl.AutoSize = True
        Me.ChkSpl.BackColor = System.Drawing.Color.Transparent
        Me.ChkSpl.Font = New System.Drawing.Font("Times New Roman", 8.0!)
        Me.ChkSpl.ForeColor = System.Drawing.Color.Blue
        Me.ChkSpl.Location = New System.Drawing.Point(880, 83)
        Me.ChkSpl.Name = "ChkSpl"
        Me.ChkSpl.Size = New System.Drawing.Size(71, 18)
        Me.ChkSpl.TabIndex = 785
        Me.ChkSpl.Text = "SPECIAL"
        Me.ChkSpl.UseVisualStyleBackColor = False
        '
        'LstBranch
        '
        Me.LstBranch.AllowColumnReorder = True
        Me.LstBranch.AllowDrop = True
        Me.LstBranch.AutoArrange = False
        Me.LstBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstBranch.BackgroundImageTiled = True
        Me.LstBranch.CheckBoxes = True
        Me.LstBranch.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstBranch.ForeColor = System.Drawing.Color.Blue
        Me.LstBranch.FullRowSelect = True
        Me.LstBranch.GridLines = True
        Me.LstBranch.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstBranch.LabelEdit = True
        Me.LstBranch.Location = New System.Drawing.Point(407, 53)
        Me.LstBranch.Name = "LstBranch"
        Me.LstBranch.Size = New System.Drawing.Size(286, 93)
        Me.LstBranch.TabIndex = 786
        Me.LstBranch.UseCompatibleStateImageBehavior = False
        Me.LstBranch.View = System.Windows.Forms.View.Details
        '
        'ChkSalesIncentive
        '
        Me.ChkSalesIncentive.AutoSize = True
        Me.ChkSalesIncentive.BackColor = System.Drawing.Color.Transparent
        Me.ChkSalesIncentive.Font = New System.Drawing.Font("Times New Roman", 8.0!)
        Me.ChkSalesIncentive.ForeColor = System.Drawing.Color.Blue
        Me.ChkSalesIncentive.Location = New System.Drawing.Point(704, 85)
        Me.ChkSalesIncentive.Name = "ChkSalesIncentive"
        Me.ChkSalesIncentive.Size = New System.Drawing.Size(121, 18)
        Me.ChkSalesIncentive.TabIndex = 787
        Me.ChkSalesIncentive.Text = "SALES INCENTIVE"
        Me.ChkSalesIncentive.UseVisualStyleBackColor = False
        '
        'ChkStaffDepartment
        '
        Me.ChkStaffDepartment.AutoSize = True
        Me.ChkStaffDepartment.BackColor = System.Drawing.Color.Transparent
        Me.ChkStaffDepartment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ChkStaffDepartment.ForeColor = System.Drawing.Color.Blue
        Me.ChkStaffDepartment.Location = New System.Drawing.Point(1106, 110)
        Me.ChkStaffDepartment.Name = "ChkStaffDepartment"
        Me.ChkStaffDepartment.Size = New System.Drawing.Size(168, 20)
        Me.ChkStaffDepartment.TabIndex = 788
        Me.ChkStaffDepartment.Text = "STAFF DEPARTMENT"
        Me.ChkStaffDepartment.UseVisualStyleBackColor = False
        '
        'FrmStaffTurnOverSummary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 621)
        Me.Controls.Add(Me.ChkSalesIncentive)
        Me.Controls.Add(Me.LstBranch)
        Me.Controls.Add(Me.ChkSpl)
        Me.Controls.Add(Me.CboPcs)
        Me.Controls.Add(Me.ChkHome)
        Me.Controls.Add(Me.RadioStockGroup)
        Me.Controls.Add(Me.CboWeight)
        Me.Controls.Add(Me.cmdChartPrint)
        Me.Controls.Add(Me.ChkRefID)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TxtCount)
        Me.Controls.Add(Me.RadioProduct)
        Me.Controls.Add(Me.RadioSalesMan)
        Me.Controls.Add(Me.ChkSR)
        Me.Controls.Add(Me.Chart1)
        Me.Controls.Add(Me.CmdChart)
        Me.Controls.Add(Me.CboStockType)
        Me.Controls.Add(Me.CboMetal)
        Me.Controls.Add(Me.CmbParty)
        Me.Controls.Add(Me.TxtCusCode)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.DtpFrDate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.CmdView)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.DtpToDate)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ChkBranch)
        Me.Controls.Add(Me.ChkStaffDepartment)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmStaffTurnOverSummary"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "STAFF TURN OVERSUMMARY"
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
