Partial Class FrmCustomerVisitReport
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCustomerVisitReport))
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Me.LstArea = New System.Windows.Forms.ListView()
        Me.LstCity = New System.Windows.Forms.ListView()
        Me.LstCell = New System.Windows.Forms.ListView()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CboStockType = New System.Windows.Forms.ComboBox()
        Me.CboMetal = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.CmdView = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.ChkDetails = New System.Windows.Forms.CheckBox()
        Me.PanelStickerPrint = New System.Windows.Forms.Panel()
        Me.LstSticker = New System.Windows.Forms.ListView()
        Me.TxtFont1 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TxtFontSize = New System.Windows.Forms.TextBox()
        Me.TxtLeft = New System.Windows.Forms.TextBox()
        Me.TxtTop = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TxtFont = New System.Windows.Forms.TextBox()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.CmdStickerPrint = New System.Windows.Forms.Button()
        Me.TxtNoLinesPrintPerPageH = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TxtNoLettersPerLblV = New System.Windows.Forms.TextBox()
        Me.TxtNoSpacePerLblV = New System.Windows.Forms.TextBox()
        Me.TxtNoSpacePerLblH = New System.Windows.Forms.TextBox()
        Me.TxtNoLinesPerLblH = New System.Windows.Forms.TextBox()
        Me.TxtNoLinesPerPageH = New System.Windows.Forms.TextBox()
        Me.TxtNoLblPerPageH = New System.Windows.Forms.TextBox()
        Me.TxtNoLblPerPageV = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog()
        Me.SKPrint = New System.Drawing.Printing.PrintDocument()
        Me.SKPrint1 = New System.Drawing.Printing.PrintDocument()
        Me.ChkProductWise = New System.Windows.Forms.CheckBox()
        Me.CmdChart = New System.Windows.Forms.Button()
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.TxtCount = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ChkCity = New System.Windows.Forms.CheckBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.C1FlexGrid1 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TxtCusCode = New System.Windows.Forms.TextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdChartPrint = New System.Windows.Forms.Button()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelStickerPrint.SuspendLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1FlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LstArea
        '
        Me.LstArea.AllowColumnReorder = True
        Me.LstArea.AllowDrop = True
        Me.LstArea.AutoArrange = False
        Me.LstArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstArea.BackgroundImageTiled = True
        Me.LstArea.CheckBoxes = True
        Me.LstArea.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstArea.ForeColor = System.Drawing.Color.Blue
        Me.LstArea.FullRowSelect = True
        Me.LstArea.GridLines = True
        Me.LstArea.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstArea.LabelEdit = True
        Me.LstArea.Location = New System.Drawing.Point(4, 39)
        Me.LstArea.Name = "LstArea"
        Me.LstArea.Size = New System.Drawing.Size(491, 416)
        Me.LstArea.TabIndex = 0
        Me.LstArea.UseCompatibleStateImageBehavior = False
        Me.LstArea.View = System.Windows.Forms.View.Details
        '
        'LstCity
        '
        Me.LstCity.AllowColumnReorder = True
        Me.LstCity.AllowDrop = True
        Me.LstCity.AutoArrange = False
        Me.LstCity.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstCity.BackgroundImageTiled = True
        Me.LstCity.CheckBoxes = True
        Me.LstCity.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstCity.ForeColor = System.Drawing.Color.Blue
        Me.LstCity.FullRowSelect = True
        Me.LstCity.GridLines = True
        Me.LstCity.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstCity.LabelEdit = True
        Me.LstCity.Location = New System.Drawing.Point(499, 39)
        Me.LstCity.Name = "LstCity"
        Me.LstCity.Size = New System.Drawing.Size(497, 416)
        Me.LstCity.TabIndex = 1
        Me.LstCity.UseCompatibleStateImageBehavior = False
        Me.LstCity.View = System.Windows.Forms.View.Details
        '
        'LstCell
        '
        Me.LstCell.AllowColumnReorder = True
        Me.LstCell.AllowDrop = True
        Me.LstCell.AutoArrange = False
        Me.LstCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstCell.BackgroundImageTiled = True
        Me.LstCell.CheckBoxes = True
        Me.LstCell.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstCell.ForeColor = System.Drawing.Color.Blue
        Me.LstCell.FullRowSelect = True
        Me.LstCell.GridLines = True
        Me.LstCell.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LstCell.LabelEdit = True
        Me.LstCell.Location = New System.Drawing.Point(522, 272)
        Me.LstCell.Name = "LstCell"
        Me.LstCell.Size = New System.Drawing.Size(491, 127)
        Me.LstCell.TabIndex = 1
        Me.LstCell.UseCompatibleStateImageBehavior = False
        Me.LstCell.View = System.Windows.Forms.View.Details
        Me.LstCell.Visible = False
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(27, 250)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(491, 19)
        Me.Label32.TabIndex = 406
        Me.Label32.Text = "BRANCH"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label32.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(522, 250)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(491, 19)
        Me.Label1.TabIndex = 407
        Me.Label1.Text = "CELL"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label1.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(4, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(491, 19)
        Me.Label2.TabIndex = 408
        Me.Label2.Text = "AREA"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(499, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(491, 19)
        Me.Label3.TabIndex = 409
        Me.Label3.Text = "CITY"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CboStockType
        '
        Me.CboStockType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboStockType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboStockType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStockType.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboStockType.FormattingEnabled = True
        Me.CboStockType.Location = New System.Drawing.Point(895, 564)
        Me.CboStockType.Name = "CboStockType"
        Me.CboStockType.Size = New System.Drawing.Size(423, 27)
        Me.CboStockType.TabIndex = 745
        Me.CboStockType.Visible = False
        '
        'CboMetal
        '
        Me.CboMetal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboMetal.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMetal.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboMetal.FormattingEnabled = True
        Me.CboMetal.Location = New System.Drawing.Point(895, 532)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Size = New System.Drawing.Size(423, 27)
        Me.CboMetal.TabIndex = 744
        Me.CboMetal.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(793, 536)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 19)
        Me.Label5.TabIndex = 750
        Me.Label5.Text = "METAL"
        Me.Label5.Visible = False
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(320, 515)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(175, 26)
        Me.DtpFrDate.TabIndex = 3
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
        Me.CmdView.Location = New System.Drawing.Point(568, 553)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(87, 30)
        Me.CmdView.TabIndex = 5
        Me.CmdView.Text = "&View"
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
        Me.CmdExit.Location = New System.Drawing.Point(657, 553)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(87, 30)
        Me.CmdExit.TabIndex = 6
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(568, 515)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(175, 26)
        Me.DtpToDate.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(218, 519)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 19)
        Me.Label4.TabIndex = 749
        Me.Label4.Text = "FROM DATE"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(499, 519)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(72, 19)
        Me.Label46.TabIndex = 748
        Me.Label46.Text = "TO DATE"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(793, 568)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 19)
        Me.Label6.TabIndex = 751
        Me.Label6.Text = "STOCK TYPE"
        Me.Label6.Visible = False
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.Msf.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.ForeColor = System.Drawing.Color.Black
        Me.Msf.Location = New System.Drawing.Point(13, 3)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 19
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ColumnRange
        Me.Msf.Size = New System.Drawing.Size(122, 60)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 752
        Me.Msf.Visible = False
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label50.ForeColor = System.Drawing.Color.Blue
        Me.Label50.Location = New System.Drawing.Point(218, 478)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(74, 19)
        Me.Label50.TabIndex = 754
        Me.Label50.Text = "BRANCH"
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(320, 473)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(423, 28)
        Me.CboBranch.TabIndex = 2
        '
        'ChkDetails
        '
        Me.ChkDetails.AutoSize = True
        Me.ChkDetails.BackColor = System.Drawing.Color.Transparent
        Me.ChkDetails.ForeColor = System.Drawing.Color.Blue
        Me.ChkDetails.Location = New System.Drawing.Point(471, 301)
        Me.ChkDetails.Name = "ChkDetails"
        Me.ChkDetails.Size = New System.Drawing.Size(58, 17)
        Me.ChkDetails.TabIndex = 755
        Me.ChkDetails.Text = "Details"
        Me.ChkDetails.UseVisualStyleBackColor = False
        Me.ChkDetails.Visible = False
        '
        'PanelStickerPrint
        '
        Me.PanelStickerPrint.BackColor = System.Drawing.Color.Transparent
        Me.PanelStickerPrint.Controls.Add(Me.LstSticker)
        Me.PanelStickerPrint.Controls.Add(Me.TxtFont1)
        Me.PanelStickerPrint.Controls.Add(Me.Label23)
        Me.PanelStickerPrint.Controls.Add(Me.TxtFontSize)
        Me.PanelStickerPrint.Controls.Add(Me.TxtLeft)
        Me.PanelStickerPrint.Controls.Add(Me.TxtTop)
        Me.PanelStickerPrint.Controls.Add(Me.Label21)
        Me.PanelStickerPrint.Controls.Add(Me.TxtFont)
        Me.PanelStickerPrint.Controls.Add(Me.cmdClose)
        Me.PanelStickerPrint.Controls.Add(Me.CmdStickerPrint)
        Me.PanelStickerPrint.Controls.Add(Me.TxtNoLinesPrintPerPageH)
        Me.PanelStickerPrint.Controls.Add(Me.Label20)
        Me.PanelStickerPrint.Controls.Add(Me.TxtNoLettersPerLblV)
        Me.PanelStickerPrint.Controls.Add(Me.TxtNoSpacePerLblV)
        Me.PanelStickerPrint.Controls.Add(Me.TxtNoSpacePerLblH)
        Me.PanelStickerPrint.Controls.Add(Me.TxtNoLinesPerLblH)
        Me.PanelStickerPrint.Controls.Add(Me.TxtNoLinesPerPageH)
        Me.PanelStickerPrint.Controls.Add(Me.TxtNoLblPerPageH)
        Me.PanelStickerPrint.Controls.Add(Me.TxtNoLblPerPageV)
        Me.PanelStickerPrint.Controls.Add(Me.Label19)
        Me.PanelStickerPrint.Controls.Add(Me.Label18)
        Me.PanelStickerPrint.Controls.Add(Me.Label15)
        Me.PanelStickerPrint.Controls.Add(Me.Label14)
        Me.PanelStickerPrint.Controls.Add(Me.Label10)
        Me.PanelStickerPrint.Controls.Add(Me.Label11)
        Me.PanelStickerPrint.Controls.Add(Me.Label16)
        Me.PanelStickerPrint.Controls.Add(Me.Label17)
        Me.PanelStickerPrint.Controls.Add(Me.Label22)
        Me.PanelStickerPrint.Location = New System.Drawing.Point(209, 223)
        Me.PanelStickerPrint.Name = "PanelStickerPrint"
        Me.PanelStickerPrint.Size = New System.Drawing.Size(583, 172)
        Me.PanelStickerPrint.TabIndex = 756
        Me.PanelStickerPrint.Visible = False
        '
        'LstSticker
        '
        Me.LstSticker.AllowColumnReorder = True
        Me.LstSticker.AllowDrop = True
        Me.LstSticker.AutoArrange = False
        Me.LstSticker.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LstSticker.BackgroundImageTiled = True
        Me.LstSticker.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstSticker.ForeColor = System.Drawing.Color.Black
        Me.LstSticker.FullRowSelect = True
        Me.LstSticker.GridLines = True
        Me.LstSticker.LabelEdit = True
        Me.LstSticker.Location = New System.Drawing.Point(265, 41)
        Me.LstSticker.MultiSelect = False
        Me.LstSticker.Name = "LstSticker"
        Me.LstSticker.Size = New System.Drawing.Size(52, 90)
        Me.LstSticker.TabIndex = 190
        Me.LstSticker.UseCompatibleStateImageBehavior = False
        Me.LstSticker.View = System.Windows.Forms.View.Details
        Me.LstSticker.Visible = False
        '
        'TxtFont1
        '
        Me.TxtFont1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFont1.Font = New System.Drawing.Font("Monotype Corsiva", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFont1.Location = New System.Drawing.Point(264, 71)
        Me.TxtFont1.Name = "TxtFont1"
        Me.TxtFont1.Size = New System.Drawing.Size(54, 29)
        Me.TxtFont1.TabIndex = 189
        Me.TxtFont1.Text = "8"
        Me.TxtFont1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtFont1.Visible = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(466, 12)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(51, 13)
        Me.Label23.TabIndex = 188
        Me.Label23.Text = "Font Size"
        '
        'TxtFontSize
        '
        Me.TxtFontSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFontSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFontSize.Location = New System.Drawing.Point(520, 9)
        Me.TxtFontSize.Name = "TxtFontSize"
        Me.TxtFontSize.Size = New System.Drawing.Size(60, 20)
        Me.TxtFontSize.TabIndex = 187
        Me.TxtFontSize.Text = "10"
        Me.TxtFontSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtLeft
        '
        Me.TxtLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLeft.Location = New System.Drawing.Point(520, 76)
        Me.TxtLeft.Name = "TxtLeft"
        Me.TxtLeft.Size = New System.Drawing.Size(60, 20)
        Me.TxtLeft.TabIndex = 186
        Me.TxtLeft.Text = "0"
        Me.TxtLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTop
        '
        Me.TxtTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTop.Location = New System.Drawing.Point(520, 43)
        Me.TxtTop.Name = "TxtTop"
        Me.TxtTop.Size = New System.Drawing.Size(60, 20)
        Me.TxtTop.TabIndex = 184
        Me.TxtTop.Text = "0"
        Me.TxtTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(535, 29)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(26, 13)
        Me.Label21.TabIndex = 183
        Me.Label21.Text = "Top"
        '
        'TxtFont
        '
        Me.TxtFont.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFont.Location = New System.Drawing.Point(3, 61)
        Me.TxtFont.Name = "TxtFont"
        Me.TxtFont.Size = New System.Drawing.Size(54, 31)
        Me.TxtFont.TabIndex = 182
        Me.TxtFont.Text = "8"
        Me.TxtFont.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtFont.Visible = False
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.Color.Transparent
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.Blue
        Me.cmdClose.Location = New System.Drawing.Point(520, 140)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(60, 23)
        Me.cmdClose.TabIndex = 181
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'CmdStickerPrint
        '
        Me.CmdStickerPrint.BackColor = System.Drawing.Color.Transparent
        Me.CmdStickerPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdStickerPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdStickerPrint.ForeColor = System.Drawing.Color.Blue
        Me.CmdStickerPrint.Location = New System.Drawing.Point(520, 108)
        Me.CmdStickerPrint.Name = "CmdStickerPrint"
        Me.CmdStickerPrint.Size = New System.Drawing.Size(60, 23)
        Me.CmdStickerPrint.TabIndex = 180
        Me.CmdStickerPrint.Text = "Print"
        Me.CmdStickerPrint.UseVisualStyleBackColor = False
        '
        'TxtNoLinesPrintPerPageH
        '
        Me.TxtNoLinesPrintPerPageH.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNoLinesPrintPerPageH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNoLinesPrintPerPageH.Location = New System.Drawing.Point(465, 76)
        Me.TxtNoLinesPrintPerPageH.Name = "TxtNoLinesPrintPerPageH"
        Me.TxtNoLinesPrintPerPageH.Size = New System.Drawing.Size(54, 20)
        Me.TxtNoLinesPrintPerPageH.TabIndex = 179
        Me.TxtNoLinesPrintPerPageH.Text = "64"
        Me.TxtNoLinesPrintPerPageH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(290, 79)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(135, 13)
        Me.Label20.TabIndex = 178
        Me.Label20.Text = "( V ) No of Lines Print Page"
        '
        'TxtNoLettersPerLblV
        '
        Me.TxtNoLettersPerLblV.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNoLettersPerLblV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNoLettersPerLblV.Location = New System.Drawing.Point(465, 109)
        Me.TxtNoLettersPerLblV.Name = "TxtNoLettersPerLblV"
        Me.TxtNoLettersPerLblV.Size = New System.Drawing.Size(54, 20)
        Me.TxtNoLettersPerLblV.TabIndex = 176
        Me.TxtNoLettersPerLblV.Text = "40"
        Me.TxtNoLettersPerLblV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtNoSpacePerLblV
        '
        Me.TxtNoSpacePerLblV.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNoSpacePerLblV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNoSpacePerLblV.Location = New System.Drawing.Point(464, 142)
        Me.TxtNoSpacePerLblV.Name = "TxtNoSpacePerLblV"
        Me.TxtNoSpacePerLblV.Size = New System.Drawing.Size(54, 20)
        Me.TxtNoSpacePerLblV.TabIndex = 175
        Me.TxtNoSpacePerLblV.Text = "6"
        Me.TxtNoSpacePerLblV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtNoSpacePerLblH
        '
        Me.TxtNoSpacePerLblH.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNoSpacePerLblH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNoSpacePerLblH.Location = New System.Drawing.Point(220, 142)
        Me.TxtNoSpacePerLblH.Name = "TxtNoSpacePerLblH"
        Me.TxtNoSpacePerLblH.Size = New System.Drawing.Size(54, 20)
        Me.TxtNoSpacePerLblH.TabIndex = 174
        Me.TxtNoSpacePerLblH.Text = "1"
        Me.TxtNoSpacePerLblH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtNoLinesPerLblH
        '
        Me.TxtNoLinesPerLblH.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNoLinesPerLblH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNoLinesPerLblH.Location = New System.Drawing.Point(220, 109)
        Me.TxtNoLinesPerLblH.Name = "TxtNoLinesPerLblH"
        Me.TxtNoLinesPerLblH.Size = New System.Drawing.Size(54, 20)
        Me.TxtNoLinesPerLblH.TabIndex = 173
        Me.TxtNoLinesPerLblH.Text = "7"
        Me.TxtNoLinesPerLblH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtNoLinesPerPageH
        '
        Me.TxtNoLinesPerPageH.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNoLinesPerPageH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNoLinesPerPageH.Location = New System.Drawing.Point(220, 76)
        Me.TxtNoLinesPerPageH.Name = "TxtNoLinesPerPageH"
        Me.TxtNoLinesPerPageH.Size = New System.Drawing.Size(54, 20)
        Me.TxtNoLinesPerPageH.TabIndex = 172
        Me.TxtNoLinesPerPageH.Text = "72"
        Me.TxtNoLinesPerPageH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtNoLblPerPageH
        '
        Me.TxtNoLblPerPageH.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNoLblPerPageH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNoLblPerPageH.Location = New System.Drawing.Point(220, 43)
        Me.TxtNoLblPerPageH.Name = "TxtNoLblPerPageH"
        Me.TxtNoLblPerPageH.Size = New System.Drawing.Size(54, 20)
        Me.TxtNoLblPerPageH.TabIndex = 171
        Me.TxtNoLblPerPageH.Text = "8"
        Me.TxtNoLblPerPageH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtNoLblPerPageV
        '
        Me.TxtNoLblPerPageV.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNoLblPerPageV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNoLblPerPageV.Location = New System.Drawing.Point(464, 43)
        Me.TxtNoLblPerPageV.Name = "TxtNoLblPerPageV"
        Me.TxtNoLblPerPageV.Size = New System.Drawing.Size(54, 20)
        Me.TxtNoLblPerPageV.TabIndex = 170
        Me.TxtNoLblPerPageV.Text = "2"
        Me.TxtNoLblPerPageV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(289, 145)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(136, 13)
        Me.Label19.TabIndex = 169
        Me.Label19.Text = "( H ) No of Space  in  Label"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(290, 112)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(134, 13)
        Me.Label18.TabIndex = 168
        Me.Label18.Text = "( H ) No of Letters in  Label"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(50, 145)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(135, 13)
        Me.Label15.TabIndex = 167
        Me.Label15.Text = "( V ) No of Space  in  Label"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(50, 112)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(132, 13)
        Me.Label14.TabIndex = 166
        Me.Label14.Text = "( V ) No of Lines   in  Label"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(50, 79)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(134, 13)
        Me.Label10.TabIndex = 165
        Me.Label10.Text = "( V ) No of Lines   in   Page"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(50, 45)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(135, 13)
        Me.Label11.TabIndex = 164
        Me.Label11.Text = "( V ) No of Labels Per  Side"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(289, 45)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(137, 13)
        Me.Label16.TabIndex = 163
        Me.Label16.Text = "( H ) No of Labels Per Page"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(143, 10)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(263, 16)
        Me.Label17.TabIndex = 161
        Me.Label17.Text = "Page SetUp ( H ) - Horizontal  ( V ) - Vertical"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(536, 63)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(25, 13)
        Me.Label22.TabIndex = 185
        Me.Label22.Text = "Left"
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'ChkProductWise
        '
        Me.ChkProductWise.AutoSize = True
        Me.ChkProductWise.BackColor = System.Drawing.Color.Transparent
        Me.ChkProductWise.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.ChkProductWise.ForeColor = System.Drawing.Color.Blue
        Me.ChkProductWise.Location = New System.Drawing.Point(218, 557)
        Me.ChkProductWise.Name = "ChkProductWise"
        Me.ChkProductWise.Size = New System.Drawing.Size(219, 23)
        Me.ChkProductWise.TabIndex = 757
        Me.ChkProductWise.Text = "PRODUCT WISE BREAKUP"
        Me.ChkProductWise.UseVisualStyleBackColor = False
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
        Me.CmdChart.Location = New System.Drawing.Point(501, 553)
        Me.CmdChart.Name = "CmdChart"
        Me.CmdChart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdChart.Size = New System.Drawing.Size(65, 30)
        Me.CmdChart.TabIndex = 758
        Me.CmdChart.Text = "&Chart"
        Me.CmdChart.UseVisualStyleBackColor = False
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
        'TxtCount
        '
        Me.TxtCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCount.Location = New System.Drawing.Point(811, 472)
        Me.TxtCount.Name = "TxtCount"
        Me.TxtCount.Size = New System.Drawing.Size(60, 30)
        Me.TxtCount.TabIndex = 767
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(753, 478)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 19)
        Me.Label9.TabIndex = 768
        Me.Label9.Text = "SHOW"
        '
        'ChkCity
        '
        Me.ChkCity.AutoSize = True
        Me.ChkCity.BackColor = System.Drawing.Color.Transparent
        Me.ChkCity.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.ChkCity.ForeColor = System.Drawing.Color.Blue
        Me.ChkCity.Location = New System.Drawing.Point(877, 476)
        Me.ChkCity.Name = "ChkCity"
        Me.ChkCity.Size = New System.Drawing.Size(199, 23)
        Me.ChkCity.TabIndex = 769
        Me.ChkCity.Text = "CITY WISE ASCENDING"
        Me.ChkCity.UseVisualStyleBackColor = False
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
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(597, 126)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 15)
        Me.Label8.TabIndex = 735
        Me.Label8.Text = "LessWt"
        Me.Label8.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(588, 126)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 15)
        Me.Label7.TabIndex = 736
        Me.Label7.Text = "GrsWeight"
        Me.Label7.Visible = False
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
        Me.C1FlexGrid1.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ColumnRange
        Me.C1FlexGrid1.Size = New System.Drawing.Size(1229, 607)
        Me.C1FlexGrid1.StyleInfo = resources.GetString("C1FlexGrid1.StyleInfo")
        Me.C1FlexGrid1.TabIndex = 732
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
        Me.Panel3.Controls.Add(Me.C1FlexGrid1)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.Label29)
        Me.Panel3.Location = New System.Drawing.Point(8, -1)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(124, 62)
        Me.Panel3.TabIndex = 766
        Me.Panel3.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.cmdChartPrint)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.ChkCity)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.TxtCount)
        Me.Panel1.Controls.Add(Me.CmdChart)
        Me.Panel1.Controls.Add(Me.ChkProductWise)
        Me.Panel1.Controls.Add(Me.PanelStickerPrint)
        Me.Panel1.Controls.Add(Me.CboBranch)
        Me.Panel1.Controls.Add(Me.Label50)
        Me.Panel1.Controls.Add(Me.ChkDetails)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.CboStockType)
        Me.Panel1.Controls.Add(Me.Label32)
        Me.Panel1.Controls.Add(Me.CboMetal)
        Me.Panel1.Controls.Add(Me.LstCell)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.LstCity)
        Me.Panel1.Controls.Add(Me.DtpFrDate)
        Me.Panel1.Controls.Add(Me.LstArea)
        Me.Panel1.Controls.Add(Me.CmdView)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.CmdExit)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.DtpToDate)
        Me.Panel1.Controls.Add(Me.Label46)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Location = New System.Drawing.Point(120, -1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1232, 619)
        Me.Panel1.TabIndex = 770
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
        Me.cmdChartPrint.Location = New System.Drawing.Point(750, 553)
        Me.cmdChartPrint.Name = "cmdChartPrint"
        Me.cmdChartPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdChartPrint.Size = New System.Drawing.Size(109, 30)
        Me.cmdChartPrint.TabIndex = 779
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
        'FrmCustomerVisitReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.OBVITO.My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 622)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmCustomerVisitReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CUSTOMER VISIT REPORT"
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelStickerPrint.ResumeLayout(False)
        Me.PanelStickerPrint.PerformLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1FlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
