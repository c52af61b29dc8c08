Partial Class FrmSales
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart9()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSales))
        Me.TabPU.Controls.Add(Me.MsfPU)
        Me.TabPU.Controls.Add(Me.TxtSalManCodeP)
        Me.TabPU.Controls.Add(Me.CboPProduct)
        Me.TabPU.Controls.Add(Me.CboStockType)
        Me.TabPU.Controls.Add(Me.CboMethod)
        Me.TabPU.Controls.Add(Me.CboCashExchange)
        Me.TabPU.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TabPU.Location = New System.Drawing.Point(4, 28)
        Me.TabPU.Name = "TabPU"
        Me.TabPU.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPU.Size = New System.Drawing.Size(1218, 278)
        Me.TabPU.TabIndex = 1
        Me.TabPU.Text = "Purchase                        "
        '
        'CboPRemarks
        '
        Me.CboPRemarks.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPRemarks.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboPRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPRemarks.FormattingEnabled = True
        Me.CboPRemarks.Location = New System.Drawing.Point(744, 23)
        Me.CboPRemarks.Name = "CboPRemarks"
        Me.CboPRemarks.Size = New System.Drawing.Size(67, 21)
        Me.CboPRemarks.TabIndex = 673
        Me.CboPRemarks.Visible = False
        '
        'TextBox25
        '
        Me.TextBox25.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox25.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TextBox25.Location = New System.Drawing.Point(1195, 257)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(22, 20)
        Me.TextBox25.TabIndex = 543
        '
        'TextBox26
        '
        Me.TextBox26.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox26.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TextBox26.Location = New System.Drawing.Point(2, 257)
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(235, 20)
        Me.TextBox26.TabIndex = 542
        Me.TextBox26.Text = "PURCHASE DETAILS"
        '
        'TextBox27
        '
        Me.TextBox27.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox27.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TextBox27.Location = New System.Drawing.Point(558, 257)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(253, 20)
        Me.TextBox27.TabIndex = 541
        '
        'TxtPurTotal
        '
        Me.TxtPurTotal.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtPurTotal.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurTotal.Location = New System.Drawing.Point(1104, 257)
        Me.TxtPurTotal.Name = "TxtPurTotal"
        Me.TxtPurTotal.Size = New System.Drawing.Size(90, 20)
        Me.TxtPurTotal.TabIndex = 540
        '
        'TxtPurTax
        '
        Me.TxtPurTax.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtPurTax.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtPurTax.Location = New System.Drawing.Point(1042, 257)
        Me.TxtPurTax.Name = "TxtPurTax"
        Me.TxtPurTax.Size = New System.Drawing.Size(61, 20)
        Me.TxtPurTax.TabIndex = 539
        '
        'TxtPurAmt
        '
        Me.TxtPurAmt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtPurAmt.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtPurAmt.Location = New System.Drawing.Point(952, 257)
        Me.TxtPurAmt.Name = "TxtPurAmt"
        Me.TxtPurAmt.Size = New System.Drawing.Size(89, 20)
        Me.TxtPurAmt.TabIndex = 538
        '
        'TxtPDisc
        '
        Me.TxtPDisc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtPDisc.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtPDisc.Location = New System.Drawing.Point(902, 257)
        Me.TxtPDisc.Name = "TxtPDisc"
        Me.TxtPDisc.Size = New System.Drawing.Size(49, 20)
        Me.TxtPDisc.TabIndex = 537
        '
        'TxtTPurAmtWODisc
        '
        Me.TxtTPurAmtWODisc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTPurAmtWODisc.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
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
        Me.CboPProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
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
        Me.CboStockType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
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
        Me.CboMethod.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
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
        Me.CboCashExchange.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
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
        Me.cmdSR.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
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
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.LstPurStone)
        Me.TabPage1.Location = New System.Drawing.Point(4, 28)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(1218, 278)
        Me.TabPage1.TabIndex = 3
        Me.TabPage1.Text = "PurchaseStone"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'LstPurStone
        '
        Me.LstPurStone.AllowColumnReorder = True
        Me.LstPurStone.AllowDrop = True
        Me.LstPurStone.AutoArrange = False
        Me.LstPurStone.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LstPurStone.BackgroundImageTiled = True
        Me.LstPurStone.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstPurStone.ForeColor = System.Drawing.Color.Black
        Me.LstPurStone.FullRowSelect = True
        Me.LstPurStone.GridLines = True
        Me.LstPurStone.LabelEdit = True
        Me.LstPurStone.Location = New System.Drawing.Point(2, 1)
        Me.LstPurStone.MultiSelect = False
        Me.LstPurStone.Name = "LstPurStone"
        Me.LstPurStone.Size = New System.Drawing.Size(1215, 254)
        Me.LstPurStone.TabIndex = 691
        Me.LstPurStone.UseCompatibleStateImageBehavior = False
        Me.LstPurStone.View = System.Windows.Forms.View.Details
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
        Me.TxtEstTime.BackColor = System.Drawing.SystemColors.Window
        Me.TxtEstTime.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtEstTime.Location = New System.Drawing.Point(389, 33)
        Me.TxtEstTime.Name = "TxtEstTime"
        Me.TxtEstTime.Size = New System.Drawing.Size(106, 26)
        Me.TxtEstTime.TabIndex = 21
        '
        'TxtEstFrom
        '
        Me.TxtEstFrom.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtEstFrom.Location = New System.Drawing.Point(389, -23)
        Me.TxtEstFrom.Name = "TxtEstFrom"
        Me.TxtEstFrom.Size = New System.Drawing.Size(106, 26)
        Me.TxtEstFrom.TabIndex = 20
        Me.TxtEstFrom.Visible = False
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
        Me.RadioNew.Text = "&New"
        Me.RadioNew.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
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
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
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
        Me.cmdlogin.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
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
        Me.Label7.Size = New System.Drawing.Size(46, 19)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Name"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(323, -3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 19)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "From"
        Me.Label6.Visible = False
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
        'TxtPrintFormat
        '
        Me.TxtPrintFormat.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPrintFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPrintFormat.Location = New System.Drawing.Point(544, 507)
        Me.TxtPrintFormat.Name = "TxtPrintFormat"
        Me.TxtPrintFormat.Size = New System.Drawing.Size(53, 24)
        Me.TxtPrintFormat.TabIndex = 715
        Me.TxtPrintFormat.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtLastVisitDate
        '
        Me.TxtLastVisitDate.Font = New System.Drawing.Font("Times New Roman", 9.75!)
        Me.TxtLastVisitDate.Location = New System.Drawing.Point(996, 534)
        Me.TxtLastVisitDate.Name = "TxtLastVisitDate"
        Me.TxtLastVisitDate.Size = New System.Drawing.Size(232, 22)
        Me.TxtLastVisitDate.TabIndex = 718
        '
        'Label213
        '
        Me.Label213.AutoSize = True
        Me.Label213.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label213.ForeColor = System.Drawing.Color.Blue
        Me.Label213.Location = New System.Drawing.Point(597, 510)
        Me.Label213.Name = "Label213"
        Me.Label213.Size = New System.Drawing.Size(79, 19)
        Me.Label213.TabIndex = 717
        Me.Label213.Text = "Occupation"
        '
        'cmdNewAddress
        '
        Me.cmdNewAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdNewAddress.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdNewAddress.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdNewAddress.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNewAddress.Font = New System.Drawing.Font("Times New Roman", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNewAddress.ForeColor = System.Drawing.Color.Blue
        Me.cmdNewAddress.Image = CType(resources.GetObject("cmdNewAddress.Image"), System.Drawing.Image)
        Me.cmdNewAddress.Location = New System.Drawing.Point(468, -5)
        Me.cmdNewAddress.Name = "cmdNewAddress"
        Me.cmdNewAddress.Size = New System.Drawing.Size(34, 34)
        Me.cmdNewAddress.TabIndex = 724
        Me.cmdNewAddress.Text = "+"
        Me.cmdNewAddress.UseVisualStyleBackColor = False
        '
        'TxtCrStaff
        '
        Me.TxtCrStaff.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCrStaff.Location = New System.Drawing.Point(713, 403)
        Me.TxtCrStaff.Name = "TxtCrStaff"
        Me.TxtCrStaff.Size = New System.Drawing.Size(44, 24)
        Me.TxtCrStaff.TabIndex = 725
        '
        'DtpViewTo
        '
        Me.DtpViewTo.CustomFormat = "dd/MMM/yyyy"
        Me.DtpViewTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpViewTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpViewTo.Location = New System.Drawing.Point(401, 508)
        Me.DtpViewTo.Name = "DtpViewTo"
        Me.DtpViewTo.Size = New System.Drawing.Size(113, 23)
        Me.DtpViewTo.TabIndex = 727
        '
        'DtpView
        '
        Me.DtpView.CustomFormat = "dd/MMM/yyyy"
        Me.DtpView.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpView.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpView.Location = New System.Drawing.Point(287, 508)
        Me.DtpView.Name = "DtpView"
        Me.DtpView.Size = New System.Drawing.Size(113, 23)
        Me.DtpView.TabIndex = 726
        '
        'Label212
        '
        Me.Label212.AutoSize = True
        Me.Label212.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label212.ForeColor = System.Drawing.Color.Blue
        Me.Label212.Location = New System.Drawing.Point(510, 510)
        Me.Label212.Name = "Label212"
        Me.Label212.Size = New System.Drawing.Size(37, 19)
        Me.Label212.TabIndex = 716
        Me.Label212.Text = "Print"
        '
        'TxtRefStaff
        '
        Me.TxtRefStaff.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtRefStaff.Location = New System.Drawing.Point(758, 403)
        Me.TxtRefStaff.Name = "TxtRefStaff"
        Me.TxtRefStaff.Size = New System.Drawing.Size(44, 24)
        Me.TxtRefStaff.TabIndex = 730
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.ForeColor = System.Drawing.Color.Blue
        Me.Label74.Location = New System.Drawing.Point(1005, 509)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(34, 20)
        Me.Label74.TabIndex = 698
        Me.Label74.Text = "Diff"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.Color.Blue
        Me.Label73.Location = New System.Drawing.Point(799, 405)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(46, 20)
        Me.Label73.TabIndex = 686
        Me.Label73.Text = "Cash"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.ForeColor = System.Drawing.Color.Blue
        Me.Label75.Location = New System.Drawing.Point(799, 483)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(65, 20)
        Me.Label75.TabIndex = 685
        Me.Label75.Text = "Cheque"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.ForeColor = System.Drawing.Color.Blue
        Me.Label76.Location = New System.Drawing.Point(799, 431)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(75, 20)
        Me.Label76.TabIndex = 684
        Me.Label76.Text = "Chit Card"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.ForeColor = System.Drawing.Color.Blue
        Me.Label77.Location = New System.Drawing.Point(799, 457)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(85, 20)
        Me.Label77.TabIndex = 692
        Me.Label77.Text = "CreditCard"
        '
        'TxtBalance
        '
        Me.TxtBalance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBalance.Location = New System.Drawing.Point(1114, 507)
        Me.TxtBalance.Name = "TxtBalance"
        Me.TxtBalance.Size = New System.Drawing.Size(114, 24)
        Me.TxtBalance.TabIndex = 697
        Me.TxtBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtChitDiscount
        '
        Me.TxtChitDiscount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChitDiscount.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtChitDiscount.Location = New System.Drawing.Point(879, 507)
        Me.TxtChitDiscount.Name = "TxtChitDiscount"
        Me.TxtChitDiscount.Size = New System.Drawing.Size(114, 24)
        Me.TxtChitDiscount.TabIndex = 734
        Me.TxtChitDiscount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label219
        '
        Me.Label219.AutoSize = True
        Me.Label219.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label219.ForeColor = System.Drawing.Color.Blue
        Me.Label219.Location = New System.Drawing.Point(799, 509)
        Me.Label219.Name = "Label219"
        Me.Label219.Size = New System.Drawing.Size(72, 20)
        Me.Label219.TabIndex = 733
        Me.Label219.Text = "Chit Disc"
        '
        'Label218
        '
        Me.Label218.AutoSize = True
        Me.Label218.BackColor = System.Drawing.Color.Transparent
        Me.Label218.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label218.ForeColor = System.Drawing.Color.Blue
        Me.Label218.Location = New System.Drawing.Point(2, 536)
        Me.Label218.Name = "Label218"
        Me.Label218.Size = New System.Drawing.Size(63, 19)
        Me.Label218.TabIndex = 740
        Me.Label218.Text = "Remarks"
        '
        'ChkLedger
        '
        Me.ChkLedger.AutoSize = True
        Me.ChkLedger.ForeColor = System.Drawing.Color.Blue
        Me.ChkLedger.Location = New System.Drawing.Point(1078, 405)
        Me.ChkLedger.Name = "ChkLedger"
        Me.ChkLedger.Size = New System.Drawing.Size(43, 20)
        Me.ChkLedger.TabIndex = 740
        Me.ChkLedger.Text = "Ac"
        Me.ChkLedger.UseVisualStyleBackColor = True
        '
        'TxtPrivilegeID
        '
        Me.TxtPrivilegeID.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPrivilegeID.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtPrivilegeID.Location = New System.Drawing.Point(668, 533)
        Me.TxtPrivilegeID.Name = "TxtPrivilegeID"
        Me.TxtPrivilegeID.Size = New System.Drawing.Size(134, 24)
        Me.TxtPrivilegeID.TabIndex = 745
        Me.TxtPrivilegeID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label244
        '
        Me.Label244.AutoSize = True
        Me.Label244.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label244.ForeColor = System.Drawing.Color.Blue
        Me.Label244.Location = New System.Drawing.Point(597, 535)
        Me.Label244.Name = "Label244"
        Me.Label244.Size = New System.Drawing.Size(67, 20)
        Me.Label244.TabIndex = 744
        Me.Label244.Text = "Privilege"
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
    End Sub
End Class
