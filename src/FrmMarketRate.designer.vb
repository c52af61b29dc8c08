Partial Class FrmMarketRate
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMarketRate))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series
        Me.CboMetalV = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdView = New System.Windows.Forms.Button
        Me.ChkActive = New System.Windows.Forms.CheckBox
        Me.cmdExport = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.CboMetal = New System.Windows.Forms.ComboBox
        Me.CboKarat = New System.Windows.Forms.ComboBox
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.cmdSave = New System.Windows.Forms.Button
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.CboTouchNet = New System.Windows.Forms.ComboBox
        Me.CboBranch = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TxtRate = New System.Windows.Forms.TextBox
        Me.DtpBillDate = New System.Windows.Forms.DateTimePicker
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.CmdChart = New System.Windows.Forms.Button
        Me.LstStockType = New System.Windows.Forms.ListView
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.TxtSMS = New System.Windows.Forms.TextBox
        Me.cmdSMS = New System.Windows.Forms.Button
        Me.cmdRate = New System.Windows.Forms.Button
        Me.CmdViewS = New System.Windows.Forms.Button
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.Label10 = New System.Windows.Forms.Label
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.Label9 = New System.Windows.Forms.Label
        Me.CmdSpecialView = New System.Windows.Forms.Button
        Me.cmdMaster = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.TxtPortNo = New System.Windows.Forms.TextBox
        Me.TxtNodeNo = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.DataProduct = New System.Windows.Forms.DataGridView
        Me.MsfReport = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.DtpRecDate = New System.Windows.Forms.DateTimePicker
        Me.Label11 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart
        Me.TxtCusCode = New System.Windows.Forms.TextBox
        Me.C1FlexGrid1 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.TxtCount = New System.Windows.Forms.TextBox
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog
        Me.SKPrint1 = New System.Drawing.Printing.PrintDocument
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.SKPrint = New System.Drawing.Printing.PrintDocument
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CboMetalV
        '
        Me.CboMetalV.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboMetalV.FormattingEnabled = True
        Me.CboMetalV.Location = New System.Drawing.Point(63, 9)
        Me.CboMetalV.Name = "CboMetalV"
        Me.CboMetalV.Size = New System.Drawing.Size(205, 27)
        Me.CboMetalV.TabIndex = 308
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(8, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 16)
        Me.Label1.TabIndex = 307
        Me.Label1.Text = "METAL"
        '
        'cmdView
        '
        Me.cmdView.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdView.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdView.ForeColor = System.Drawing.Color.Blue
        Me.cmdView.Image = CType(resources.GetObject("cmdView.Image"), System.Drawing.Image)
        Me.cmdView.Location = New System.Drawing.Point(901, 404)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(87, 30)
        Me.cmdView.TabIndex = 306
        Me.cmdView.Text = "Show"
        Me.cmdView.UseVisualStyleBackColor = False
        Me.cmdView.Visible = False
        '
        'ChkActive
        '
        Me.ChkActive.AutoSize = True
        Me.ChkActive.BackColor = System.Drawing.Color.Transparent
        Me.ChkActive.Checked = True
        Me.ChkActive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkActive.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkActive.ForeColor = System.Drawing.Color.Blue
        Me.ChkActive.Location = New System.Drawing.Point(946, 236)
        Me.ChkActive.Name = "ChkActive"
        Me.ChkActive.Size = New System.Drawing.Size(88, 19)
        Me.ChkActive.TabIndex = 305
        Me.ChkActive.Text = "Active Only"
        Me.ChkActive.UseVisualStyleBackColor = False
        Me.ChkActive.Visible = False
        '
        'cmdExport
        '
        Me.cmdExport.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdExport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdExport.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExport.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExport.ForeColor = System.Drawing.Color.Blue
        Me.cmdExport.Image = CType(resources.GetObject("cmdExport.Image"), System.Drawing.Image)
        Me.cmdExport.Location = New System.Drawing.Point(1019, 236)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(87, 30)
        Me.cmdExport.TabIndex = 304
        Me.cmdExport.Text = "Export"
        Me.cmdExport.UseVisualStyleBackColor = False
        Me.cmdExport.Visible = False
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdClose.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.Blue
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.Location = New System.Drawing.Point(1166, 7)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(64, 30)
        Me.cmdClose.TabIndex = 303
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPrint.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPrint.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrint.ForeColor = System.Drawing.Color.Blue
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.Location = New System.Drawing.Point(926, 181)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(87, 30)
        Me.cmdPrint.TabIndex = 299
        Me.cmdPrint.Text = "Print"
        Me.cmdPrint.UseVisualStyleBackColor = False
        Me.cmdPrint.Visible = False
        '
        'CboMetal
        '
        Me.CboMetal.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboMetal.FormattingEnabled = True
        Me.CboMetal.Location = New System.Drawing.Point(267, 67)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Size = New System.Drawing.Size(159, 23)
        Me.CboMetal.TabIndex = 309
        '
        'CboKarat
        '
        Me.CboKarat.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboKarat.FormattingEnabled = True
        Me.CboKarat.Location = New System.Drawing.Point(457, 82)
        Me.CboKarat.Name = "CboKarat"
        Me.CboKarat.Size = New System.Drawing.Size(159, 23)
        Me.CboKarat.TabIndex = 310
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSave.Enabled = False
        Me.cmdSave.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSave.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.Blue
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.Location = New System.Drawing.Point(1099, 7)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(65, 30)
        Me.cmdSave.TabIndex = 300
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'Msf
        '
        Me.Msf.ColumnInfo = "4,0,0,0,0,115,Columns:"
        Me.Msf.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.ForeColor = System.Drawing.Color.Black
        Me.Msf.Location = New System.Drawing.Point(8, 42)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.Count = 5
        Me.Msf.Rows.DefaultSize = 23
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(1222, 467)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 298
        '
        'CboTouchNet
        '
        Me.CboTouchNet.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTouchNet.FormattingEnabled = True
        Me.CboTouchNet.Location = New System.Drawing.Point(542, 137)
        Me.CboTouchNet.Name = "CboTouchNet"
        Me.CboTouchNet.Size = New System.Drawing.Size(159, 23)
        Me.CboTouchNet.TabIndex = 311
        '
        'CboBranch
        '
        Me.CboBranch.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(490, 9)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(238, 27)
        Me.CboBranch.TabIndex = 313
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(423, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 16)
        Me.Label2.TabIndex = 312
        Me.Label2.Text = "BRANCH"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(270, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 16)
        Me.Label3.TabIndex = 314
        Me.Label3.Text = "RATE"
        '
        'TxtRate
        '
        Me.TxtRate.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtRate.Location = New System.Drawing.Point(317, 9)
        Me.TxtRate.Name = "TxtRate"
        Me.TxtRate.Size = New System.Drawing.Size(104, 26)
        Me.TxtRate.TabIndex = 315
        '
        'DtpBillDate
        '
        Me.DtpBillDate.CustomFormat = "dd/MMM/yyyy  hh:mm tt"
        Me.DtpBillDate.Enabled = False
        Me.DtpBillDate.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpBillDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpBillDate.Location = New System.Drawing.Point(910, 9)
        Me.DtpBillDate.Name = "DtpBillDate"
        Me.DtpBillDate.Size = New System.Drawing.Size(187, 26)
        Me.DtpBillDate.TabIndex = 316
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(1128, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 16)
        Me.Label4.TabIndex = 317
        Me.Label4.Text = "PRE_UPTIME"
        Me.Label4.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.CmdChart)
        Me.GroupBox3.Controls.Add(Me.LstStockType)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.TxtSMS)
        Me.GroupBox3.Controls.Add(Me.cmdSMS)
        Me.GroupBox3.Controls.Add(Me.cmdRate)
        Me.GroupBox3.Controls.Add(Me.CmdViewS)
        Me.GroupBox3.Controls.Add(Me.DtpToDate)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.DtpFrDate)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 503)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1232, 100)
        Me.GroupBox3.TabIndex = 318
        Me.GroupBox3.TabStop = False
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
        Me.CmdChart.Location = New System.Drawing.Point(746, 62)
        Me.CmdChart.Name = "CmdChart"
        Me.CmdChart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdChart.Size = New System.Drawing.Size(70, 26)
        Me.CmdChart.TabIndex = 763
        Me.CmdChart.Text = "CHART"
        Me.CmdChart.UseVisualStyleBackColor = False
        '
        'LstStockType
        '
        Me.LstStockType.AllowColumnReorder = True
        Me.LstStockType.AllowDrop = True
        Me.LstStockType.AutoArrange = False
        Me.LstStockType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstStockType.BackgroundImageTiled = True
        Me.LstStockType.CheckBoxes = True
        Me.LstStockType.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstStockType.ForeColor = System.Drawing.Color.Blue
        Me.LstStockType.FullRowSelect = True
        Me.LstStockType.GridLines = True
        Me.LstStockType.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstStockType.LabelEdit = True
        Me.LstStockType.Location = New System.Drawing.Point(822, 12)
        Me.LstStockType.Name = "LstStockType"
        Me.LstStockType.Size = New System.Drawing.Size(401, 85)
        Me.LstStockType.TabIndex = 762
        Me.LstStockType.UseCompatibleStateImageBehavior = False
        Me.LstStockType.View = System.Windows.Forms.View.Details
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(283, 67)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 16)
        Me.Label6.TabIndex = 113
        Me.Label6.Text = "TO DATE"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(10, 67)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(87, 16)
        Me.Label5.TabIndex = 112
        Me.Label5.Text = "FROM DATE"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(10, 22)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(74, 16)
        Me.Label21.TabIndex = 111
        Me.Label21.Text = "MESSAGE"
        '
        'TxtSMS
        '
        Me.TxtSMS.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSMS.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSMS.Location = New System.Drawing.Point(107, 17)
        Me.TxtSMS.Name = "TxtSMS"
        Me.TxtSMS.Size = New System.Drawing.Size(709, 26)
        Me.TxtSMS.TabIndex = 110
        '
        'cmdSMS
        '
        Me.cmdSMS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSMS.AutoEllipsis = True
        Me.cmdSMS.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdSMS.BackColor = System.Drawing.Color.Transparent
        Me.cmdSMS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSMS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSMS.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdSMS.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdSMS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSMS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSMS.ForeColor = System.Drawing.Color.Blue
        Me.cmdSMS.Location = New System.Drawing.Point(674, 62)
        Me.cmdSMS.Name = "cmdSMS"
        Me.cmdSMS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSMS.Size = New System.Drawing.Size(70, 26)
        Me.cmdSMS.TabIndex = 109
        Me.cmdSMS.Text = "SMS"
        Me.cmdSMS.UseVisualStyleBackColor = False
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
        Me.cmdRate.Location = New System.Drawing.Point(602, 62)
        Me.cmdRate.Name = "cmdRate"
        Me.cmdRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRate.Size = New System.Drawing.Size(70, 26)
        Me.cmdRate.TabIndex = 108
        Me.cmdRate.Text = "RATE"
        Me.cmdRate.UseVisualStyleBackColor = False
        '
        'CmdViewS
        '
        Me.CmdViewS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdViewS.AutoEllipsis = True
        Me.CmdViewS.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdViewS.BackColor = System.Drawing.Color.Transparent
        Me.CmdViewS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdViewS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdViewS.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdViewS.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdViewS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdViewS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdViewS.ForeColor = System.Drawing.Color.Blue
        Me.CmdViewS.Location = New System.Drawing.Point(530, 62)
        Me.CmdViewS.Name = "CmdViewS"
        Me.CmdViewS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdViewS.Size = New System.Drawing.Size(70, 26)
        Me.CmdViewS.TabIndex = 101
        Me.CmdViewS.Text = "&VIEW"
        Me.CmdViewS.UseVisualStyleBackColor = False
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(355, 62)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(170, 26)
        Me.DtpToDate.TabIndex = 105
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(85, 279)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(67, 16)
        Me.Label10.TabIndex = 104
        Me.Label10.Text = "TO DATE"
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(107, 62)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(170, 26)
        Me.DtpFrDate.TabIndex = 103
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(85, 239)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(87, 16)
        Me.Label9.TabIndex = 102
        Me.Label9.Text = "FROM DATE"
        '
        'CmdSpecialView
        '
        Me.CmdSpecialView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSpecialView.AutoEllipsis = True
        Me.CmdSpecialView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdSpecialView.BackColor = System.Drawing.Color.Transparent
        Me.CmdSpecialView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSpecialView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSpecialView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdSpecialView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSpecialView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSpecialView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSpecialView.ForeColor = System.Drawing.Color.Blue
        Me.CmdSpecialView.Location = New System.Drawing.Point(1019, 257)
        Me.CmdSpecialView.Name = "CmdSpecialView"
        Me.CmdSpecialView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSpecialView.Size = New System.Drawing.Size(92, 257)
        Me.CmdSpecialView.TabIndex = 107
        Me.CmdSpecialView.Text = "SPECIAL"
        Me.CmdSpecialView.UseVisualStyleBackColor = False
        Me.CmdSpecialView.Visible = False
        '
        'cmdMaster
        '
        Me.cmdMaster.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMaster.AutoEllipsis = True
        Me.cmdMaster.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdMaster.BackColor = System.Drawing.Color.Transparent
        Me.cmdMaster.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdMaster.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMaster.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdMaster.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdMaster.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdMaster.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMaster.ForeColor = System.Drawing.Color.Blue
        Me.cmdMaster.Location = New System.Drawing.Point(960, 172)
        Me.cmdMaster.Name = "cmdMaster"
        Me.cmdMaster.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMaster.Size = New System.Drawing.Size(92, 257)
        Me.cmdMaster.TabIndex = 106
        Me.cmdMaster.Text = "MASTER"
        Me.cmdMaster.UseVisualStyleBackColor = False
        Me.cmdMaster.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(874, 250)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(78, 16)
        Me.Label8.TabIndex = 117
        Me.Label8.Text = "SMS PORT"
        Me.Label8.Visible = False
        '
        'TxtPortNo
        '
        Me.TxtPortNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPortNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPortNo.Location = New System.Drawing.Point(974, 246)
        Me.TxtPortNo.Name = "TxtPortNo"
        Me.TxtPortNo.Size = New System.Drawing.Size(78, 26)
        Me.TxtPortNo.TabIndex = 115
        Me.TxtPortNo.Visible = False
        '
        'TxtNodeNo
        '
        Me.TxtNodeNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNodeNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNodeNo.Location = New System.Drawing.Point(974, 204)
        Me.TxtNodeNo.Name = "TxtNodeNo"
        Me.TxtNodeNo.Size = New System.Drawing.Size(145, 26)
        Me.TxtNodeNo.TabIndex = 114
        Me.TxtNodeNo.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(874, 210)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(79, 16)
        Me.Label7.TabIndex = 116
        Me.Label7.Text = "SMS NODE"
        Me.Label7.Visible = False
        '
        'DataProduct
        '
        Me.DataProduct.AllowUserToDeleteRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.PowderBlue
        Me.DataProduct.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DataProduct.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataProduct.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataProduct.GridColor = System.Drawing.Color.WhiteSmoke
        Me.DataProduct.Location = New System.Drawing.Point(611, 181)
        Me.DataProduct.Name = "DataProduct"
        Me.DataProduct.ReadOnly = True
        Me.DataProduct.Size = New System.Drawing.Size(13, 19)
        Me.DataProduct.TabIndex = 319
        Me.DataProduct.Visible = False
        '
        'MsfReport
        '
        Me.MsfReport.ColumnInfo = "4,0,0,0,0,115,Columns:"
        Me.MsfReport.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfReport.ForeColor = System.Drawing.Color.Black
        Me.MsfReport.Location = New System.Drawing.Point(4, 0)
        Me.MsfReport.Name = "MsfReport"
        Me.MsfReport.Rows.Count = 5
        Me.MsfReport.Rows.DefaultSize = 23
        Me.MsfReport.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfReport.Size = New System.Drawing.Size(25, 11)
        Me.MsfReport.StyleInfo = resources.GetString("MsfReport.StyleInfo")
        Me.MsfReport.TabIndex = 320
        Me.MsfReport.Visible = False
        '
        'DtpRecDate
        '
        Me.DtpRecDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpRecDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpRecDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpRecDate.Location = New System.Drawing.Point(777, 9)
        Me.DtpRecDate.Name = "DtpRecDate"
        Me.DtpRecDate.Size = New System.Drawing.Size(131, 26)
        Me.DtpRecDate.TabIndex = 321
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(730, 14)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(45, 16)
        Me.Label11.TabIndex = 322
        Me.Label11.Text = "DATE"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.Chart1)
        Me.Panel3.Controls.Add(Me.TxtCusCode)
        Me.Panel3.Controls.Add(Me.C1FlexGrid1)
        Me.Panel3.Controls.Add(Me.Label12)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.Label29)
        Me.Panel3.Location = New System.Drawing.Point(8, -1)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(124, 62)
        Me.Panel3.TabIndex = 766
        Me.Panel3.Visible = False
        '
        'Chart1
        '
        Me.Chart1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        ChartArea1.AxisX.Interval = 1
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
        'TxtCusCode
        '
        Me.TxtCusCode.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtCusCode.Location = New System.Drawing.Point(533, 132)
        Me.TxtCusCode.Name = "TxtCusCode"
        Me.TxtCusCode.Size = New System.Drawing.Size(175, 26)
        Me.TxtCusCode.TabIndex = 740
        Me.TxtCusCode.Visible = False
        '
        'C1FlexGrid1
        '
        Me.C1FlexGrid1.AllowEditing = False
        Me.C1FlexGrid1.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.C1FlexGrid1.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C1FlexGrid1.ForeColor = System.Drawing.Color.Black
        Me.C1FlexGrid1.Location = New System.Drawing.Point(3, 4)
        Me.C1FlexGrid1.Name = "C1FlexGrid1"
        Me.C1FlexGrid1.Rows.DefaultSize = 19
        Me.C1FlexGrid1.Rows.Fixed = 3
        Me.C1FlexGrid1.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.C1FlexGrid1.Size = New System.Drawing.Size(1229, 607)
        Me.C1FlexGrid1.StyleInfo = resources.GetString("C1FlexGrid1.StyleInfo")
        Me.C1FlexGrid1.TabIndex = 732
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(588, 126)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(64, 15)
        Me.Label12.TabIndex = 736
        Me.Label12.Text = "GrsWeight"
        Me.Label12.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(597, 126)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(47, 15)
        Me.Label13.TabIndex = 735
        Me.Label13.Text = "LessWt"
        Me.Label13.Visible = False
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
        'TxtCount
        '
        Me.TxtCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCount.Location = New System.Drawing.Point(587, 290)
        Me.TxtCount.Name = "TxtCount"
        Me.TxtCount.Size = New System.Drawing.Size(60, 30)
        Me.TxtCount.TabIndex = 767
        Me.TxtCount.Visible = False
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
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'FrmMarketRate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1234, 611)
        Me.Controls.Add(Me.TxtCount)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.MsfReport)
        Me.Controls.Add(Me.DataProduct)
        Me.Controls.Add(Me.DtpBillDate)
        Me.Controls.Add(Me.TxtRate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CboBranch)
        Me.Controls.Add(Me.CboMetalV)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.CboTouchNet)
        Me.Controls.Add(Me.CboKarat)
        Me.Controls.Add(Me.CboMetal)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TxtPortNo)
        Me.Controls.Add(Me.TxtNodeNo)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.DtpRecDate)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.CmdSpecialView)
        Me.Controls.Add(Me.cmdExport)
        Me.Controls.Add(Me.ChkActive)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdMaster)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmdView)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmMarketRate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MARKET RATE"
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.DataProduct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
