Partial Class FrmDeleteTransactions
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDeleteTransactions))
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.CmdView = New System.Windows.Forms.Button
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.CmdExit = New System.Windows.Forms.Button
        Me.CboBranch = New System.Windows.Forms.ComboBox
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TxtTotSales = New System.Windows.Forms.TextBox
        Me.TxtTotSeleSales = New System.Windows.Forms.TextBox
        Me.TxtTotBalSales = New System.Windows.Forms.TextBox
        Me.TxtTotBalPurchase = New System.Windows.Forms.TextBox
        Me.TxtTotSelePurchase = New System.Windows.Forms.TextBox
        Me.TxtTotPurChase = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.TxtTotBalPurchaseG = New System.Windows.Forms.TextBox
        Me.TxtTotSelePurchaseG = New System.Windows.Forms.TextBox
        Me.TxtTotPurChaseG = New System.Windows.Forms.TextBox
        Me.TxtTotBalSalesG = New System.Windows.Forms.TextBox
        Me.TxtTotSeleSalesG = New System.Windows.Forms.TextBox
        Me.TxtTotSalesG = New System.Windows.Forms.TextBox
        Me.TxtTotBalPurchaseS = New System.Windows.Forms.TextBox
        Me.TxtTotSelePurchaseS = New System.Windows.Forms.TextBox
        Me.TxtTotPurChaseS = New System.Windows.Forms.TextBox
        Me.TxtTotBalSalesS = New System.Windows.Forms.TextBox
        Me.TxtTotSeleSalesS = New System.Windows.Forms.TextBox
        Me.TxtTotSalesS = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.TxtTotBalCash = New System.Windows.Forms.TextBox
        Me.TxtTotSeleCash = New System.Windows.Forms.TextBox
        Me.TxtTotCash = New System.Windows.Forms.TextBox
        Me.TxtTotBalPurchaseSWt = New System.Windows.Forms.TextBox
        Me.TxtTotSelePurchaseSWt = New System.Windows.Forms.TextBox
        Me.TxtTotPurChaseSWt = New System.Windows.Forms.TextBox
        Me.TxtTotBalSalesSWt = New System.Windows.Forms.TextBox
        Me.TxtTotSeleSalesSWt = New System.Windows.Forms.TextBox
        Me.TxtTotSalesSWt = New System.Windows.Forms.TextBox
        Me.TxtTotBalPurchaseGWt = New System.Windows.Forms.TextBox
        Me.TxtTotSelePurchaseGWt = New System.Windows.Forms.TextBox
        Me.TxtTotPurChaseGWt = New System.Windows.Forms.TextBox
        Me.TxtTotBalSalesGWt = New System.Windows.Forms.TextBox
        Me.TxtTotSeleSalesGWt = New System.Windows.Forms.TextBox
        Me.TxtTotSalesGWt = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.RadioGrsWt = New System.Windows.Forms.RadioButton
        Me.RadioNetWt = New System.Windows.Forms.RadioButton
        Me.Button1 = New System.Windows.Forms.Button
        Me.CmdLoan = New System.Windows.Forms.Button
        Me.TxtTotBalPurchaseO = New System.Windows.Forms.TextBox
        Me.TxtTotSelePurchaseO = New System.Windows.Forms.TextBox
        Me.TxtTotPurChaseO = New System.Windows.Forms.TextBox
        Me.TxtTotBalSalesO = New System.Windows.Forms.TextBox
        Me.TxtTotSeleSalesO = New System.Windows.Forms.TextBox
        Me.TxtTotSalesO = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.cboMetal = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(277, 54)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(27, 16)
        Me.Label46.TabIndex = 290
        Me.Label46.Text = "TO"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Blue
        Me.Label50.Location = New System.Drawing.Point(12, 24)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(65, 16)
        Me.Label50.TabIndex = 288
        Me.Label50.Text = "BRANCH"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Blue
        Me.Label51.Location = New System.Drawing.Point(12, 54)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(87, 16)
        Me.Label51.TabIndex = 289
        Me.Label51.Text = "DATE FROM"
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
        Me.CmdView.Location = New System.Drawing.Point(481, 18)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(87, 30)
        Me.CmdView.TabIndex = 285
        Me.CmdView.Text = "&View"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(101, 49)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(161, 26)
        Me.DtpFrDate.TabIndex = 283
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
        Me.CmdExit.Location = New System.Drawing.Point(481, 50)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(86, 30)
        Me.CmdExit.TabIndex = 286
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(101, 18)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(375, 28)
        Me.CboBranch.TabIndex = 282
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(315, 49)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(161, 26)
        Me.DtpToDate.TabIndex = 284
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.Msf.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.ForeColor = System.Drawing.Color.Black
        Me.Msf.Location = New System.Drawing.Point(8, 202)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 19
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(1229, 364)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 291
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(639, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 16)
        Me.Label1.TabIndex = 292
        Me.Label1.Text = "Total Sales"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(741, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 16)
        Me.Label2.TabIndex = 293
        Me.Label2.Text = "Sele_Sales"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(848, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 16)
        Me.Label3.TabIndex = 294
        Me.Label3.Text = "Bal_Sales"
        '
        'TxtTotSales
        '
        Me.TxtTotSales.BackColor = System.Drawing.Color.White
        Me.TxtTotSales.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotSales.Location = New System.Drawing.Point(625, 109)
        Me.TxtTotSales.Name = "TxtTotSales"
        Me.TxtTotSales.ReadOnly = True
        Me.TxtTotSales.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotSales.TabIndex = 295
        Me.TxtTotSales.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotSeleSales
        '
        Me.TxtTotSeleSales.BackColor = System.Drawing.Color.White
        Me.TxtTotSeleSales.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotSeleSales.Location = New System.Drawing.Point(728, 109)
        Me.TxtTotSeleSales.Name = "TxtTotSeleSales"
        Me.TxtTotSeleSales.ReadOnly = True
        Me.TxtTotSeleSales.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotSeleSales.TabIndex = 296
        Me.TxtTotSeleSales.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotBalSales
        '
        Me.TxtTotBalSales.BackColor = System.Drawing.Color.White
        Me.TxtTotBalSales.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotBalSales.Location = New System.Drawing.Point(831, 109)
        Me.TxtTotBalSales.Name = "TxtTotBalSales"
        Me.TxtTotBalSales.ReadOnly = True
        Me.TxtTotBalSales.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotBalSales.TabIndex = 297
        Me.TxtTotBalSales.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotBalPurchase
        '
        Me.TxtTotBalPurchase.BackColor = System.Drawing.Color.White
        Me.TxtTotBalPurchase.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotBalPurchase.Location = New System.Drawing.Point(1140, 109)
        Me.TxtTotBalPurchase.Name = "TxtTotBalPurchase"
        Me.TxtTotBalPurchase.ReadOnly = True
        Me.TxtTotBalPurchase.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotBalPurchase.TabIndex = 300
        Me.TxtTotBalPurchase.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotSelePurchase
        '
        Me.TxtTotSelePurchase.BackColor = System.Drawing.Color.White
        Me.TxtTotSelePurchase.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotSelePurchase.Location = New System.Drawing.Point(1037, 109)
        Me.TxtTotSelePurchase.Name = "TxtTotSelePurchase"
        Me.TxtTotSelePurchase.ReadOnly = True
        Me.TxtTotSelePurchase.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotSelePurchase.TabIndex = 299
        Me.TxtTotSelePurchase.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotPurChase
        '
        Me.TxtTotPurChase.BackColor = System.Drawing.Color.White
        Me.TxtTotPurChase.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotPurChase.Location = New System.Drawing.Point(934, 109)
        Me.TxtTotPurChase.Name = "TxtTotPurChase"
        Me.TxtTotPurChase.ReadOnly = True
        Me.TxtTotPurChase.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotPurChase.TabIndex = 298
        Me.TxtTotPurChase.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(1146, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 16)
        Me.Label4.TabIndex = 303
        Me.Label4.Text = "Bal_Purchase"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(1043, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(92, 16)
        Me.Label5.TabIndex = 302
        Me.Label5.Text = "Sel_Purchase"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(937, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(99, 16)
        Me.Label6.TabIndex = 301
        Me.Label6.Text = "Total Purchase"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(565, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 16)
        Me.Label7.TabIndex = 304
        Me.Label7.Text = "GOLD"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(565, 54)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 16)
        Me.Label8.TabIndex = 305
        Me.Label8.Text = "SILVER"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(565, 114)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(52, 16)
        Me.Label9.TabIndex = 306
        Me.Label9.Text = "TOTAL"
        '
        'TxtTotBalPurchaseG
        '
        Me.TxtTotBalPurchaseG.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotBalPurchaseG.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotBalPurchaseG.Location = New System.Drawing.Point(1140, 19)
        Me.TxtTotBalPurchaseG.Name = "TxtTotBalPurchaseG"
        Me.TxtTotBalPurchaseG.ReadOnly = True
        Me.TxtTotBalPurchaseG.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotBalPurchaseG.TabIndex = 312
        Me.TxtTotBalPurchaseG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotSelePurchaseG
        '
        Me.TxtTotSelePurchaseG.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotSelePurchaseG.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotSelePurchaseG.Location = New System.Drawing.Point(1037, 19)
        Me.TxtTotSelePurchaseG.Name = "TxtTotSelePurchaseG"
        Me.TxtTotSelePurchaseG.ReadOnly = True
        Me.TxtTotSelePurchaseG.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotSelePurchaseG.TabIndex = 311
        Me.TxtTotSelePurchaseG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotPurChaseG
        '
        Me.TxtTotPurChaseG.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotPurChaseG.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotPurChaseG.Location = New System.Drawing.Point(934, 19)
        Me.TxtTotPurChaseG.Name = "TxtTotPurChaseG"
        Me.TxtTotPurChaseG.ReadOnly = True
        Me.TxtTotPurChaseG.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotPurChaseG.TabIndex = 310
        Me.TxtTotPurChaseG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotBalSalesG
        '
        Me.TxtTotBalSalesG.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotBalSalesG.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotBalSalesG.Location = New System.Drawing.Point(831, 19)
        Me.TxtTotBalSalesG.Name = "TxtTotBalSalesG"
        Me.TxtTotBalSalesG.ReadOnly = True
        Me.TxtTotBalSalesG.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotBalSalesG.TabIndex = 309
        Me.TxtTotBalSalesG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotSeleSalesG
        '
        Me.TxtTotSeleSalesG.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotSeleSalesG.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotSeleSalesG.Location = New System.Drawing.Point(728, 19)
        Me.TxtTotSeleSalesG.Name = "TxtTotSeleSalesG"
        Me.TxtTotSeleSalesG.ReadOnly = True
        Me.TxtTotSeleSalesG.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotSeleSalesG.TabIndex = 308
        Me.TxtTotSeleSalesG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotSalesG
        '
        Me.TxtTotSalesG.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotSalesG.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotSalesG.Location = New System.Drawing.Point(625, 19)
        Me.TxtTotSalesG.Name = "TxtTotSalesG"
        Me.TxtTotSalesG.ReadOnly = True
        Me.TxtTotSalesG.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotSalesG.TabIndex = 307
        Me.TxtTotSalesG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotBalPurchaseS
        '
        Me.TxtTotBalPurchaseS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotBalPurchaseS.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotBalPurchaseS.Location = New System.Drawing.Point(1140, 49)
        Me.TxtTotBalPurchaseS.Name = "TxtTotBalPurchaseS"
        Me.TxtTotBalPurchaseS.ReadOnly = True
        Me.TxtTotBalPurchaseS.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotBalPurchaseS.TabIndex = 318
        Me.TxtTotBalPurchaseS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotSelePurchaseS
        '
        Me.TxtTotSelePurchaseS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotSelePurchaseS.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotSelePurchaseS.Location = New System.Drawing.Point(1037, 49)
        Me.TxtTotSelePurchaseS.Name = "TxtTotSelePurchaseS"
        Me.TxtTotSelePurchaseS.ReadOnly = True
        Me.TxtTotSelePurchaseS.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotSelePurchaseS.TabIndex = 317
        Me.TxtTotSelePurchaseS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotPurChaseS
        '
        Me.TxtTotPurChaseS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotPurChaseS.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotPurChaseS.Location = New System.Drawing.Point(934, 49)
        Me.TxtTotPurChaseS.Name = "TxtTotPurChaseS"
        Me.TxtTotPurChaseS.ReadOnly = True
        Me.TxtTotPurChaseS.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotPurChaseS.TabIndex = 316
        Me.TxtTotPurChaseS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotBalSalesS
        '
        Me.TxtTotBalSalesS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotBalSalesS.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotBalSalesS.Location = New System.Drawing.Point(831, 49)
        Me.TxtTotBalSalesS.Name = "TxtTotBalSalesS"
        Me.TxtTotBalSalesS.ReadOnly = True
        Me.TxtTotBalSalesS.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotBalSalesS.TabIndex = 315
        Me.TxtTotBalSalesS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotSeleSalesS
        '
        Me.TxtTotSeleSalesS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotSeleSalesS.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotSeleSalesS.Location = New System.Drawing.Point(728, 49)
        Me.TxtTotSeleSalesS.Name = "TxtTotSeleSalesS"
        Me.TxtTotSeleSalesS.ReadOnly = True
        Me.TxtTotSeleSalesS.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotSeleSalesS.TabIndex = 314
        Me.TxtTotSeleSalesS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotSalesS
        '
        Me.TxtTotSalesS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotSalesS.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotSalesS.Location = New System.Drawing.Point(625, 49)
        Me.TxtTotSalesS.Name = "TxtTotSalesS"
        Me.TxtTotSalesS.ReadOnly = True
        Me.TxtTotSalesS.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotSalesS.TabIndex = 313
        Me.TxtTotSalesS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(12, 84)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(45, 16)
        Me.Label10.TabIndex = 322
        Me.Label10.Text = "CASH"
        '
        'TxtTotBalCash
        '
        Me.TxtTotBalCash.BackColor = System.Drawing.Color.White
        Me.TxtTotBalCash.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotBalCash.Location = New System.Drawing.Point(351, 79)
        Me.TxtTotBalCash.Name = "TxtTotBalCash"
        Me.TxtTotBalCash.ReadOnly = True
        Me.TxtTotBalCash.Size = New System.Drawing.Size(125, 26)
        Me.TxtTotBalCash.TabIndex = 321
        Me.TxtTotBalCash.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotSeleCash
        '
        Me.TxtTotSeleCash.BackColor = System.Drawing.Color.White
        Me.TxtTotSeleCash.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotSeleCash.Location = New System.Drawing.Point(226, 79)
        Me.TxtTotSeleCash.Name = "TxtTotSeleCash"
        Me.TxtTotSeleCash.ReadOnly = True
        Me.TxtTotSeleCash.Size = New System.Drawing.Size(125, 26)
        Me.TxtTotSeleCash.TabIndex = 320
        Me.TxtTotSeleCash.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotCash
        '
        Me.TxtTotCash.BackColor = System.Drawing.Color.White
        Me.TxtTotCash.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotCash.Location = New System.Drawing.Point(101, 79)
        Me.TxtTotCash.Name = "TxtTotCash"
        Me.TxtTotCash.ReadOnly = True
        Me.TxtTotCash.Size = New System.Drawing.Size(125, 26)
        Me.TxtTotCash.TabIndex = 319
        Me.TxtTotCash.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotBalPurchaseSWt
        '
        Me.TxtTotBalPurchaseSWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotBalPurchaseSWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotBalPurchaseSWt.Location = New System.Drawing.Point(1140, 170)
        Me.TxtTotBalPurchaseSWt.Name = "TxtTotBalPurchaseSWt"
        Me.TxtTotBalPurchaseSWt.ReadOnly = True
        Me.TxtTotBalPurchaseSWt.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotBalPurchaseSWt.TabIndex = 343
        Me.TxtTotBalPurchaseSWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotSelePurchaseSWt
        '
        Me.TxtTotSelePurchaseSWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotSelePurchaseSWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotSelePurchaseSWt.Location = New System.Drawing.Point(1037, 170)
        Me.TxtTotSelePurchaseSWt.Name = "TxtTotSelePurchaseSWt"
        Me.TxtTotSelePurchaseSWt.ReadOnly = True
        Me.TxtTotSelePurchaseSWt.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotSelePurchaseSWt.TabIndex = 342
        Me.TxtTotSelePurchaseSWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotPurChaseSWt
        '
        Me.TxtTotPurChaseSWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotPurChaseSWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotPurChaseSWt.Location = New System.Drawing.Point(934, 170)
        Me.TxtTotPurChaseSWt.Name = "TxtTotPurChaseSWt"
        Me.TxtTotPurChaseSWt.ReadOnly = True
        Me.TxtTotPurChaseSWt.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotPurChaseSWt.TabIndex = 341
        Me.TxtTotPurChaseSWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotBalSalesSWt
        '
        Me.TxtTotBalSalesSWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotBalSalesSWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotBalSalesSWt.Location = New System.Drawing.Point(831, 170)
        Me.TxtTotBalSalesSWt.Name = "TxtTotBalSalesSWt"
        Me.TxtTotBalSalesSWt.ReadOnly = True
        Me.TxtTotBalSalesSWt.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotBalSalesSWt.TabIndex = 340
        Me.TxtTotBalSalesSWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotSeleSalesSWt
        '
        Me.TxtTotSeleSalesSWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotSeleSalesSWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotSeleSalesSWt.Location = New System.Drawing.Point(728, 170)
        Me.TxtTotSeleSalesSWt.Name = "TxtTotSeleSalesSWt"
        Me.TxtTotSeleSalesSWt.ReadOnly = True
        Me.TxtTotSeleSalesSWt.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotSeleSalesSWt.TabIndex = 339
        Me.TxtTotSeleSalesSWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotSalesSWt
        '
        Me.TxtTotSalesSWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotSalesSWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotSalesSWt.Location = New System.Drawing.Point(625, 170)
        Me.TxtTotSalesSWt.Name = "TxtTotSalesSWt"
        Me.TxtTotSalesSWt.ReadOnly = True
        Me.TxtTotSalesSWt.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotSalesSWt.TabIndex = 338
        Me.TxtTotSalesSWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotBalPurchaseGWt
        '
        Me.TxtTotBalPurchaseGWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotBalPurchaseGWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotBalPurchaseGWt.Location = New System.Drawing.Point(1140, 140)
        Me.TxtTotBalPurchaseGWt.Name = "TxtTotBalPurchaseGWt"
        Me.TxtTotBalPurchaseGWt.ReadOnly = True
        Me.TxtTotBalPurchaseGWt.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotBalPurchaseGWt.TabIndex = 337
        Me.TxtTotBalPurchaseGWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotSelePurchaseGWt
        '
        Me.TxtTotSelePurchaseGWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotSelePurchaseGWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotSelePurchaseGWt.Location = New System.Drawing.Point(1037, 140)
        Me.TxtTotSelePurchaseGWt.Name = "TxtTotSelePurchaseGWt"
        Me.TxtTotSelePurchaseGWt.ReadOnly = True
        Me.TxtTotSelePurchaseGWt.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotSelePurchaseGWt.TabIndex = 336
        Me.TxtTotSelePurchaseGWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotPurChaseGWt
        '
        Me.TxtTotPurChaseGWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotPurChaseGWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotPurChaseGWt.Location = New System.Drawing.Point(934, 140)
        Me.TxtTotPurChaseGWt.Name = "TxtTotPurChaseGWt"
        Me.TxtTotPurChaseGWt.ReadOnly = True
        Me.TxtTotPurChaseGWt.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotPurChaseGWt.TabIndex = 335
        Me.TxtTotPurChaseGWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotBalSalesGWt
        '
        Me.TxtTotBalSalesGWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotBalSalesGWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotBalSalesGWt.Location = New System.Drawing.Point(831, 140)
        Me.TxtTotBalSalesGWt.Name = "TxtTotBalSalesGWt"
        Me.TxtTotBalSalesGWt.ReadOnly = True
        Me.TxtTotBalSalesGWt.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotBalSalesGWt.TabIndex = 334
        Me.TxtTotBalSalesGWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotSeleSalesGWt
        '
        Me.TxtTotSeleSalesGWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotSeleSalesGWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotSeleSalesGWt.Location = New System.Drawing.Point(728, 140)
        Me.TxtTotSeleSalesGWt.Name = "TxtTotSeleSalesGWt"
        Me.TxtTotSeleSalesGWt.ReadOnly = True
        Me.TxtTotSeleSalesGWt.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotSeleSalesGWt.TabIndex = 333
        Me.TxtTotSeleSalesGWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotSalesGWt
        '
        Me.TxtTotSalesGWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotSalesGWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotSalesGWt.Location = New System.Drawing.Point(625, 140)
        Me.TxtTotSalesGWt.Name = "TxtTotSalesGWt"
        Me.TxtTotSalesGWt.ReadOnly = True
        Me.TxtTotSalesGWt.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotSalesGWt.TabIndex = 332
        Me.TxtTotSalesGWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(565, 145)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(45, 16)
        Me.Label12.TabIndex = 329
        Me.Label12.Text = "GOLD"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(565, 175)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(55, 16)
        Me.Label13.TabIndex = 330
        Me.Label13.Text = "SILVER"
        '
        'RadioGrsWt
        '
        Me.RadioGrsWt.AutoSize = True
        Me.RadioGrsWt.BackColor = System.Drawing.Color.Transparent
        Me.RadioGrsWt.Checked = True
        Me.RadioGrsWt.ForeColor = System.Drawing.Color.Blue
        Me.RadioGrsWt.Location = New System.Drawing.Point(481, 115)
        Me.RadioGrsWt.Name = "RadioGrsWt"
        Me.RadioGrsWt.Size = New System.Drawing.Size(81, 17)
        Me.RadioGrsWt.TabIndex = 344
        Me.RadioGrsWt.TabStop = True
        Me.RadioGrsWt.Text = "Grs_Weight"
        Me.RadioGrsWt.UseVisualStyleBackColor = False
        '
        'RadioNetWt
        '
        Me.RadioNetWt.AutoSize = True
        Me.RadioNetWt.BackColor = System.Drawing.Color.Transparent
        Me.RadioNetWt.ForeColor = System.Drawing.Color.Blue
        Me.RadioNetWt.Location = New System.Drawing.Point(481, 145)
        Me.RadioNetWt.Name = "RadioNetWt"
        Me.RadioNetWt.Size = New System.Drawing.Size(82, 17)
        Me.RadioNetWt.TabIndex = 345
        Me.RadioNetWt.Text = "Net_Weight"
        Me.RadioNetWt.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.AutoEllipsis = True
        Me.Button1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button1.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Blue
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(8, 145)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(87, 30)
        Me.Button1.TabIndex = 346
        Me.Button1.Text = "&Counter"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'CmdLoan
        '
        Me.CmdLoan.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdLoan.AutoEllipsis = True
        Me.CmdLoan.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdLoan.BackColor = System.Drawing.Color.Transparent
        Me.CmdLoan.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdLoan.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdLoan.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdLoan.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdLoan.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdLoan.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdLoan.ForeColor = System.Drawing.Color.Blue
        Me.CmdLoan.Image = CType(resources.GetObject("CmdLoan.Image"), System.Drawing.Image)
        Me.CmdLoan.Location = New System.Drawing.Point(101, 145)
        Me.CmdLoan.Name = "CmdLoan"
        Me.CmdLoan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdLoan.Size = New System.Drawing.Size(87, 30)
        Me.CmdLoan.TabIndex = 347
        Me.CmdLoan.Text = "LOAN"
        Me.CmdLoan.UseVisualStyleBackColor = False
        '
        'TxtTotBalPurchaseO
        '
        Me.TxtTotBalPurchaseO.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotBalPurchaseO.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotBalPurchaseO.Location = New System.Drawing.Point(1140, 79)
        Me.TxtTotBalPurchaseO.Name = "TxtTotBalPurchaseO"
        Me.TxtTotBalPurchaseO.ReadOnly = True
        Me.TxtTotBalPurchaseO.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotBalPurchaseO.TabIndex = 354
        Me.TxtTotBalPurchaseO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotSelePurchaseO
        '
        Me.TxtTotSelePurchaseO.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotSelePurchaseO.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotSelePurchaseO.Location = New System.Drawing.Point(1037, 79)
        Me.TxtTotSelePurchaseO.Name = "TxtTotSelePurchaseO"
        Me.TxtTotSelePurchaseO.ReadOnly = True
        Me.TxtTotSelePurchaseO.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotSelePurchaseO.TabIndex = 353
        Me.TxtTotSelePurchaseO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotPurChaseO
        '
        Me.TxtTotPurChaseO.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotPurChaseO.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotPurChaseO.Location = New System.Drawing.Point(934, 79)
        Me.TxtTotPurChaseO.Name = "TxtTotPurChaseO"
        Me.TxtTotPurChaseO.ReadOnly = True
        Me.TxtTotPurChaseO.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotPurChaseO.TabIndex = 352
        Me.TxtTotPurChaseO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotBalSalesO
        '
        Me.TxtTotBalSalesO.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotBalSalesO.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotBalSalesO.Location = New System.Drawing.Point(831, 79)
        Me.TxtTotBalSalesO.Name = "TxtTotBalSalesO"
        Me.TxtTotBalSalesO.ReadOnly = True
        Me.TxtTotBalSalesO.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotBalSalesO.TabIndex = 351
        Me.TxtTotBalSalesO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotSeleSalesO
        '
        Me.TxtTotSeleSalesO.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotSeleSalesO.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotSeleSalesO.Location = New System.Drawing.Point(728, 79)
        Me.TxtTotSeleSalesO.Name = "TxtTotSeleSalesO"
        Me.TxtTotSeleSalesO.ReadOnly = True
        Me.TxtTotSeleSalesO.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotSeleSalesO.TabIndex = 350
        Me.TxtTotSeleSalesO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotSalesO
        '
        Me.TxtTotSalesO.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TxtTotSalesO.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotSalesO.Location = New System.Drawing.Point(625, 79)
        Me.TxtTotSalesO.Name = "TxtTotSalesO"
        Me.TxtTotSalesO.ReadOnly = True
        Me.TxtTotSalesO.Size = New System.Drawing.Size(102, 26)
        Me.TxtTotSalesO.TabIndex = 349
        Me.TxtTotSalesO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(565, 84)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(65, 16)
        Me.Label11.TabIndex = 348
        Me.Label11.Text = "OTHERS"
        '
        'cboMetal
        '
        Me.cboMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cboMetal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMetal.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cboMetal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMetal.FormattingEnabled = True
        Me.cboMetal.Location = New System.Drawing.Point(101, 114)
        Me.cboMetal.Name = "cboMetal"
        Me.cboMetal.Size = New System.Drawing.Size(374, 23)
        Me.cboMetal.TabIndex = 355
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(12, 116)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(53, 16)
        Me.Label14.TabIndex = 356
        Me.Label14.Text = "METAL"
        '
        'FrmDeleteTransactions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 622)
        Me.Controls.Add(Me.cboMetal)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TxtTotBalPurchaseO)
        Me.Controls.Add(Me.TxtTotSelePurchaseO)
        Me.Controls.Add(Me.TxtTotPurChaseO)
        Me.Controls.Add(Me.TxtTotBalSalesO)
        Me.Controls.Add(Me.TxtTotSeleSalesO)
        Me.Controls.Add(Me.TxtTotSalesO)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.CmdLoan)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.RadioNetWt)
        Me.Controls.Add(Me.RadioGrsWt)
        Me.Controls.Add(Me.TxtTotBalPurchaseSWt)
        Me.Controls.Add(Me.TxtTotSelePurchaseSWt)
        Me.Controls.Add(Me.TxtTotPurChaseSWt)
        Me.Controls.Add(Me.TxtTotBalSalesSWt)
        Me.Controls.Add(Me.TxtTotSeleSalesSWt)
        Me.Controls.Add(Me.TxtTotSalesSWt)
        Me.Controls.Add(Me.TxtTotBalPurchaseGWt)
        Me.Controls.Add(Me.TxtTotSelePurchaseGWt)
        Me.Controls.Add(Me.TxtTotPurChaseGWt)
        Me.Controls.Add(Me.TxtTotBalSalesGWt)
        Me.Controls.Add(Me.TxtTotSeleSalesGWt)
        Me.Controls.Add(Me.TxtTotSalesGWt)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TxtTotBalCash)
        Me.Controls.Add(Me.TxtTotSeleCash)
        Me.Controls.Add(Me.TxtTotCash)
        Me.Controls.Add(Me.TxtTotBalPurchaseS)
        Me.Controls.Add(Me.TxtTotSelePurchaseS)
        Me.Controls.Add(Me.TxtTotPurChaseS)
        Me.Controls.Add(Me.TxtTotBalSalesS)
        Me.Controls.Add(Me.TxtTotSeleSalesS)
        Me.Controls.Add(Me.TxtTotSalesS)
        Me.Controls.Add(Me.TxtTotBalPurchaseG)
        Me.Controls.Add(Me.TxtTotSelePurchaseG)
        Me.Controls.Add(Me.TxtTotPurChaseG)
        Me.Controls.Add(Me.TxtTotBalSalesG)
        Me.Controls.Add(Me.TxtTotSeleSalesG)
        Me.Controls.Add(Me.TxtTotSalesG)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtTotBalPurchase)
        Me.Controls.Add(Me.TxtTotSelePurchase)
        Me.Controls.Add(Me.TxtTotPurChase)
        Me.Controls.Add(Me.TxtTotBalSales)
        Me.Controls.Add(Me.TxtTotSeleSales)
        Me.Controls.Add(Me.TxtTotSales)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.Label51)
        Me.Controls.Add(Me.CmdView)
        Me.Controls.Add(Me.DtpFrDate)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CboBranch)
        Me.Controls.Add(Me.DtpToDate)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmDeleteTransactions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DELETE TRANSACTIONS"
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
