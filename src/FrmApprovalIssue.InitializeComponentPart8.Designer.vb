Partial Class FrmApprovalIssue
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmApprovalIssue))
        TxtPDisc.Size = New System.Drawing.Size(49, 20)
        TxtPDisc.TabIndex = 537
        TxtTPurAmtWODisc.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtTPurAmtWODisc.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtTPurAmtWODisc.Location = New System.Drawing.Point(812, 257)
        TxtTPurAmtWODisc.Name = "TxtTPurAmtWODisc"
        TxtTPurAmtWODisc.Size = New System.Drawing.Size(89, 20)
        TxtTPurAmtWODisc.TabIndex = 536
        TextBox33.BorderStyle = System.Windows.Forms.BorderStyle.None
        TextBox33.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TextBox33.Location = New System.Drawing.Point(497, 257)
        TextBox33.Name = "TextBox33"
        TextBox33.Size = New System.Drawing.Size(60, 20)
        TextBox33.TabIndex = 535
        TxtPurNetWt.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtPurNetWt.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtPurNetWt.Location = New System.Drawing.Point(423, 257)
        TxtPurNetWt.Name = "TxtPurNetWt"
        TxtPurNetWt.Size = New System.Drawing.Size(73, 20)
        TxtPurNetWt.TabIndex = 534
        TextBox35.BorderStyle = System.Windows.Forms.BorderStyle.None
        TextBox35.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TextBox35.Location = New System.Drawing.Point(364, 257)
        TextBox35.Name = "TextBox35"
        TextBox35.Size = New System.Drawing.Size(58, 20)
        TextBox35.TabIndex = 533
        TxtPurGrsWt.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtPurGrsWt.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtPurGrsWt.Location = New System.Drawing.Point(288, 257)
        TxtPurGrsWt.Name = "TxtPurGrsWt"
        TxtPurGrsWt.Size = New System.Drawing.Size(75, 20)
        TxtPurGrsWt.TabIndex = 532
        TxtPurPcs.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtPurPcs.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtPurPcs.Location = New System.Drawing.Point(238, 257)
        TxtPurPcs.Name = "TxtPurPcs"
        TxtPurPcs.Size = New System.Drawing.Size(49, 20)
        TxtPurPcs.TabIndex = 531
        MsfPU.ColumnInfo = "10,0,0,0,0,95,Columns:"
        MsfPU.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        MsfPU.ForeColor = System.Drawing.Color.Black
        MsfPU.Location = New System.Drawing.Point(2, 1)
        MsfPU.Name = "MsfPU"
        MsfPU.Rows.DefaultSize = 19
        MsfPU.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        MsfPU.Size = New System.Drawing.Size(1215, 254)
        MsfPU.StyleInfo = resources.GetString("MsfPU.StyleInfo")
        MsfPU.TabIndex = 530
        TxtSalManCodeP.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        TxtSalManCodeP.Location = New System.Drawing.Point(583, 126)
        TxtSalManCodeP.Name = "TxtSalManCodeP"
        TxtSalManCodeP.Size = New System.Drawing.Size(52, 26)
        TxtSalManCodeP.TabIndex = 666
        CboPProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboPProduct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboPProduct.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        CboPProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboPProduct.FormattingEnabled = True
        CboPProduct.Location = New System.Drawing.Point(584, 133)
        CboPProduct.Name = "CboPProduct"
        CboPProduct.Size = New System.Drawing.Size(67, 21)
        CboPProduct.TabIndex = 668
        CboPProduct.Visible = False
        CboStockType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboStockType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboStockType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        CboStockType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboStockType.FormattingEnabled = True
        CboStockType.Location = New System.Drawing.Point(600, 22)
        CboStockType.Name = "CboStockType"
        CboStockType.Size = New System.Drawing.Size(67, 21)
        CboStockType.TabIndex = 667
        CboStockType.Visible = False
        CboMethod.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboMethod.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        CboMethod.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboMethod.FormattingEnabled = True
        CboMethod.Location = New System.Drawing.Point(576, 129)
        CboMethod.Name = "CboMethod"
        CboMethod.Size = New System.Drawing.Size(67, 21)
        CboMethod.TabIndex = 669
        CboMethod.Visible = False
        CboCashExchange.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboCashExchange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboCashExchange.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        CboCashExchange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboCashExchange.FormattingEnabled = True
        CboCashExchange.Location = New System.Drawing.Point(584, 137)
        CboCashExchange.Name = "CboCashExchange"
        CboCashExchange.Size = New System.Drawing.Size(67, 21)
        CboCashExchange.TabIndex = 670
        CboCashExchange.Visible = False
        TabSR.BackColor = System.Drawing.SystemColors.ActiveCaption
        TabSR.Controls.Add(Me.TxtSRBillNo)
        TabSR.Controls.Add(Me.Label80)
        TabSR.Controls.Add(Me.TxtTSalDiaAmtSR)
        TabSR.Controls.Add(Me.TxtTSalDiaWtSR)
        TabSR.Controls.Add(Me.TxtTSalStAmtSR)
        TabSR.Controls.Add(Me.TxtSalAmtWODiaStSr)
        TabSR.Controls.Add(Me.MsfSRDetails)
        TabSR.Controls.Add(Me.Label69)
        TabSR.Controls.Add(Me.Label68)
        TabSR.Controls.Add(Me.cmdSR)
        TabSR.Controls.Add(Me.CboSubProduct)
        TabSR.Controls.Add(Me.Label67)
        TabSR.Controls.Add(Me.DtpSRToDate)
        TabSR.Controls.Add(Me.DtpSRFrDate)
        TabSR.Controls.Add(Me.TextBox38)
        TabSR.Controls.Add(Me.TextBox39)
        TabSR.Controls.Add(Me.TextBox40)
        TabSR.Controls.Add(Me.TxtTSalTotalSR)
        TabSR.Controls.Add(Me.TxtTSalTaxSR)
        TabSR.Controls.Add(Me.TxtTSalAmtSR)
        TabSR.Controls.Add(Me.TxtTSalDiscSR)
        TabSR.Controls.Add(Me.TxtTSalAmtWODiscSR)
        TabSR.Controls.Add(Me.TxtTPartlySalWtSR)
        TabSR.Controls.Add(Me.TxtTSalNetWtSR)
        TabSR.Controls.Add(Me.TxtTSalStWtSR)
        TabSR.Controls.Add(Me.TxtTSalGrsWtSR)
        TabSR.Controls.Add(Me.TxtTSalPcsSR)
        TabSR.Controls.Add(Me.MsfSR)
        TabSR.Controls.Add(Me.TxtSalManCodeR)
        TabSR.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        TabSR.Location = New System.Drawing.Point(4, 28)
        TabSR.Name = "TabSR"
        TabSR.Size = New System.Drawing.Size(1218, 278)
        TabSR.TabIndex = 2
        TabSR.Text = "Sales Return               "
        TxtSRBillNo.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        TxtSRBillNo.Location = New System.Drawing.Point(982, 3)
        TxtSRBillNo.Name = "TxtSRBillNo"
        TxtSRBillNo.Size = New System.Drawing.Size(145, 26)
        TxtSRBillNo.TabIndex = 682
        Label80.AutoSize = True
        Label80.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label80.ForeColor = System.Drawing.Color.Blue
        Label80.Location = New System.Drawing.Point(938, 8)
        Label80.Name = "Label80"
        Label80.Size = New System.Drawing.Size(44, 16)
        Label80.TabIndex = 681
        Label80.Text = "BillNo"
        TxtTSalDiaAmtSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtTSalDiaAmtSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtTSalDiaAmtSR.Location = New System.Drawing.Point(694, 129)
        TxtTSalDiaAmtSR.Name = "TxtTSalDiaAmtSR"
        TxtTSalDiaAmtSR.Size = New System.Drawing.Size(61, 20)
        TxtTSalDiaAmtSR.TabIndex = 678
        TxtTSalDiaAmtSR.Visible = False
        TxtTSalDiaWtSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtTSalDiaWtSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtTSalDiaWtSR.Location = New System.Drawing.Point(604, 129)
        TxtTSalDiaWtSR.Name = "TxtTSalDiaWtSR"
        TxtTSalDiaWtSR.Size = New System.Drawing.Size(89, 20)
        TxtTSalDiaWtSR.TabIndex = 677
        TxtTSalDiaWtSR.Visible = False
        TxtTSalStAmtSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtTSalStAmtSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtTSalStAmtSR.Location = New System.Drawing.Point(554, 129)
        TxtTSalStAmtSR.Name = "TxtTSalStAmtSR"
        TxtTSalStAmtSR.Size = New System.Drawing.Size(49, 20)
        TxtTSalStAmtSR.TabIndex = 676
        TxtTSalStAmtSR.Visible = False
        TxtSalAmtWODiaStSr.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtSalAmtWODiaStSr.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtSalAmtWODiaStSr.Location = New System.Drawing.Point(464, 129)
        TxtSalAmtWODiaStSr.Name = "TxtSalAmtWODiaStSr"
        TxtSalAmtWODiaStSr.Size = New System.Drawing.Size(89, 20)
        TxtSalAmtWODiaStSr.TabIndex = 675
        TxtSalAmtWODiaStSr.Visible = False
        MsfSRDetails.AllowEditing = False
        MsfSRDetails.ColumnInfo = "10,0,0,0,0,95,Columns:"
        MsfSRDetails.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        MsfSRDetails.ForeColor = System.Drawing.Color.Black
        MsfSRDetails.Location = New System.Drawing.Point(2, 27)
        MsfSRDetails.Name = "MsfSRDetails"
        MsfSRDetails.Rows.DefaultSize = 19
        MsfSRDetails.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        MsfSRDetails.Size = New System.Drawing.Size(32, 225)
        MsfSRDetails.StyleInfo = resources.GetString("MsfSRDetails.StyleInfo")
        MsfSRDetails.TabIndex = 674
        MsfSRDetails.Visible = False
        Label69.AutoSize = True
        Label69.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label69.ForeColor = System.Drawing.Color.Blue
        Label69.Location = New System.Drawing.Point(220, 7)
        Label69.Name = "Label69"
        Label69.Size = New System.Drawing.Size(25, 16)
        Label69.TabIndex = 673
        Label69.Text = "To"
        Label68.AutoSize = True
        Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label68.ForeColor = System.Drawing.Color.Blue
        Label68.Location = New System.Drawing.Point(3, 7)
        Label68.Name = "Label68"
        Label68.Size = New System.Drawing.Size(39, 16)
        Label68.TabIndex = 672
        Label68.Text = "From"
        cmdSR.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        cmdSR.Cursor = System.Windows.Forms.Cursors.Hand
        cmdSR.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        cmdSR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmdSR.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdSR.ForeColor = System.Drawing.Color.Blue
        cmdSR.Image = CType(resources.GetObject("cmdSR.Image"), System.Drawing.Image)
        cmdSR.Location = New System.Drawing.Point(1133, 0)
        cmdSR.Name = "cmdSR"
        cmdSR.Size = New System.Drawing.Size(84, 29)
        cmdSR.TabIndex = 671
        cmdSR.Text = "Show"
        cmdSR.UseVisualStyleBackColor = False
        CboSubProduct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboSubProduct.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboSubProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboSubProduct.FormattingEnabled = True
        CboSubProduct.Location = New System.Drawing.Point(495, 3)
        CboSubProduct.Name = "CboSubProduct"
        CboSubProduct.Size = New System.Drawing.Size(438, 26)
        CboSubProduct.TabIndex = 670
        Label67.AutoSize = True
        Label67.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label67.ForeColor = System.Drawing.Color.Blue
        Label67.Location = New System.Drawing.Point(404, 8)
        Label67.Name = "Label67"
        Label67.Size = New System.Drawing.Size(94, 16)
        Label67.TabIndex = 669
        Label67.Text = "Product Name"
        DtpSRToDate.CustomFormat = "dd/MMM/yyyy"
        DtpSRToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DtpSRToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        DtpSRToDate.Location = New System.Drawing.Point(257, 4)
        DtpSRToDate.Name = "DtpSRToDate"
        DtpSRToDate.Size = New System.Drawing.Size(143, 22)
        DtpSRToDate.TabIndex = 668
        DtpSRFrDate.CustomFormat = "dd/MMM/yyyy"
        DtpSRFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DtpSRFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        DtpSRFrDate.Location = New System.Drawing.Point(63, 4)
        DtpSRFrDate.Name = "DtpSRFrDate"
        DtpSRFrDate.Size = New System.Drawing.Size(143, 22)
        DtpSRFrDate.TabIndex = 667
        TextBox38.BorderStyle = System.Windows.Forms.BorderStyle.None
        TextBox38.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TextBox38.Location = New System.Drawing.Point(1195, 257)
        TextBox38.Name = "TextBox38"
        TextBox38.Size = New System.Drawing.Size(22, 20)
        TextBox38.TabIndex = 543
        TextBox39.BorderStyle = System.Windows.Forms.BorderStyle.None
        TextBox39.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TextBox39.Location = New System.Drawing.Point(2, 257)
        TextBox39.Name = "TextBox39"
        TextBox39.Size = New System.Drawing.Size(235, 20)
        TextBox39.TabIndex = 542
        TextBox39.Text = "SALES RETURN DETAILS"
        TextBox40.BorderStyle = System.Windows.Forms.BorderStyle.None
        TextBox40.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TextBox40.Location = New System.Drawing.Point(558, 257)
        TextBox40.Name = "TextBox40"
        TextBox40.Size = New System.Drawing.Size(253, 20)
        TextBox40.TabIndex = 541
        TxtTSalTotalSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtTSalTotalSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTSalTotalSR.Location = New System.Drawing.Point(1104, 257)
        TxtTSalTotalSR.Name = "TxtTSalTotalSR"
        TxtTSalTotalSR.Size = New System.Drawing.Size(90, 20)
        TxtTSalTotalSR.TabIndex = 540
        TxtTSalTaxSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtTSalTaxSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtTSalTaxSR.Location = New System.Drawing.Point(1042, 257)
        TxtTSalTaxSR.Name = "TxtTSalTaxSR"
        TxtTSalTaxSR.Size = New System.Drawing.Size(61, 20)
        TxtTSalTaxSR.TabIndex = 539
        TxtTSalAmtSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtTSalAmtSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtTSalAmtSR.Location = New System.Drawing.Point(952, 257)
        TxtTSalAmtSR.Name = "TxtTSalAmtSR"
        TxtTSalAmtSR.Size = New System.Drawing.Size(89, 20)
        TxtTSalAmtSR.TabIndex = 538
        TxtTSalDiscSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtTSalDiscSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtTSalDiscSR.Location = New System.Drawing.Point(902, 257)
        TxtTSalDiscSR.Name = "TxtTSalDiscSR"
        TxtTSalDiscSR.Size = New System.Drawing.Size(49, 20)
        TxtTSalDiscSR.TabIndex = 537
        TxtTSalAmtWODiscSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtTSalAmtWODiscSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtTSalAmtWODiscSR.Location = New System.Drawing.Point(812, 257)
        TxtTSalAmtWODiscSR.Name = "TxtTSalAmtWODiscSR"
        TxtTSalAmtWODiscSR.Size = New System.Drawing.Size(89, 20)
        TxtTSalAmtWODiscSR.TabIndex = 536
        TxtTPartlySalWtSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtTPartlySalWtSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtTPartlySalWtSR.Location = New System.Drawing.Point(497, 257)
        TxtTPartlySalWtSR.Name = "TxtTPartlySalWtSR"
        TxtTPartlySalWtSR.Size = New System.Drawing.Size(60, 20)
        TxtTPartlySalWtSR.TabIndex = 535
        TxtTSalNetWtSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtTSalNetWtSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtTSalNetWtSR.Location = New System.Drawing.Point(423, 257)
        TxtTSalNetWtSR.Name = "TxtTSalNetWtSR"
        TxtTSalNetWtSR.Size = New System.Drawing.Size(73, 20)
        TxtTSalNetWtSR.TabIndex = 534
        TxtTSalStWtSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtTSalStWtSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtTSalStWtSR.Location = New System.Drawing.Point(364, 257)
        TxtTSalStWtSR.Name = "TxtTSalStWtSR"
        TxtTSalStWtSR.Size = New System.Drawing.Size(58, 20)
        TxtTSalStWtSR.TabIndex = 533
        TxtTSalGrsWtSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtTSalGrsWtSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtTSalGrsWtSR.Location = New System.Drawing.Point(288, 257)
        TxtTSalGrsWtSR.Name = "TxtTSalGrsWtSR"
        TxtTSalGrsWtSR.Size = New System.Drawing.Size(75, 20)
        TxtTSalGrsWtSR.TabIndex = 532
        TxtTSalPcsSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        TxtTSalPcsSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        TxtTSalPcsSR.Location = New System.Drawing.Point(238, 257)
        TxtTSalPcsSR.Name = "TxtTSalPcsSR"
        TxtTSalPcsSR.Size = New System.Drawing.Size(49, 20)
        TxtTSalPcsSR.TabIndex = 531
        MsfSR.ColumnInfo = "10,0,0,0,0,95,Columns:"
        MsfSR.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        MsfSR.ForeColor = System.Drawing.Color.Black
        MsfSR.Location = New System.Drawing.Point(2, 30)
        MsfSR.Name = "MsfSR"
        MsfSR.Rows.DefaultSize = 19
        MsfSR.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        MsfSR.Size = New System.Drawing.Size(1215, 225)
        MsfSR.StyleInfo = resources.GetString("MsfSR.StyleInfo")
        MsfSR.TabIndex = 530
        TxtSalManCodeR.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        TxtSalManCodeR.Location = New System.Drawing.Point(583, 126)
        TxtSalManCodeR.Name = "TxtSalManCodeR"
        TxtSalManCodeR.Size = New System.Drawing.Size(52, 26)
        TxtSalManCodeR.TabIndex = 666
        TxtNames.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        TxtNames.Location = New System.Drawing.Point(503, 3)
        TxtNames.Name = "TxtNames"
        TxtNames.Size = New System.Drawing.Size(319, 26)
        TxtNames.TabIndex = 22
        TxtEstTime.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        TxtEstTime.Location = New System.Drawing.Point(389, 33)
        TxtEstTime.Name = "TxtEstTime"
        TxtEstTime.Size = New System.Drawing.Size(106, 26)
        TxtEstTime.TabIndex = 21
        TxtEstFrom.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        TxtEstFrom.Location = New System.Drawing.Point(389, 64)
        TxtEstFrom.Name = "TxtEstFrom"
        TxtEstFrom.Size = New System.Drawing.Size(106, 26)
        TxtEstFrom.TabIndex = 20
        TxtCell.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        TxtCell.Location = New System.Drawing.Point(200, 64)
        TxtCell.Name = "TxtCell"
        TxtCell.Size = New System.Drawing.Size(117, 26)
        TxtCell.TabIndex = 19
        TxtCusID.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        TxtCusID.Location = New System.Drawing.Point(49, 64)
        TxtCusID.Name = "TxtCusID"
        TxtCusID.Size = New System.Drawing.Size(79, 26)
        TxtCusID.TabIndex = 18
        TxtRecIssNo.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        TxtRecIssNo.Location = New System.Drawing.Point(49, 33)
        TxtRecIssNo.Name = "TxtRecIssNo"
        TxtRecIssNo.Size = New System.Drawing.Size(79, 26)
        TxtRecIssNo.TabIndex = 17
        RadioShow.AutoSize = True
        RadioShow.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        RadioShow.ForeColor = System.Drawing.Color.Blue
        RadioShow.Location = New System.Drawing.Point(323, 5)
        RadioShow.Name = "RadioShow"
        RadioShow.Size = New System.Drawing.Size(62, 23)
        RadioShow.TabIndex = 16
        RadioShow.Text = "Show"
        RadioShow.UseVisualStyleBackColor = True
        RadioModify.AutoSize = True
        RadioModify.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        RadioModify.ForeColor = System.Drawing.Color.Blue
        RadioModify.Location = New System.Drawing.Point(223, 5)
        RadioModify.Name = "RadioModify"
        RadioModify.Size = New System.Drawing.Size(71, 23)
        RadioModify.TabIndex = 15
        RadioModify.Text = "Modify"
        RadioModify.UseVisualStyleBackColor = True
        RadioNew.AutoSize = True
        RadioNew.Checked = True
        RadioNew.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        RadioNew.ForeColor = System.Drawing.Color.Blue
        RadioNew.Location = New System.Drawing.Point(145, 5)
        RadioNew.Name = "RadioNew"
        RadioNew.Size = New System.Drawing.Size(57, 23)
        RadioNew.TabIndex = 14
        RadioNew.TabStop = True
        RadioNew.Text = "New"
        RadioNew.UseVisualStyleBackColor = True
        cmdSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        cmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        cmdSave.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmdSave.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdSave.ForeColor = System.Drawing.Color.Blue
        cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        cmdSave.Location = New System.Drawing.Point(1141, 34)
        cmdSave.Name = "cmdSave"
        cmdSave.Size = New System.Drawing.Size(84, 30)
        cmdSave.TabIndex = 10
        cmdSave.Text = "Save"
        cmdSave.UseVisualStyleBackColor = False
        Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Button1.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Button1.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Button1.ForeColor = System.Drawing.Color.Blue
        Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Button1.Location = New System.Drawing.Point(1141, 3)
        Button1.Name = "Button1"
        Button1.Size = New System.Drawing.Size(84, 30)
        Button1.TabIndex = 9
        Button1.Text = "&View"
        Button1.UseVisualStyleBackColor = False
        cmdlogin.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        cmdlogin.Cursor = System.Windows.Forms.Cursors.Hand
        cmdlogin.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        cmdlogin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmdlogin.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdlogin.ForeColor = System.Drawing.Color.Blue
        cmdlogin.Image = CType(resources.GetObject("cmdlogin.Image"), System.Drawing.Image)
        cmdlogin.Location = New System.Drawing.Point(1056, 3)
        cmdlogin.Name = "cmdlogin"
        cmdlogin.Size = New System.Drawing.Size(84, 30)
        cmdlogin.TabIndex = 8
        cmdlogin.Text = "Print"
        cmdlogin.UseVisualStyleBackColor = False
        Label7.AutoSize = True
        Label7.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Label7.ForeColor = System.Drawing.Color.Blue
        Label7.Location = New System.Drawing.Point(389, 7)
        Label7.Name = "Label7"
        Label7.Size = New System.Drawing.Size(46, 19)
        Label7.TabIndex = 7
        Label7.Text = "Name"
        Label6.AutoSize = True
        Label6.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Label6.ForeColor = System.Drawing.Color.Blue
        Label6.Location = New System.Drawing.Point(334, 68)
        Label6.Name = "Label6"
        Label6.Size = New System.Drawing.Size(42, 19)
        Label6.TabIndex = 6
        Label6.Text = "From"
        Label4.AutoSize = True
        Label4.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Label4.ForeColor = System.Drawing.Color.Blue
        Label4.Location = New System.Drawing.Point(145, 68)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(52, 19)
        Label4.TabIndex = 4
        Label4.Text = "Mobile"
        Label3.AutoSize = True
        Label3.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Label3.ForeColor = System.Drawing.Color.Blue
        Label3.Location = New System.Drawing.Point(145, 37)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(38, 19)
        Label3.TabIndex = 3
        Label3.Text = "Date"
        Label2.AutoSize = True
        Label2.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Label2.ForeColor = System.Drawing.Color.Blue
        Label2.Location = New System.Drawing.Point(3, 68)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(25, 19)
        Label2.TabIndex = 2
        Label2.Text = "ID"
        Label1.AutoSize = True
        Label1.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Label1.ForeColor = System.Drawing.Color.Blue
        Label1.Location = New System.Drawing.Point(3, 37)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(29, 19)
        Label1.TabIndex = 1
        Label1.Text = "No"
        TxtRemarks.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        TxtRemarks.Location = New System.Drawing.Point(87, 518)
        TxtRemarks.Name = "TxtRemarks"
        TxtRemarks.Size = New System.Drawing.Size(1128, 26)
        TxtRemarks.TabIndex = 713
        cmdNewAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        cmdNewAddress.Cursor = System.Windows.Forms.Cursors.Hand
        cmdNewAddress.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        cmdNewAddress.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmdNewAddress.Font = New System.Drawing.Font("Times New Roman", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdNewAddress.ForeColor = System.Drawing.Color.Blue
        cmdNewAddress.Image = CType(resources.GetObject("cmdNewAddress.Image"), System.Drawing.Image)
        cmdNewAddress.Location = New System.Drawing.Point(468, -7)
        cmdNewAddress.Name = "cmdNewAddress"
        cmdNewAddress.Size = New System.Drawing.Size(34, 37)
        cmdNewAddress.TabIndex = 725
        cmdNewAddress.Text = "+"
        cmdNewAddress.UseVisualStyleBackColor = False
        SkTimer.Enabled = True
        SkTimer.Interval = 1000
        SKOpenFileDialog.FileName = "OpenFileDialog1"
        FrameView.BackColor = System.Drawing.Color.Transparent
        FrameView.Controls.Add(Me.CboViewType)
        FrameView.Controls.Add(Me.FrameCustomerE)
        FrameView.Controls.Add(Me.C1FlexGrid2)
        FrameView.Controls.Add(Me.FrameColl)
        FrameView.Controls.Add(Me.cbosubProductv)
        FrameView.Controls.Add(Me.CmbParty1)
        FrameView.Controls.Add(Me.Label202)
        FrameView.Controls.Add(Me.TxtSearchBillNoTo)
        FrameView.Controls.Add(Me.DtpViewTo)
        FrameView.Controls.Add(Me.TxtToAmt)
        FrameView.Controls.Add(Me.TxtFrAmt)
        FrameView.Controls.Add(Me.TxtSearchBillNo)
        FrameView.Controls.Add(Me.Label203)
        FrameView.Controls.Add(Me.Label204)
        FrameView.Controls.Add(Me.Label205)
        FrameView.Controls.Add(Me.Label206)
        FrameView.Controls.Add(Me.cbouser)
        FrameView.Controls.Add(Me.CboNode)
        FrameView.Controls.Add(Me.Label207)
        FrameView.Controls.Add(Me.DtpView)
        FrameView.Controls.Add(Me.DataView)
        FrameView.Controls.Add(Me.Label208)
        FrameView.Controls.Add(Me.Label209)
        FrameView.Controls.Add(Me.ComboBox5)
        FrameView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        FrameView.Location = New System.Drawing.Point(601, 151)
        FrameView.Name = "FrameView"
        FrameView.Size = New System.Drawing.Size(32, 260)
        FrameView.TabIndex = 592
        FrameView.Visible = False
        CboViewType.FormattingEnabled = True
        CboViewType.Location = New System.Drawing.Point(-100, 118)
        CboViewType.Name = "CboViewType"
        CboViewType.Size = New System.Drawing.Size(232, 24)
        CboViewType.TabIndex = 213
        CboViewType.Visible = False
        FrameCustomerE.Controls.Add(Me.CusflxE)
        FrameCustomerE.Controls.Add(Me.TxtPanNoE)
        FrameCustomerE.Controls.Add(Me.TxtCusCodeE)
        FrameCustomerE.Controls.Add(Me.Label132)
        FrameCustomerE.Controls.Add(Me.Label133)
        FrameCustomerE.Controls.Add(Me.TxtPhoneE)
        FrameCustomerE.Controls.Add(Me.TxtAdd3E)
        FrameCustomerE.Controls.Add(Me.TxtAdd2E)
        FrameCustomerE.Controls.Add(Me.CboCityE)
        FrameCustomerE.Controls.Add(Me.CboAreaE)
        FrameCustomerE.Controls.Add(Me.TxtAdd1E)
        FrameCustomerE.Controls.Add(Me.TxtDoorNoE)
        FrameCustomerE.Controls.Add(Me.TxtCoE)
        FrameCustomerE.Controls.Add(Me.TxtNameE)
        FrameCustomerE.Controls.Add(Me.TxtPinCodeE)
        FrameCustomerE.Controls.Add(Me.TxtCellE)
        FrameCustomerE.Controls.Add(Me.Label134)
        FrameCustomerE.Controls.Add(Me.Label193)
        FrameCustomerE.Controls.Add(Me.Label194)
        FrameCustomerE.Controls.Add(Me.Label195)
        FrameCustomerE.Controls.Add(Me.Label196)
        FrameCustomerE.Controls.Add(Me.Label197)
        FrameCustomerE.Controls.Add(Me.Label198)
        FrameCustomerE.Controls.Add(Me.Label199)
        FrameCustomerE.Controls.Add(Me.Label200)
        FrameCustomerE.Controls.Add(Me.Label201)
        FrameCustomerE.Controls.Add(Me.ChkAddressE)
        FrameCustomerE.Location = New System.Drawing.Point(224, -38)
        FrameCustomerE.Name = "FrameCustomerE"
        FrameCustomerE.Size = New System.Drawing.Size(54, 53)
        FrameCustomerE.TabIndex = 196
        FrameCustomerE.TabStop = False
        FrameCustomerE.Visible = False
        CusflxE.AllowColumnReorder = True
        CusflxE.AllowDrop = True
        CusflxE.AutoArrange = False
        CusflxE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CusflxE.BackgroundImageTiled = True
        CusflxE.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CusflxE.ForeColor = System.Drawing.Color.Black
        CusflxE.FullRowSelect = True
        CusflxE.GridLines = True
        CusflxE.LabelEdit = True
        CusflxE.Location = New System.Drawing.Point(6, 11)
        CusflxE.MultiSelect = False
        CusflxE.Name = "CusflxE"
        CusflxE.Size = New System.Drawing.Size(529, 275)
        CusflxE.TabIndex = 517
        CusflxE.UseCompatibleStateImageBehavior = False
        CusflxE.View = System.Windows.Forms.View.Details
        CusflxE.Visible = False
        TxtPanNoE.AcceptsReturn = True
        TxtPanNoE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtPanNoE.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtPanNoE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtPanNoE.ForeColor = System.Drawing.SystemColors.WindowText
        TxtPanNoE.Location = New System.Drawing.Point(339, 496)
        TxtPanNoE.MaxLength = 0
        TxtPanNoE.Name = "TxtPanNoE"
        TxtPanNoE.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtPanNoE.Size = New System.Drawing.Size(197, 26)
        TxtPanNoE.TabIndex = 61
        TxtCusCodeE.AcceptsReturn = True
        TxtCusCodeE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtCusCodeE.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtCusCodeE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtCusCodeE.ForeColor = System.Drawing.SystemColors.WindowText
        TxtCusCodeE.Location = New System.Drawing.Point(443, 292)
        TxtCusCodeE.MaxLength = 0
        TxtCusCodeE.Name = "TxtCusCodeE"
        TxtCusCodeE.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtCusCodeE.Size = New System.Drawing.Size(93, 26)
        TxtCusCodeE.TabIndex = 59
        Label132.AutoSize = True
        Label132.BackColor = System.Drawing.Color.Transparent
        Label132.Cursor = System.Windows.Forms.Cursors.Default
        Label132.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label132.ForeColor = System.Drawing.Color.Blue
        Label132.Location = New System.Drawing.Point(301, 441)
        Label132.Name = "Label132"
        Label132.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label132.Size = New System.Drawing.Size(30, 16)
        Label132.TabIndex = 53
        Label132.Text = "City"
        Label133.AutoSize = True
        Label133.BackColor = System.Drawing.Color.Transparent
        Label133.Cursor = System.Windows.Forms.Cursors.Default
        Label133.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label133.ForeColor = System.Drawing.Color.Blue
        Label133.Location = New System.Drawing.Point(174, 354)
        Label133.Name = "Label133"
        Label133.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label133.Size = New System.Drawing.Size(59, 16)
        Label133.TabIndex = 50
        Label133.Text = "Address"
        TxtPhoneE.AcceptsReturn = True
        TxtPhoneE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtPhoneE.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtPhoneE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtPhoneE.ForeColor = System.Drawing.SystemColors.WindowText
        TxtPhoneE.Location = New System.Drawing.Point(339, 467)
        TxtPhoneE.MaxLength = 0
        TxtPhoneE.Name = "TxtPhoneE"
        TxtPhoneE.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtPhoneE.Size = New System.Drawing.Size(198, 26)
        TxtPhoneE.TabIndex = 47
        TxtAdd3E.AcceptsReturn = True
        TxtAdd3E.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtAdd3E.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtAdd3E.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtAdd3E.ForeColor = System.Drawing.SystemColors.WindowText
        TxtAdd3E.Location = New System.Drawing.Point(60, 408)
        TxtAdd3E.MaxLength = 0
        TxtAdd3E.Name = "TxtAdd3E"
        TxtAdd3E.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtAdd3E.Size = New System.Drawing.Size(476, 26)
        TxtAdd3E.TabIndex = 41
        TxtAdd2E.AcceptsReturn = True
        TxtAdd2E.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtAdd2E.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtAdd2E.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtAdd2E.ForeColor = System.Drawing.SystemColors.WindowText
        TxtAdd2E.Location = New System.Drawing.Point(60, 379)
        TxtAdd2E.MaxLength = 0
        TxtAdd2E.Name = "TxtAdd2E"
        TxtAdd2E.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtAdd2E.Size = New System.Drawing.Size(476, 26)
        TxtAdd2E.TabIndex = 40
        CboCityE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboCityE.Cursor = System.Windows.Forms.Cursors.Default
        CboCityE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboCityE.ForeColor = System.Drawing.SystemColors.WindowText
        CboCityE.Location = New System.Drawing.Point(338, 437)
        CboCityE.Name = "CboCityE"
        CboCityE.RightToLeft = System.Windows.Forms.RightToLeft.No
        CboCityE.Size = New System.Drawing.Size(201, 26)
        CboCityE.TabIndex = 44
        CboAreaE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboAreaE.Cursor = System.Windows.Forms.Cursors.Default
        CboAreaE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboAreaE.ForeColor = System.Drawing.SystemColors.WindowText
        CboAreaE.Location = New System.Drawing.Point(60, 437)
        CboAreaE.Name = "CboAreaE"
        CboAreaE.RightToLeft = System.Windows.Forms.RightToLeft.No
        CboAreaE.Size = New System.Drawing.Size(233, 26)
        CboAreaE.TabIndex = 43
        TxtAdd1E.AcceptsReturn = True
        TxtAdd1E.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtAdd1E.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtAdd1E.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtAdd1E.ForeColor = System.Drawing.SystemColors.WindowText
        TxtAdd1E.Location = New System.Drawing.Point(233, 350)
        TxtAdd1E.MaxLength = 0
        TxtAdd1E.Name = "TxtAdd1E"
        TxtAdd1E.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtAdd1E.Size = New System.Drawing.Size(303, 26)
        TxtAdd1E.TabIndex = 39
        TxtDoorNoE.AcceptsReturn = True
        TxtDoorNoE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtDoorNoE.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtDoorNoE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtDoorNoE.ForeColor = System.Drawing.SystemColors.WindowText
        TxtDoorNoE.Location = New System.Drawing.Point(60, 350)
        TxtDoorNoE.MaxLength = 0
        TxtDoorNoE.Name = "TxtDoorNoE"
        TxtDoorNoE.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtDoorNoE.Size = New System.Drawing.Size(110, 26)
        TxtDoorNoE.TabIndex = 38
        TxtCoE.AcceptsReturn = True
        TxtCoE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtCoE.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtCoE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtCoE.ForeColor = System.Drawing.SystemColors.WindowText
        TxtCoE.Location = New System.Drawing.Point(60, 321)
        TxtCoE.MaxLength = 0
        TxtCoE.Name = "TxtCoE"
        TxtCoE.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtCoE.Size = New System.Drawing.Size(476, 26)
        TxtCoE.TabIndex = 37
        TxtNameE.AcceptsReturn = True
        TxtNameE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtNameE.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtNameE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtNameE.ForeColor = System.Drawing.SystemColors.WindowText
        TxtNameE.Location = New System.Drawing.Point(60, 292)
        TxtNameE.MaxLength = 0
        TxtNameE.Name = "TxtNameE"
        TxtNameE.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtNameE.Size = New System.Drawing.Size(328, 26)
        TxtNameE.TabIndex = 36
        TxtPinCodeE.AcceptsReturn = True
        TxtPinCodeE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtPinCodeE.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtPinCodeE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtPinCodeE.ForeColor = System.Drawing.SystemColors.WindowText
        TxtPinCodeE.Location = New System.Drawing.Point(60, 467)
        TxtPinCodeE.MaxLength = 0
        TxtPinCodeE.Name = "TxtPinCodeE"
        TxtPinCodeE.RightToLeft = System.Windows.Forms.RightToLeft.No
        TxtPinCodeE.Size = New System.Drawing.Size(231, 26)
        TxtPinCodeE.TabIndex = 45
        TxtCellE.AcceptsReturn = True
        TxtCellE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtCellE.Cursor = System.Windows.Forms.Cursors.IBeam
        TxtCellE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtCellE.ForeColor = System.Drawing.SystemColors.WindowText
        TxtCellE.Location = New System.Drawing.Point(60, 496)
        TxtCellE.MaxLength = 0
    End Sub

End Class
