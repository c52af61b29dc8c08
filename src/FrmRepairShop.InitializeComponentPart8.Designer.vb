Partial Class FrmRepairShop
    Inherits System.Windows.Forms.Form


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmRepairShop))
        '
        'TxtTPurAmtWODisc
        '
        Me.TxtTPurAmtWODisc.Location = New System.Drawing.Point(812, 257)
        Me.TxtTPurAmtWODisc.Name = "TxtTPurAmtWODisc"
        Me.TxtTPurAmtWODisc.Size = New System.Drawing.Size(89, 20)
        Me.TxtTPurAmtWODisc.TabIndex = 536
        '
        'TextBox33
        '
        Me.TextBox33.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox33.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TextBox33.Location = New System.Drawing.Point(497, 257)
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(60, 20)
        Me.TextBox33.TabIndex = 535
        '
        'TxtPurNetWt
        '
        Me.TxtPurNetWt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtPurNetWt.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtPurNetWt.Location = New System.Drawing.Point(423, 257)
        Me.TxtPurNetWt.Name = "TxtPurNetWt"
        Me.TxtPurNetWt.Size = New System.Drawing.Size(73, 20)
        Me.TxtPurNetWt.TabIndex = 534
        '
        'TextBox35
        '
        Me.TextBox35.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox35.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TextBox35.Location = New System.Drawing.Point(364, 257)
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Size = New System.Drawing.Size(58, 20)
        Me.TextBox35.TabIndex = 533
        '
        'TxtPurGrsWt
        '
        Me.TxtPurGrsWt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtPurGrsWt.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtPurGrsWt.Location = New System.Drawing.Point(288, 257)
        Me.TxtPurGrsWt.Name = "TxtPurGrsWt"
        Me.TxtPurGrsWt.Size = New System.Drawing.Size(75, 20)
        Me.TxtPurGrsWt.TabIndex = 532
        '
        'TxtPurPcs
        '
        Me.TxtPurPcs.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtPurPcs.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtPurPcs.Location = New System.Drawing.Point(238, 257)
        Me.TxtPurPcs.Name = "TxtPurPcs"
        Me.TxtPurPcs.Size = New System.Drawing.Size(49, 20)
        Me.TxtPurPcs.TabIndex = 531
        '
        'MsfPU
        '
        Me.MsfPU.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfPU.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfPU.ForeColor = System.Drawing.Color.Black
        Me.MsfPU.Location = New System.Drawing.Point(2, 1)
        Me.MsfPU.Name = "MsfPU"
        Me.MsfPU.Rows.DefaultSize = 19
        Me.MsfPU.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfPU.Size = New System.Drawing.Size(1215, 254)
        Me.MsfPU.StyleInfo = resources.GetString("MsfPU.StyleInfo")
        Me.MsfPU.TabIndex = 530
        '
        'TxtSalManCodeP
        '
        Me.TxtSalManCodeP.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtSalManCodeP.Location = New System.Drawing.Point(583, 126)
        Me.TxtSalManCodeP.Name = "TxtSalManCodeP"
        Me.TxtSalManCodeP.Size = New System.Drawing.Size(52, 26)
        Me.TxtSalManCodeP.TabIndex = 666
        '
        'CboPProduct
        '
        Me.CboPProduct.BackColor = System.Drawing.Color.FromArgb(243, 249, 255)
        Me.CboPProduct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboPProduct.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboPProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPProduct.FormattingEnabled = True
        Me.CboPProduct.Location = New System.Drawing.Point(584, 133)
        Me.CboPProduct.Name = "CboPProduct"
        Me.CboPProduct.Size = New System.Drawing.Size(67, 21)
        Me.CboPProduct.TabIndex = 668
        Me.CboPProduct.Visible = False
        '
        'CboStockType
        '
        Me.CboStockType.BackColor = System.Drawing.Color.FromArgb(243, 249, 255)
        Me.CboStockType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboStockType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboStockType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboStockType.FormattingEnabled = True
        Me.CboStockType.Location = New System.Drawing.Point(600, 22)
        Me.CboStockType.Name = "CboStockType"
        Me.CboStockType.Size = New System.Drawing.Size(67, 21)
        Me.CboStockType.TabIndex = 667
        Me.CboStockType.Visible = False
        '
        'CboMethod
        '
        Me.CboMethod.BackColor = System.Drawing.Color.FromArgb(243, 249, 255)
        Me.CboMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboMethod.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboMethod.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboMethod.FormattingEnabled = True
        Me.CboMethod.Location = New System.Drawing.Point(576, 129)
        Me.CboMethod.Name = "CboMethod"
        Me.CboMethod.Size = New System.Drawing.Size(67, 21)
        Me.CboMethod.TabIndex = 669
        Me.CboMethod.Visible = False
        '
        'CboCashExchange
        '
        Me.CboCashExchange.BackColor = System.Drawing.Color.FromArgb(243, 249, 255)
        Me.CboCashExchange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashExchange.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboCashExchange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashExchange.FormattingEnabled = True
        Me.CboCashExchange.Location = New System.Drawing.Point(584, 137)
        Me.CboCashExchange.Name = "CboCashExchange"
        Me.CboCashExchange.Size = New System.Drawing.Size(67, 21)
        Me.CboCashExchange.TabIndex = 670
        Me.CboCashExchange.Visible = False
        '
        'TabSR
        '
        Me.TabSR.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.TabSR.Controls.Add(Me.TxtSRBillNo)
        Me.TabSR.Controls.Add(Me.Label80)
        Me.TabSR.Controls.Add(Me.TxtTSalDiaAmtSR)
        Me.TabSR.Controls.Add(Me.TxtTSalDiaWtSR)
        Me.TabSR.Controls.Add(Me.TxtTSalStAmtSR)
        Me.TabSR.Controls.Add(Me.TxtSalAmtWODiaStSr)
        Me.TabSR.Controls.Add(Me.MsfSRDetails)
        Me.TabSR.Controls.Add(Me.Label69)
        Me.TabSR.Controls.Add(Me.Label68)
        Me.TabSR.Controls.Add(Me.cmdSR)
        Me.TabSR.Controls.Add(Me.CboSubProduct)
        Me.TabSR.Controls.Add(Me.Label67)
        Me.TabSR.Controls.Add(Me.DtpSRToDate)
        Me.TabSR.Controls.Add(Me.DtpSRFrDate)
        Me.TabSR.Controls.Add(Me.TextBox38)
        Me.TabSR.Controls.Add(Me.TextBox39)
        Me.TabSR.Controls.Add(Me.TextBox40)
        Me.TabSR.Controls.Add(Me.TxtTSalTotalSR)
        Me.TabSR.Controls.Add(Me.TxtTSalTaxSR)
        Me.TabSR.Controls.Add(Me.TxtTSalAmtSR)
        Me.TabSR.Controls.Add(Me.TxtTSalDiscSR)
        Me.TabSR.Controls.Add(Me.TxtTSalAmtWODiscSR)
        Me.TabSR.Controls.Add(Me.TxtTPartlySalWtSR)
        Me.TabSR.Controls.Add(Me.TxtTSalNetWtSR)
        Me.TabSR.Controls.Add(Me.TxtTSalStWtSR)
        Me.TabSR.Controls.Add(Me.TxtTSalGrsWtSR)
        Me.TabSR.Controls.Add(Me.TxtTSalPcsSR)
        Me.TabSR.Controls.Add(Me.MsfSR)
        Me.TabSR.Controls.Add(Me.TxtSalManCodeR)
        Me.TabSR.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TabSR.Location = New System.Drawing.Point(4, 28)
        Me.TabSR.Name = "TabSR"
        Me.TabSR.Size = New System.Drawing.Size(1218, 278)
        Me.TabSR.TabIndex = 2
        Me.TabSR.Text = "Sales Return               "
        '
        'TxtSRBillNo
        '
        Me.TxtSRBillNo.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtSRBillNo.Location = New System.Drawing.Point(982, 3)
        Me.TxtSRBillNo.Name = "TxtSRBillNo"
        Me.TxtSRBillNo.Size = New System.Drawing.Size(145, 26)
        Me.TxtSRBillNo.TabIndex = 682
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.ForeColor = System.Drawing.Color.Blue
        Me.Label80.Location = New System.Drawing.Point(938, 8)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(44, 16)
        Me.Label80.TabIndex = 681
        Me.Label80.Text = "BillNo"
        '
        'TxtTSalDiaAmtSR
        '
        Me.TxtTSalDiaAmtSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalDiaAmtSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalDiaAmtSR.Location = New System.Drawing.Point(694, 129)
        Me.TxtTSalDiaAmtSR.Name = "TxtTSalDiaAmtSR"
        Me.TxtTSalDiaAmtSR.Size = New System.Drawing.Size(61, 20)
        Me.TxtTSalDiaAmtSR.TabIndex = 678
        Me.TxtTSalDiaAmtSR.Visible = False
        '
        'TxtTSalDiaWtSR
        '
        Me.TxtTSalDiaWtSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalDiaWtSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalDiaWtSR.Location = New System.Drawing.Point(604, 129)
        Me.TxtTSalDiaWtSR.Name = "TxtTSalDiaWtSR"
        Me.TxtTSalDiaWtSR.Size = New System.Drawing.Size(89, 20)
        Me.TxtTSalDiaWtSR.TabIndex = 677
        Me.TxtTSalDiaWtSR.Visible = False
        '
        'TxtTSalStAmtSR
        '
        Me.TxtTSalStAmtSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalStAmtSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalStAmtSR.Location = New System.Drawing.Point(554, 129)
        Me.TxtTSalStAmtSR.Name = "TxtTSalStAmtSR"
        Me.TxtTSalStAmtSR.Size = New System.Drawing.Size(49, 20)
        Me.TxtTSalStAmtSR.TabIndex = 676
        Me.TxtTSalStAmtSR.Visible = False
        '
        'TxtSalAmtWODiaStSr
        '
        Me.TxtSalAmtWODiaStSr.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtSalAmtWODiaStSr.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtSalAmtWODiaStSr.Location = New System.Drawing.Point(464, 129)
        Me.TxtSalAmtWODiaStSr.Name = "TxtSalAmtWODiaStSr"
        Me.TxtSalAmtWODiaStSr.Size = New System.Drawing.Size(89, 20)
        Me.TxtSalAmtWODiaStSr.TabIndex = 675
        Me.TxtSalAmtWODiaStSr.Visible = False
        '
        'MsfSRDetails
        '
        Me.MsfSRDetails.AllowEditing = False
        Me.MsfSRDetails.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfSRDetails.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfSRDetails.ForeColor = System.Drawing.Color.Black
        Me.MsfSRDetails.Location = New System.Drawing.Point(2, 27)
        Me.MsfSRDetails.Name = "MsfSRDetails"
        Me.MsfSRDetails.Rows.DefaultSize = 19
        Me.MsfSRDetails.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfSRDetails.Size = New System.Drawing.Size(32, 225)
        Me.MsfSRDetails.StyleInfo = resources.GetString("MsfSRDetails.StyleInfo")
        Me.MsfSRDetails.TabIndex = 674
        Me.MsfSRDetails.Visible = False
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.ForeColor = System.Drawing.Color.Blue
        Me.Label69.Location = New System.Drawing.Point(220, 7)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(25, 16)
        Me.Label69.TabIndex = 673
        Me.Label69.Text = "To"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.ForeColor = System.Drawing.Color.Blue
        Me.Label68.Location = New System.Drawing.Point(3, 7)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(39, 16)
        Me.Label68.TabIndex = 672
        Me.Label68.Text = "From"
        '
        'cmdSR
        '
        Me.cmdSR.BackColor = System.Drawing.Color.FromArgb(243, 249, 255)
        Me.cmdSR.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSR.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdSR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSR.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSR.ForeColor = System.Drawing.Color.Blue
        Me.cmdSR.Image = CType(resources.GetObject("cmdSR.Image"), System.Drawing.Image)
        Me.cmdSR.Location = New System.Drawing.Point(1133, 0)
        Me.cmdSR.Name = "cmdSR"
        Me.cmdSR.Size = New System.Drawing.Size(84, 29)
        Me.cmdSR.TabIndex = 671
        Me.cmdSR.Text = "Show"
        Me.cmdSR.UseVisualStyleBackColor = False
        '
        'CboSubProduct
        '
        Me.CboSubProduct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSubProduct.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboSubProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSubProduct.FormattingEnabled = True
        Me.CboSubProduct.Location = New System.Drawing.Point(495, 3)
        Me.CboSubProduct.Name = "CboSubProduct"
        Me.CboSubProduct.Size = New System.Drawing.Size(438, 26)
        Me.CboSubProduct.TabIndex = 670
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.Color.Blue
        Me.Label67.Location = New System.Drawing.Point(404, 8)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(94, 16)
        Me.Label67.TabIndex = 669
        Me.Label67.Text = "Product Name"
        '
        'DtpSRToDate
        '
        Me.DtpSRToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpSRToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpSRToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpSRToDate.Location = New System.Drawing.Point(257, 4)
        Me.DtpSRToDate.Name = "DtpSRToDate"
        Me.DtpSRToDate.Size = New System.Drawing.Size(143, 22)
        Me.DtpSRToDate.TabIndex = 668
        '
        'DtpSRFrDate
        '
        Me.DtpSRFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpSRFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpSRFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpSRFrDate.Location = New System.Drawing.Point(63, 4)
        Me.DtpSRFrDate.Name = "DtpSRFrDate"
        Me.DtpSRFrDate.Size = New System.Drawing.Size(143, 22)
        Me.DtpSRFrDate.TabIndex = 667
        '
        'TextBox38
        '
        Me.TextBox38.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox38.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TextBox38.Location = New System.Drawing.Point(1195, 257)
        Me.TextBox38.Name = "TextBox38"
        Me.TextBox38.Size = New System.Drawing.Size(22, 20)
        Me.TextBox38.TabIndex = 543
        '
        'TextBox39
        '
        Me.TextBox39.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox39.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TextBox39.Location = New System.Drawing.Point(2, 257)
        Me.TextBox39.Name = "TextBox39"
        Me.TextBox39.Size = New System.Drawing.Size(235, 20)
        Me.TextBox39.TabIndex = 542
        Me.TextBox39.Text = "SALES RETURN DETAILS"
        '
        'TextBox40
        '
        Me.TextBox40.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox40.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TextBox40.Location = New System.Drawing.Point(558, 257)
        Me.TextBox40.Name = "TextBox40"
        Me.TextBox40.Size = New System.Drawing.Size(253, 20)
        Me.TextBox40.TabIndex = 541
        '
        'TxtTSalTotalSR
        '
        Me.TxtTSalTotalSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalTotalSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTSalTotalSR.Location = New System.Drawing.Point(1104, 257)
        Me.TxtTSalTotalSR.Name = "TxtTSalTotalSR"
        Me.TxtTSalTotalSR.Size = New System.Drawing.Size(90, 20)
        Me.TxtTSalTotalSR.TabIndex = 540
        '
        'TxtTSalTaxSR
        '
        Me.TxtTSalTaxSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalTaxSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalTaxSR.Location = New System.Drawing.Point(1042, 257)
        Me.TxtTSalTaxSR.Name = "TxtTSalTaxSR"
        Me.TxtTSalTaxSR.Size = New System.Drawing.Size(61, 20)
        Me.TxtTSalTaxSR.TabIndex = 539
        '
        'TxtTSalAmtSR
        '
        Me.TxtTSalAmtSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalAmtSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalAmtSR.Location = New System.Drawing.Point(952, 257)
        Me.TxtTSalAmtSR.Name = "TxtTSalAmtSR"
        Me.TxtTSalAmtSR.Size = New System.Drawing.Size(89, 20)
        Me.TxtTSalAmtSR.TabIndex = 538
        '
        'TxtTSalDiscSR
        '
        Me.TxtTSalDiscSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalDiscSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalDiscSR.Location = New System.Drawing.Point(902, 257)
        Me.TxtTSalDiscSR.Name = "TxtTSalDiscSR"
        Me.TxtTSalDiscSR.Size = New System.Drawing.Size(49, 20)
        Me.TxtTSalDiscSR.TabIndex = 537
        '
        'TxtTSalAmtWODiscSR
        '
        Me.TxtTSalAmtWODiscSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalAmtWODiscSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalAmtWODiscSR.Location = New System.Drawing.Point(812, 257)
        Me.TxtTSalAmtWODiscSR.Name = "TxtTSalAmtWODiscSR"
        Me.TxtTSalAmtWODiscSR.Size = New System.Drawing.Size(89, 20)
        Me.TxtTSalAmtWODiscSR.TabIndex = 536
        '
        'TxtTPartlySalWtSR
        '
        Me.TxtTPartlySalWtSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTPartlySalWtSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTPartlySalWtSR.Location = New System.Drawing.Point(497, 257)
        Me.TxtTPartlySalWtSR.Name = "TxtTPartlySalWtSR"
        Me.TxtTPartlySalWtSR.Size = New System.Drawing.Size(60, 20)
        Me.TxtTPartlySalWtSR.TabIndex = 535
        '
        'TxtTSalNetWtSR
        '
        Me.TxtTSalNetWtSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalNetWtSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalNetWtSR.Location = New System.Drawing.Point(423, 257)
        Me.TxtTSalNetWtSR.Name = "TxtTSalNetWtSR"
        Me.TxtTSalNetWtSR.Size = New System.Drawing.Size(73, 20)
        Me.TxtTSalNetWtSR.TabIndex = 534
        '
        'TxtTSalStWtSR
        '
        Me.TxtTSalStWtSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalStWtSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalStWtSR.Location = New System.Drawing.Point(364, 257)
        Me.TxtTSalStWtSR.Name = "TxtTSalStWtSR"
        Me.TxtTSalStWtSR.Size = New System.Drawing.Size(58, 20)
        Me.TxtTSalStWtSR.TabIndex = 533
        '
        'TxtTSalGrsWtSR
        '
        Me.TxtTSalGrsWtSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalGrsWtSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalGrsWtSR.Location = New System.Drawing.Point(288, 257)
        Me.TxtTSalGrsWtSR.Name = "TxtTSalGrsWtSR"
        Me.TxtTSalGrsWtSR.Size = New System.Drawing.Size(75, 20)
        Me.TxtTSalGrsWtSR.TabIndex = 532
        '
        'TxtTSalPcsSR
        '
        Me.TxtTSalPcsSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalPcsSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalPcsSR.Location = New System.Drawing.Point(238, 257)
        Me.TxtTSalPcsSR.Name = "TxtTSalPcsSR"
        Me.TxtTSalPcsSR.Size = New System.Drawing.Size(49, 20)
        Me.TxtTSalPcsSR.TabIndex = 531
        '
        'MsfSR
        '
        Me.MsfSR.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfSR.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfSR.ForeColor = System.Drawing.Color.Black
        Me.MsfSR.Location = New System.Drawing.Point(2, 30)
        Me.MsfSR.Name = "MsfSR"
        Me.MsfSR.Rows.DefaultSize = 19
        Me.MsfSR.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfSR.Size = New System.Drawing.Size(1215, 225)
        Me.MsfSR.StyleInfo = resources.GetString("MsfSR.StyleInfo")
        Me.MsfSR.TabIndex = 530
        '
        'TxtSalManCodeR
        '
        Me.TxtSalManCodeR.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtSalManCodeR.Location = New System.Drawing.Point(583, 126)
        Me.TxtSalManCodeR.Name = "TxtSalManCodeR"
        Me.TxtSalManCodeR.Size = New System.Drawing.Size(52, 26)
        Me.TxtSalManCodeR.TabIndex = 666
        '
        'TxtNames
        '
        Me.TxtNames.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtNames.Location = New System.Drawing.Point(503, 3)
        Me.TxtNames.Name = "TxtNames"
        Me.TxtNames.Size = New System.Drawing.Size(319, 26)
        Me.TxtNames.TabIndex = 22
        '
        'TxtEstTime
        '
        Me.TxtEstTime.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtEstTime.Location = New System.Drawing.Point(389, 33)
        Me.TxtEstTime.Name = "TxtEstTime"
        Me.TxtEstTime.Size = New System.Drawing.Size(106, 26)
        Me.TxtEstTime.TabIndex = 21
        '
        'TxtEstFrom
        '
        Me.TxtEstFrom.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtEstFrom.Location = New System.Drawing.Point(389, 64)
        Me.TxtEstFrom.Name = "TxtEstFrom"
        Me.TxtEstFrom.Size = New System.Drawing.Size(106, 26)
        Me.TxtEstFrom.TabIndex = 20
        '
        'TxtCell
        '
        Me.TxtCell.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtCell.Location = New System.Drawing.Point(200, 64)
        Me.TxtCell.Name = "TxtCell"
        Me.TxtCell.Size = New System.Drawing.Size(117, 26)
        Me.TxtCell.TabIndex = 19
        '
        'TxtCusID
        '
        Me.TxtCusID.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtCusID.Location = New System.Drawing.Point(49, 64)
        Me.TxtCusID.Name = "TxtCusID"
        Me.TxtCusID.Size = New System.Drawing.Size(79, 26)
        Me.TxtCusID.TabIndex = 18
        '
        'TxtRecIssNo
        '
        Me.TxtRecIssNo.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtRecIssNo.Location = New System.Drawing.Point(49, 33)
        Me.TxtRecIssNo.Name = "TxtRecIssNo"
        Me.TxtRecIssNo.Size = New System.Drawing.Size(79, 26)
        Me.TxtRecIssNo.TabIndex = 17
        '
        'RadioShow
        '
        Me.RadioShow.AutoSize = True
        Me.RadioShow.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioShow.ForeColor = System.Drawing.Color.Blue
        Me.RadioShow.Location = New System.Drawing.Point(323, 5)
        Me.RadioShow.Name = "RadioShow"
        Me.RadioShow.Size = New System.Drawing.Size(62, 23)
        Me.RadioShow.TabIndex = 16
        Me.RadioShow.Text = "Show"
        Me.RadioShow.UseVisualStyleBackColor = True
        '
        'RadioModify
        '
        Me.RadioModify.AutoSize = True
        Me.RadioModify.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioModify.ForeColor = System.Drawing.Color.Blue
        Me.RadioModify.Location = New System.Drawing.Point(223, 5)
        Me.RadioModify.Name = "RadioModify"
        Me.RadioModify.Size = New System.Drawing.Size(71, 23)
        Me.RadioModify.TabIndex = 15
        Me.RadioModify.Text = "Modify"
        Me.RadioModify.UseVisualStyleBackColor = True
        '
        'RadioNew
        '
        Me.RadioNew.AutoSize = True
        Me.RadioNew.Checked = True
        Me.RadioNew.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioNew.ForeColor = System.Drawing.Color.Blue
        Me.RadioNew.Location = New System.Drawing.Point(145, 5)
        Me.RadioNew.Name = "RadioNew"
        Me.RadioNew.Size = New System.Drawing.Size(57, 23)
        Me.RadioNew.TabIndex = 14
        Me.RadioNew.TabStop = True
        Me.RadioNew.Text = "New"
        Me.RadioNew.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.FromArgb(243, 249, 255)
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSave.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSave.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.Blue
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.Location = New System.Drawing.Point(1141, 34)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(84, 30)
        Me.cmdSave.TabIndex = 10
        Me.cmdSave.Text = "Save"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(243, 249, 255)
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Blue
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(1141, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(84, 30)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "&View"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'cmdlogin
        '
        Me.cmdlogin.BackColor = System.Drawing.Color.FromArgb(243, 249, 255)
        Me.cmdlogin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdlogin.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdlogin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdlogin.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdlogin.ForeColor = System.Drawing.Color.Blue
        Me.cmdlogin.Image = CType(resources.GetObject("cmdlogin.Image"), System.Drawing.Image)
        Me.cmdlogin.Location = New System.Drawing.Point(1056, 3)
        Me.cmdlogin.Name = "cmdlogin"
        Me.cmdlogin.Size = New System.Drawing.Size(84, 30)
        Me.cmdlogin.TabIndex = 8
        Me.cmdlogin.Text = "Print"
        Me.cmdlogin.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(389, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(109, 19)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Customer Name"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(334, 68)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 19)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "From"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(145, 68)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 19)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Mobile"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(145, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 19)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Date"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(3, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(25, 19)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "ID"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(3, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 19)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "No"
        '
        'TxtRemarks
        '
        Me.TxtRemarks.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtRemarks.Location = New System.Drawing.Point(87, 518)
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.Size = New System.Drawing.Size(1128, 26)
        Me.TxtRemarks.TabIndex = 713
        '
        'SkTimer
        '
        Me.SkTimer.Enabled = True
        Me.SkTimer.Interval = 1000
        '
        'SKOpenFileDialog
        '
        Me.SKOpenFileDialog.FileName = "OpenFileDialog1"
        '
        'FrameView
        '
        Me.FrameView.BackColor = System.Drawing.Color.Transparent
        Me.FrameView.Controls.Add(Me.CboViewType)
        Me.FrameView.Controls.Add(Me.FrameCustomerE)
        Me.FrameView.Controls.Add(Me.C1FlexGrid2)
        Me.FrameView.Controls.Add(Me.FrameColl)
        Me.FrameView.Controls.Add(Me.cbosubProductv)
        Me.FrameView.Controls.Add(Me.CmbParty1)
        Me.FrameView.Controls.Add(Me.Label202)
        Me.FrameView.Controls.Add(Me.TxtSearchBillNoTo)
        Me.FrameView.Controls.Add(Me.DtpViewTo)
        Me.FrameView.Controls.Add(Me.TxtToAmt)
        Me.FrameView.Controls.Add(Me.TxtFrAmt)
        Me.FrameView.Controls.Add(Me.TxtSearchBillNo)
        Me.FrameView.Controls.Add(Me.Label203)
        Me.FrameView.Controls.Add(Me.Label204)
        Me.FrameView.Controls.Add(Me.Label205)
        Me.FrameView.Controls.Add(Me.Label206)
        Me.FrameView.Controls.Add(Me.cbouser)
        Me.FrameView.Controls.Add(Me.CboNode)
        Me.FrameView.Controls.Add(Me.Label207)
        Me.FrameView.Controls.Add(Me.DtpView)
        Me.FrameView.Controls.Add(Me.DataView)
        Me.FrameView.Controls.Add(Me.Label208)
        Me.FrameView.Controls.Add(Me.Label209)
        Me.FrameView.Controls.Add(Me.ComboBox5)
        Me.FrameView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameView.Location = New System.Drawing.Point(601, 151)
        Me.FrameView.Name = "FrameView"
        Me.FrameView.Size = New System.Drawing.Size(32, 260)
        Me.FrameView.TabIndex = 592
        Me.FrameView.Visible = False
        '
        'CboViewType
        '
        Me.CboViewType.FormattingEnabled = True
        Me.CboViewType.Location = New System.Drawing.Point(-100, 118)
        Me.CboViewType.Name = "CboViewType"
        Me.CboViewType.Size = New System.Drawing.Size(232, 24)
        Me.CboViewType.TabIndex = 213
        Me.CboViewType.Visible = False
        '
        'FrameCustomerE
        '
        Me.FrameCustomerE.Controls.Add(Me.CusflxE)
        Me.FrameCustomerE.Controls.Add(Me.TxtPanNoE)
        Me.FrameCustomerE.Controls.Add(Me.TxtCusCodeE)
        Me.FrameCustomerE.Controls.Add(Me.Label132)
        Me.FrameCustomerE.Controls.Add(Me.Label133)
        Me.FrameCustomerE.Controls.Add(Me.TxtPhoneE)
        Me.FrameCustomerE.Controls.Add(Me.TxtAdd3E)
        Me.FrameCustomerE.Controls.Add(Me.TxtAdd2E)
        Me.FrameCustomerE.Controls.Add(Me.CboCityE)
        Me.FrameCustomerE.Controls.Add(Me.CboAreaE)
        Me.FrameCustomerE.Controls.Add(Me.TxtAdd1E)
        Me.FrameCustomerE.Controls.Add(Me.TxtDoorNoE)
        Me.FrameCustomerE.Controls.Add(Me.TxtCoE)
        Me.FrameCustomerE.Controls.Add(Me.TxtNameE)
        Me.FrameCustomerE.Controls.Add(Me.TxtPinCodeE)
        Me.FrameCustomerE.Controls.Add(Me.TxtCellE)
        Me.FrameCustomerE.Controls.Add(Me.Label134)
        Me.FrameCustomerE.Controls.Add(Me.Label193)
        Me.FrameCustomerE.Controls.Add(Me.Label194)
        Me.FrameCustomerE.Controls.Add(Me.Label195)
        Me.FrameCustomerE.Controls.Add(Me.Label196)
        Me.FrameCustomerE.Controls.Add(Me.Label197)
        Me.FrameCustomerE.Controls.Add(Me.Label198)
        Me.FrameCustomerE.Controls.Add(Me.Label199)
        Me.FrameCustomerE.Controls.Add(Me.Label200)
        Me.FrameCustomerE.Controls.Add(Me.Label201)
        Me.FrameCustomerE.Controls.Add(Me.ChkAddressE)
        Me.FrameCustomerE.Location = New System.Drawing.Point(224, -38)
        Me.FrameCustomerE.Name = "FrameCustomerE"
        Me.FrameCustomerE.Size = New System.Drawing.Size(54, 53)
        Me.FrameCustomerE.TabIndex = 196
        Me.FrameCustomerE.TabStop = False
        Me.FrameCustomerE.Visible = False
        '
        'CusflxE
        '
        Me.CusflxE.AllowColumnReorder = True
        Me.CusflxE.AllowDrop = True
        Me.CusflxE.AutoArrange = False
        Me.CusflxE.BackColor = System.Drawing.Color.FromArgb(243, 249, 255)
        Me.CusflxE.BackgroundImageTiled = True
        Me.CusflxE.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CusflxE.ForeColor = System.Drawing.Color.Black
        Me.CusflxE.FullRowSelect = True
        Me.CusflxE.GridLines = True
        Me.CusflxE.LabelEdit = True
        Me.CusflxE.Location = New System.Drawing.Point(6, 11)
        Me.CusflxE.MultiSelect = False
        Me.CusflxE.Name = "CusflxE"
        Me.CusflxE.Size = New System.Drawing.Size(529, 275)
        Me.CusflxE.TabIndex = 517
        Me.CusflxE.UseCompatibleStateImageBehavior = False
        Me.CusflxE.View = System.Windows.Forms.View.Details
        Me.CusflxE.Visible = False
        '
        'TxtPanNoE
        '
        Me.TxtPanNoE.AcceptsReturn = True
        Me.TxtPanNoE.BackColor = System.Drawing.Color.FromArgb(243, 249, 255)
        Me.TxtPanNoE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPanNoE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPanNoE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPanNoE.Location = New System.Drawing.Point(339, 496)
        Me.TxtPanNoE.MaxLength = 0
        Me.TxtPanNoE.Name = "TxtPanNoE"
        Me.TxtPanNoE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPanNoE.Size = New System.Drawing.Size(197, 26)
        Me.TxtPanNoE.TabIndex = 61
        '
        'TxtCusCodeE
        '
        Me.TxtCusCodeE.AcceptsReturn = True
        Me.TxtCusCodeE.BackColor = System.Drawing.Color.FromArgb(243, 249, 255)
        Me.TxtCusCodeE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCusCodeE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCusCodeE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCusCodeE.Location = New System.Drawing.Point(443, 292)
        Me.TxtCusCodeE.MaxLength = 0
        Me.TxtCusCodeE.Name = "TxtCusCodeE"
        Me.TxtCusCodeE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCusCodeE.Size = New System.Drawing.Size(93, 26)
        Me.TxtCusCodeE.TabIndex = 59
        '
        'Label132
        '
        Me.Label132.AutoSize = True
        Me.Label132.BackColor = System.Drawing.Color.Transparent
        Me.Label132.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label132.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label132.ForeColor = System.Drawing.Color.Blue
        Me.Label132.Location = New System.Drawing.Point(301, 441)
        Me.Label132.Name = "Label132"
        Me.Label132.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label132.Size = New System.Drawing.Size(30, 16)
        Me.Label132.TabIndex = 53
        Me.Label132.Text = "City"
        '
        'Label133
        '
        Me.Label133.AutoSize = True
        Me.Label133.BackColor = System.Drawing.Color.Transparent
        Me.Label133.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label133.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label133.ForeColor = System.Drawing.Color.Blue
        Me.Label133.Location = New System.Drawing.Point(174, 354)
        Me.Label133.Name = "Label133"
        Me.Label133.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label133.Size = New System.Drawing.Size(59, 16)
        Me.Label133.TabIndex = 50
        Me.Label133.Text = "Address"
        '
        'TxtPhoneE
        '
        Me.TxtPhoneE.AcceptsReturn = True
        Me.TxtPhoneE.BackColor = System.Drawing.Color.FromArgb(243, 249, 255)
        Me.TxtPhoneE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPhoneE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPhoneE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPhoneE.Location = New System.Drawing.Point(339, 467)
        Me.TxtPhoneE.MaxLength = 0
        Me.TxtPhoneE.Name = "TxtPhoneE"
        Me.TxtPhoneE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPhoneE.Size = New System.Drawing.Size(198, 26)
        Me.TxtPhoneE.TabIndex = 47
        '
        'TxtAdd3E
        '
        Me.TxtAdd3E.AcceptsReturn = True
        Me.TxtAdd3E.BackColor = System.Drawing.Color.FromArgb(243, 249, 255)
        Me.TxtAdd3E.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAdd3E.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdd3E.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAdd3E.Location = New System.Drawing.Point(60, 408)
        Me.TxtAdd3E.MaxLength = 0
        Me.TxtAdd3E.Name = "TxtAdd3E"
        Me.TxtAdd3E.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAdd3E.Size = New System.Drawing.Size(476, 26)
        Me.TxtAdd3E.TabIndex = 41
        '
        'TxtAdd2E
        '
        Me.TxtAdd2E.AcceptsReturn = True
        Me.TxtAdd2E.BackColor = System.Drawing.Color.FromArgb(243, 249, 255)
        Me.TxtAdd2E.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAdd2E.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdd2E.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAdd2E.Location = New System.Drawing.Point(60, 379)
        Me.TxtAdd2E.MaxLength = 0
        Me.TxtAdd2E.Name = "TxtAdd2E"
        Me.TxtAdd2E.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAdd2E.Size = New System.Drawing.Size(476, 26)
        Me.TxtAdd2E.TabIndex = 40
        '
        'CboCityE
        '
        Me.CboCityE.BackColor = System.Drawing.Color.FromArgb(243, 249, 255)
        Me.CboCityE.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboCityE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCityE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboCityE.Location = New System.Drawing.Point(338, 437)
        Me.CboCityE.Name = "CboCityE"
        Me.CboCityE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboCityE.Size = New System.Drawing.Size(201, 26)
        Me.CboCityE.TabIndex = 44
        '
        'CboAreaE
        '
        Me.CboAreaE.BackColor = System.Drawing.Color.FromArgb(243, 249, 255)
        Me.CboAreaE.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboAreaE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboAreaE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboAreaE.Location = New System.Drawing.Point(60, 437)
        Me.CboAreaE.Name = "CboAreaE"
        Me.CboAreaE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboAreaE.Size = New System.Drawing.Size(233, 26)
        Me.CboAreaE.TabIndex = 43
        '
        'TxtAdd1E
        '
        Me.TxtAdd1E.AcceptsReturn = True
        Me.TxtAdd1E.BackColor = System.Drawing.Color.FromArgb(243, 249, 255)
        Me.TxtAdd1E.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAdd1E.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdd1E.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAdd1E.Location = New System.Drawing.Point(233, 350)
        Me.TxtAdd1E.MaxLength = 0
        Me.TxtAdd1E.Name = "TxtAdd1E"
        Me.TxtAdd1E.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAdd1E.Size = New System.Drawing.Size(303, 26)
        Me.TxtAdd1E.TabIndex = 39
        '
        'TxtDoorNoE
        '
        Me.TxtDoorNoE.AcceptsReturn = True
        Me.TxtDoorNoE.BackColor = System.Drawing.Color.FromArgb(243, 249, 255)
        Me.TxtDoorNoE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDoorNoE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDoorNoE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDoorNoE.Location = New System.Drawing.Point(60, 350)
        Me.TxtDoorNoE.MaxLength = 0
        Me.TxtDoorNoE.Name = "TxtDoorNoE"
        Me.TxtDoorNoE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDoorNoE.Size = New System.Drawing.Size(110, 26)
        Me.TxtDoorNoE.TabIndex = 38
        '
        'TxtCoE
        '
        Me.TxtCoE.AcceptsReturn = True
        Me.TxtCoE.BackColor = System.Drawing.Color.FromArgb(243, 249, 255)
        Me.TxtCoE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCoE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCoE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCoE.Location = New System.Drawing.Point(60, 321)
        Me.TxtCoE.MaxLength = 0
        Me.TxtCoE.Name = "TxtCoE"
        Me.TxtCoE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCoE.Size = New System.Drawing.Size(476, 26)
        Me.TxtCoE.TabIndex = 37
        '
        'TxtNameE
        '
        Me.TxtNameE.AcceptsReturn = True
        Me.TxtNameE.BackColor = System.Drawing.Color.FromArgb(243, 249, 255)
        Me.TxtNameE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtNameE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNameE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtNameE.Location = New System.Drawing.Point(60, 292)
        Me.TxtNameE.MaxLength = 0
        Me.TxtNameE.Name = "TxtNameE"
        Me.TxtNameE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtNameE.Size = New System.Drawing.Size(328, 26)
        Me.TxtNameE.TabIndex = 36
        '
        'TxtPinCodeE
        '
        Me.TxtPinCodeE.AcceptsReturn = True
        Me.TxtPinCodeE.BackColor = System.Drawing.Color.FromArgb(243, 249, 255)
        Me.TxtPinCodeE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPinCodeE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPinCodeE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPinCodeE.Location = New System.Drawing.Point(60, 467)
        Me.TxtPinCodeE.MaxLength = 0
        Me.TxtPinCodeE.Name = "TxtPinCodeE"
        Me.TxtPinCodeE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPinCodeE.Size = New System.Drawing.Size(231, 26)
        Me.TxtPinCodeE.TabIndex = 45
        '
        'TxtCellE
        '
        Me.TxtCellE.AcceptsReturn = True
        Me.TxtCellE.BackColor = System.Drawing.Color.FromArgb(243, 249, 255)
        Me.TxtCellE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCellE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCellE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCellE.Location = New System.Drawing.Point(60, 496)
        Me.TxtCellE.MaxLength = 0
        Me.TxtCellE.Name = "TxtCellE"
        Me.TxtCellE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCellE.Size = New System.Drawing.Size(231, 26)
        Me.TxtCellE.TabIndex = 42
        '
        'Label134
        '
        Me.Label134.AutoSize = True
        Me.Label134.BackColor = System.Drawing.Color.Transparent
        Me.Label134.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label134.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label134.ForeColor = System.Drawing.Color.Blue
        Me.Label134.Location = New System.Drawing.Point(-2, 500)
        Me.Label134.Name = "Label134"
        Me.Label134.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label134.Size = New System.Drawing.Size(52, 16)
        Me.Label134.TabIndex = 55
        Me.Label134.Text = "Cell No"
        '
        'Label193
        '
        Me.Label193.AutoSize = True
        Me.Label193.BackColor = System.Drawing.Color.Transparent
        Me.Label193.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label193.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    End Sub

End Class
