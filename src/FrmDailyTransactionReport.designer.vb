Partial Class FrmDailyTransactionReport
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDailyTransactionReport))
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.lblCusName = New System.Windows.Forms.Label
        Me.lblRemarks = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.LblBillDate = New System.Windows.Forms.Label
        Me.LblBillNo = New System.Windows.Forms.Label
        Me.LblProName = New System.Windows.Forms.Label
        Me.TxtAmount = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ChkClosingPureWT = New System.Windows.Forms.CheckBox
        Me.CboTranType = New System.Windows.Forms.ComboBox
        Me.CboMetal = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ChkMetalWise = New System.Windows.Forms.CheckBox
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.ChkNil = New System.Windows.Forms.CheckBox
        Me.CboType = New System.Windows.Forms.ComboBox
        Me.ChkCategoryWiseOld = New System.Windows.Forms.CheckBox
        Me.ChkGrsWt = New System.Windows.Forms.CheckBox
        Me.ChkCategoryWise = New System.Windows.Forms.CheckBox
        Me.ChkTransaction = New System.Windows.Forms.CheckBox
        Me.CmdExit = New System.Windows.Forms.Button
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.CmbLedger = New System.Windows.Forms.ComboBox
        Me.LblTrans = New System.Windows.Forms.Label
        Me.CmdSpecial = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.ChkClosing = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.SKPrint = New System.Drawing.Printing.PrintDocument
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TxtX = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.TxtY = New System.Windows.Forms.TextBox
        Me.TxtAmount1 = New System.Windows.Forms.TextBox
        Me.imgFish = New System.Windows.Forms.PictureBox
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Label31 = New System.Windows.Forms.Label
        Me.CboBranch = New System.Windows.Forms.ListView
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.imgFish, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.BackColor = System.Drawing.Color.White
        Me.Msf.ColumnInfo = "15,0,0,0,0,95,Columns:"
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(0, 0)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 19
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(998, 560)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 14
        '
        'lblCusName
        '
        Me.lblCusName.AutoSize = True
        Me.lblCusName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCusName.ForeColor = System.Drawing.Color.Black
        Me.lblCusName.Location = New System.Drawing.Point(9, 8)
        Me.lblCusName.Name = "lblCusName"
        Me.lblCusName.Size = New System.Drawing.Size(104, 13)
        Me.lblCusName.TabIndex = 18
        Me.lblCusName.Text = "Opening Balance"
        '
        'lblRemarks
        '
        Me.lblRemarks.AutoSize = True
        Me.lblRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemarks.ForeColor = System.Drawing.Color.Black
        Me.lblRemarks.Location = New System.Drawing.Point(8, 27)
        Me.lblRemarks.Name = "lblRemarks"
        Me.lblRemarks.Size = New System.Drawing.Size(104, 13)
        Me.lblRemarks.TabIndex = 17
        Me.lblRemarks.Text = "Opening Balance"
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.lblCusName)
        Me.GroupBox4.Controls.Add(Me.lblRemarks)
        Me.GroupBox4.Controls.Add(Me.LblBillDate)
        Me.GroupBox4.Controls.Add(Me.LblBillNo)
        Me.GroupBox4.Controls.Add(Me.LblProName)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 507)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(998, 43)
        Me.GroupBox4.TabIndex = 281
        Me.GroupBox4.TabStop = False
        '
        'LblBillDate
        '
        Me.LblBillDate.AutoSize = True
        Me.LblBillDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblBillDate.Location = New System.Drawing.Point(382, 8)
        Me.LblBillDate.Name = "LblBillDate"
        Me.LblBillDate.Size = New System.Drawing.Size(11, 13)
        Me.LblBillDate.TabIndex = 16
        Me.LblBillDate.Text = " "
        Me.LblBillDate.Visible = False
        '
        'LblBillNo
        '
        Me.LblBillNo.AutoSize = True
        Me.LblBillNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblBillNo.Location = New System.Drawing.Point(260, 8)
        Me.LblBillNo.Name = "LblBillNo"
        Me.LblBillNo.Size = New System.Drawing.Size(11, 13)
        Me.LblBillNo.TabIndex = 15
        Me.LblBillNo.Text = " "
        '
        'LblProName
        '
        Me.LblProName.AutoSize = True
        Me.LblProName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblProName.Location = New System.Drawing.Point(492, 8)
        Me.LblProName.Name = "LblProName"
        Me.LblProName.Size = New System.Drawing.Size(11, 13)
        Me.LblProName.TabIndex = 14
        Me.LblProName.Text = " "
        '
        'TxtAmount
        '
        Me.TxtAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount.Location = New System.Drawing.Point(440, 193)
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.Size = New System.Drawing.Size(125, 20)
        Me.TxtAmount.TabIndex = 174
        Me.TxtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.CboBranch)
        Me.GroupBox2.Controls.Add(Me.ChkClosingPureWT)
        Me.GroupBox2.Controls.Add(Me.CboTranType)
        Me.GroupBox2.Controls.Add(Me.CboMetal)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.ChkMetalWise)
        Me.GroupBox2.Controls.Add(Me.DtpToDate)
        Me.GroupBox2.Controls.Add(Me.ChkNil)
        Me.GroupBox2.Controls.Add(Me.CboType)
        Me.GroupBox2.Controls.Add(Me.ChkCategoryWiseOld)
        Me.GroupBox2.Controls.Add(Me.ChkGrsWt)
        Me.GroupBox2.Controls.Add(Me.ChkCategoryWise)
        Me.GroupBox2.Controls.Add(Me.ChkTransaction)
        Me.GroupBox2.Controls.Add(Me.CmdExit)
        Me.GroupBox2.Controls.Add(Me.DtpFrDate)
        Me.GroupBox2.Controls.Add(Me.CmbLedger)
        Me.GroupBox2.Controls.Add(Me.LblTrans)
        Me.GroupBox2.Controls.Add(Me.CmdSpecial)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.ChkClosing)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Location = New System.Drawing.Point(8, -4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1000, 104)
        Me.GroupBox2.TabIndex = 279
        Me.GroupBox2.TabStop = False
        '
        'ChkClosingPureWT
        '
        Me.ChkClosingPureWT.AutoSize = True
        Me.ChkClosingPureWT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ChkClosingPureWT.ForeColor = System.Drawing.Color.Blue
        Me.ChkClosingPureWT.Location = New System.Drawing.Point(775, 78)
        Me.ChkClosingPureWT.Name = "ChkClosingPureWT"
        Me.ChkClosingPureWT.Size = New System.Drawing.Size(222, 20)
        Me.ChkClosingPureWT.TabIndex = 429
        Me.ChkClosingPureWT.Text = "CLOSING PURE WEIGHT ONLY"
        Me.ChkClosingPureWT.UseVisualStyleBackColor = True
        '
        'CboTranType
        '
        Me.CboTranType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTranType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTranType.FormattingEnabled = True
        Me.CboTranType.Location = New System.Drawing.Point(177, 10)
        Me.CboTranType.Name = "CboTranType"
        Me.CboTranType.Size = New System.Drawing.Size(159, 24)
        Me.CboTranType.TabIndex = 1
        '
        'CboMetal
        '
        Me.CboMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMetal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboMetal.FormattingEnabled = True
        Me.CboMetal.Location = New System.Drawing.Point(49, 10)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Size = New System.Drawing.Size(128, 24)
        Me.CboMetal.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(-1, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 16)
        Me.Label4.TabIndex = 428
        Me.Label4.Text = "METAL"
        '
        'ChkMetalWise
        '
        Me.ChkMetalWise.AutoSize = True
        Me.ChkMetalWise.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkMetalWise.ForeColor = System.Drawing.Color.Blue
        Me.ChkMetalWise.Location = New System.Drawing.Point(275, 78)
        Me.ChkMetalWise.Name = "ChkMetalWise"
        Me.ChkMetalWise.Size = New System.Drawing.Size(72, 20)
        Me.ChkMetalWise.TabIndex = 4
        Me.ChkMetalWise.Text = "METAL"
        Me.ChkMetalWise.UseVisualStyleBackColor = True
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(747, 42)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(147, 26)
        Me.DtpToDate.TabIndex = 11
        '
        'ChkNil
        '
        Me.ChkNil.AutoSize = True
        Me.ChkNil.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ChkNil.ForeColor = System.Drawing.Color.Blue
        Me.ChkNil.Location = New System.Drawing.Point(384, 78)
        Me.ChkNil.Name = "ChkNil"
        Me.ChkNil.Size = New System.Drawing.Size(85, 20)
        Me.ChkNil.TabIndex = 7
        Me.ChkNil.Text = "WITH NIL"
        Me.ChkNil.UseVisualStyleBackColor = True
        '
        'CboType
        '
        Me.CboType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboType.FormattingEnabled = True
        Me.CboType.Location = New System.Drawing.Point(375, 10)
        Me.CboType.Name = "CboType"
        Me.CboType.Size = New System.Drawing.Size(172, 24)
        Me.CboType.TabIndex = 2
        '
        'ChkCategoryWiseOld
        '
        Me.ChkCategoryWiseOld.AutoSize = True
        Me.ChkCategoryWiseOld.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCategoryWiseOld.ForeColor = System.Drawing.Color.Blue
        Me.ChkCategoryWiseOld.Location = New System.Drawing.Point(275, 45)
        Me.ChkCategoryWiseOld.Name = "ChkCategoryWiseOld"
        Me.ChkCategoryWiseOld.Size = New System.Drawing.Size(102, 20)
        Me.ChkCategoryWiseOld.TabIndex = 5
        Me.ChkCategoryWiseOld.Text = "CATEGORY"
        Me.ChkCategoryWiseOld.UseVisualStyleBackColor = True
        '
        'ChkGrsWt
        '
        Me.ChkGrsWt.AutoSize = True
        Me.ChkGrsWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkGrsWt.ForeColor = System.Drawing.Color.Blue
        Me.ChkGrsWt.Location = New System.Drawing.Point(546, 78)
        Me.ChkGrsWt.Name = "ChkGrsWt"
        Me.ChkGrsWt.Size = New System.Drawing.Size(124, 20)
        Me.ChkGrsWt.TabIndex = 8
        Me.ChkGrsWt.Text = "GRS_WT ONLY"
        Me.ChkGrsWt.UseVisualStyleBackColor = True
        '
        'ChkCategoryWise
        '
        Me.ChkCategoryWise.AutoSize = True
        Me.ChkCategoryWise.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkCategoryWise.ForeColor = System.Drawing.Color.Blue
        Me.ChkCategoryWise.Location = New System.Drawing.Point(292, 120)
        Me.ChkCategoryWise.Name = "ChkCategoryWise"
        Me.ChkCategoryWise.Size = New System.Drawing.Size(139, 20)
        Me.ChkCategoryWise.TabIndex = 419
        Me.ChkCategoryWise.Text = "CATEGORY WISE"
        Me.ChkCategoryWise.UseVisualStyleBackColor = True
        Me.ChkCategoryWise.Visible = False
        '
        'ChkTransaction
        '
        Me.ChkTransaction.AutoSize = True
        Me.ChkTransaction.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkTransaction.ForeColor = System.Drawing.Color.Blue
        Me.ChkTransaction.Location = New System.Drawing.Point(384, 45)
        Me.ChkTransaction.Name = "ChkTransaction"
        Me.ChkTransaction.Size = New System.Drawing.Size(163, 20)
        Me.ChkTransaction.TabIndex = 6
        Me.ChkTransaction.Text = "TRANSACTION ONLY"
        Me.ChkTransaction.UseVisualStyleBackColor = True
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
        Me.CmdExit.Location = New System.Drawing.Point(950, 42)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(47, 26)
        Me.CmdExit.TabIndex = 13
        Me.CmdExit.Text = "E&XIT"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(598, 42)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(147, 26)
        Me.DtpFrDate.TabIndex = 10
        '
        'CmbLedger
        '
        Me.CmbLedger.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbLedger.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbLedger.FormattingEnabled = True
        Me.CmbLedger.Location = New System.Drawing.Point(598, 10)
        Me.CmbLedger.Name = "CmbLedger"
        Me.CmbLedger.Size = New System.Drawing.Size(402, 24)
        Me.CmbLedger.TabIndex = 3
        '
        'LblTrans
        '
        Me.LblTrans.BackColor = System.Drawing.Color.Transparent
        Me.LblTrans.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTrans.ForeColor = System.Drawing.Color.Blue
        Me.LblTrans.Location = New System.Drawing.Point(-4, -32)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(328, 32)
        Me.LblTrans.TabIndex = 414
        Me.LblTrans.Text = "DAILY TRANSACTION REPORT"
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblTrans.Visible = False
        '
        'CmdSpecial
        '
        Me.CmdSpecial.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdSpecial.AutoEllipsis = True
        Me.CmdSpecial.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdSpecial.BackColor = System.Drawing.Color.Transparent
        Me.CmdSpecial.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdSpecial.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSpecial.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdSpecial.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdSpecial.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSpecial.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.CmdSpecial.ForeColor = System.Drawing.Color.Blue
        Me.CmdSpecial.Image = CType(resources.GetObject("CmdSpecial.Image"), System.Drawing.Image)
        Me.CmdSpecial.Location = New System.Drawing.Point(896, 42)
        Me.CmdSpecial.Name = "CmdSpecial"
        Me.CmdSpecial.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSpecial.Size = New System.Drawing.Size(52, 26)
        Me.CmdSpecial.TabIndex = 12
        Me.CmdSpecial.Text = "&VIEW"
        Me.CmdSpecial.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(705, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Date"
        '
        'ChkClosing
        '
        Me.ChkClosing.AutoSize = True
        Me.ChkClosing.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ChkClosing.ForeColor = System.Drawing.Color.Blue
        Me.ChkClosing.Location = New System.Drawing.Point(680, 78)
        Me.ChkClosing.Name = "ChkClosing"
        Me.ChkClosing.Size = New System.Drawing.Size(85, 20)
        Me.ChkClosing.TabIndex = 9
        Me.ChkClosing.Text = "CLOSING"
        Me.ChkClosing.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(546, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 16)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "PARTY"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(333, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 16)
        Me.Label2.TabIndex = 423
        Me.Label2.Text = "TYPE"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(546, 47)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 16)
        Me.Label5.TabIndex = 430
        Me.Label5.Text = "DATE"
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.Msf)
        Me.GroupBox1.Controls.Add(Me.TxtAmount)
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(8, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(8, 106)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1004, 596)
        Me.GroupBox1.TabIndex = 280
        Me.GroupBox1.TabStop = False
        '
        'TxtX
        '
        Me.TxtX.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtX.Location = New System.Drawing.Point(115, 606)
        Me.TxtX.Name = "TxtX"
        Me.TxtX.Size = New System.Drawing.Size(131, 20)
        Me.TxtX.TabIndex = 284
        Me.TxtX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.Location = New System.Drawing.Point(71, 637)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(25, 13)
        Me.Label32.TabIndex = 287
        Me.Label32.Text = "Left"
        '
        'TxtY
        '
        Me.TxtY.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtY.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtY.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtY.Location = New System.Drawing.Point(115, 634)
        Me.TxtY.Name = "TxtY"
        Me.TxtY.Size = New System.Drawing.Size(132, 20)
        Me.TxtY.TabIndex = 285
        Me.TxtY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtAmount1
        '
        Me.TxtAmount1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAmount1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAmount1.Font = New System.Drawing.Font("Lucida Console", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount1.Location = New System.Drawing.Point(472, 331)
        Me.TxtAmount1.Name = "TxtAmount1"
        Me.TxtAmount1.Size = New System.Drawing.Size(84, 23)
        Me.TxtAmount1.TabIndex = 283
        Me.TxtAmount1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtAmount1.Visible = False
        '
        'imgFish
        '
        Me.imgFish.BackColor = System.Drawing.Color.Transparent
        Me.imgFish.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.imgFish.Image = CType(resources.GetObject("imgFish.Image"), System.Drawing.Image)
        Me.imgFish.Location = New System.Drawing.Point(870, 553)
        Me.imgFish.Name = "imgFish"
        Me.imgFish.Size = New System.Drawing.Size(120, 114)
        Me.imgFish.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgFish.TabIndex = 282
        Me.imgFish.TabStop = False
        Me.imgFish.Visible = False
        '
        'SkTimer
        '
        Me.SkTimer.Interval = 1000
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(70, 609)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(26, 13)
        Me.Label31.TabIndex = 286
        Me.Label31.Text = "Top"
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
        Me.CboBranch.Location = New System.Drawing.Point(0, 36)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(272, 68)
        Me.CboBranch.TabIndex = 431
        Me.CboBranch.UseCompatibleStateImageBehavior = False
        Me.CboBranch.View = System.Windows.Forms.View.Details
        '
        'FrmDailyTransactionReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1018, 740)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.TxtX)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.TxtY)
        Me.Controls.Add(Me.TxtAmount1)
        Me.Controls.Add(Me.imgFish)
        Me.Controls.Add(Me.Label31)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmDailyTransactionReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DAILY TRANSACTION REPORT"
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.imgFish, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
