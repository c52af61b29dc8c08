Partial Class FrmEstimate
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEstimate))
        Me.TxtRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRate.Location = New System.Drawing.Point(665, 25)
        Me.TxtRate.Name = "TxtRate"
        Me.TxtRate.Size = New System.Drawing.Size(93, 20)
        Me.TxtRate.TabIndex = 408
        Me.TxtRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtSalStAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSalStAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSalStAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtSalStAmt.Location = New System.Drawing.Point(769, 25)
        Me.TxtSalStAmt.Name = "TxtSalStAmt"
        Me.TxtSalStAmt.Size = New System.Drawing.Size(81, 22)
        Me.TxtSalStAmt.TabIndex = 520
        Me.TxtSalStAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtHM.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHM.ForeColor = System.Drawing.Color.Black
        Me.TxtHM.Location = New System.Drawing.Point(850, 23)
        Me.TxtHM.Name = "TxtHM"
        Me.TxtHM.Size = New System.Drawing.Size(81, 22)
        Me.TxtHM.TabIndex = 521
        Me.TxtHM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtSAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtSAmt.Location = New System.Drawing.Point(938, 31)
        Me.TxtSAmt.Name = "TxtSAmt"
        Me.TxtSAmt.Size = New System.Drawing.Size(81, 22)
        Me.TxtSAmt.TabIndex = 523
        Me.TxtSAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotal.Location = New System.Drawing.Point(959, 59)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.Size = New System.Drawing.Size(93, 20)
        Me.TxtTotal.TabIndex = 526
        Me.TxtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMethod.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMethod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMethod.ForeColor = System.Drawing.Color.Black
        Me.TxtMethod.Location = New System.Drawing.Point(893, 31)
        Me.TxtMethod.Name = "TxtMethod"
        Me.TxtMethod.Size = New System.Drawing.Size(81, 22)
        Me.TxtMethod.TabIndex = 522
        Me.TxtMethod.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTax.Location = New System.Drawing.Point(968, 98)
        Me.TxtTax.Name = "TxtTax"
        Me.TxtTax.Size = New System.Drawing.Size(93, 20)
        Me.TxtTax.TabIndex = 525
        Me.TxtTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtSalAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSalAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSalAmt.Location = New System.Drawing.Point(959, 129)
        Me.TxtSalAmt.Name = "TxtSalAmt"
        Me.TxtSalAmt.Size = New System.Drawing.Size(93, 20)
        Me.TxtSalAmt.TabIndex = 524
        Me.TxtSalAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtPartlyWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPartlyWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPartlyWt.Location = New System.Drawing.Point(566, 25)
        Me.TxtPartlyWt.Name = "TxtPartlyWt"
        Me.TxtPartlyWt.Size = New System.Drawing.Size(93, 20)
        Me.TxtPartlyWt.TabIndex = 407
        Me.TxtPartlyWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtSalManCodeS.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtSalManCodeS.Location = New System.Drawing.Point(583, 126)
        Me.TxtSalManCodeS.Name = "TxtSalManCodeS"
        Me.TxtSalManCodeS.Size = New System.Drawing.Size(52, 26)
        Me.TxtSalManCodeS.TabIndex = 666
        Me.CboSASubName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.CboSASubName.FormattingEnabled = True
        Me.CboSASubName.Location = New System.Drawing.Point(549, 126)
        Me.CboSASubName.Name = "CboSASubName"
        Me.CboSASubName.Size = New System.Drawing.Size(121, 27)
        Me.CboSASubName.TabIndex = 670
        Me.TabPU.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.TabPU.Controls.Add(Me.TextBox25)
        Me.TabPU.Controls.Add(Me.TextBox26)
        Me.TabPU.Controls.Add(Me.TextBox27)
        Me.TabPU.Controls.Add(Me.TxtPurTotal)
        Me.TabPU.Controls.Add(Me.TxtPurTax)
        Me.TabPU.Controls.Add(Me.TxtPurAmt)
        Me.TabPU.Controls.Add(Me.TxtPDisc)
        Me.TabPU.Controls.Add(Me.TxtTPurAmtWODisc)
        Me.TabPU.Controls.Add(Me.TextBox33)
        Me.TabPU.Controls.Add(Me.TxtPurNetWt)
        Me.TabPU.Controls.Add(Me.TextBox35)
        Me.TabPU.Controls.Add(Me.TxtPurGrsWt)
        Me.TabPU.Controls.Add(Me.TxtPurPcs)
        Me.TabPU.Controls.Add(Me.MsfPU)
        Me.TabPU.Controls.Add(Me.TxtSalManCodeP)
        Me.TabPU.Controls.Add(Me.CboPProduct)
        Me.TabPU.Controls.Add(Me.CboStockType)
        Me.TabPU.Controls.Add(Me.CboMethod)
        Me.TabPU.Controls.Add(Me.CboCashExchange)
        Me.TabPU.Controls.Add(Me.CboPRemarks)
        Me.TabPU.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TabPU.Location = New System.Drawing.Point(4, 28)
        Me.TabPU.Name = "TabPU"
        Me.TabPU.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPU.Size = New System.Drawing.Size(1218, 278)
        Me.TabPU.TabIndex = 1
        Me.TabPU.Text = "Purchase Estimate"
        Me.TextBox25.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox25.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TextBox25.Location = New System.Drawing.Point(1195, 257)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(22, 20)
        Me.TextBox25.TabIndex = 543
        Me.TextBox26.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox26.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TextBox26.Location = New System.Drawing.Point(2, 257)
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(235, 20)
        Me.TextBox26.TabIndex = 542
        Me.TextBox26.Text = "PURCHASE DETAILS"
        Me.TextBox27.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox27.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TextBox27.Location = New System.Drawing.Point(558, 257)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(253, 20)
        Me.TextBox27.TabIndex = 541
        Me.TxtPurTotal.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtPurTotal.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurTotal.Location = New System.Drawing.Point(1104, 257)
        Me.TxtPurTotal.Name = "TxtPurTotal"
        Me.TxtPurTotal.Size = New System.Drawing.Size(90, 20)
        Me.TxtPurTotal.TabIndex = 540
        Me.TxtPurTax.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtPurTax.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtPurTax.Location = New System.Drawing.Point(1042, 257)
        Me.TxtPurTax.Name = "TxtPurTax"
        Me.TxtPurTax.Size = New System.Drawing.Size(61, 20)
        Me.TxtPurTax.TabIndex = 539
        Me.TxtPurAmt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtPurAmt.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtPurAmt.Location = New System.Drawing.Point(952, 257)
        Me.TxtPurAmt.Name = "TxtPurAmt"
        Me.TxtPurAmt.Size = New System.Drawing.Size(89, 20)
        Me.TxtPurAmt.TabIndex = 538
        Me.TxtPDisc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtPDisc.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtPDisc.Location = New System.Drawing.Point(902, 257)
        Me.TxtPDisc.Name = "TxtPDisc"
        Me.TxtPDisc.Size = New System.Drawing.Size(49, 20)
        Me.TxtPDisc.TabIndex = 537
        Me.TxtTPurAmtWODisc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTPurAmtWODisc.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTPurAmtWODisc.Location = New System.Drawing.Point(812, 257)
        Me.TxtTPurAmtWODisc.Name = "TxtTPurAmtWODisc"
        Me.TxtTPurAmtWODisc.Size = New System.Drawing.Size(89, 20)
        Me.TxtTPurAmtWODisc.TabIndex = 536
        Me.TextBox33.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox33.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TextBox33.Location = New System.Drawing.Point(497, 257)
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(60, 20)
        Me.TextBox33.TabIndex = 535
        Me.TxtPurNetWt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtPurNetWt.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtPurNetWt.Location = New System.Drawing.Point(423, 257)
        Me.TxtPurNetWt.Name = "TxtPurNetWt"
        Me.TxtPurNetWt.Size = New System.Drawing.Size(73, 20)
        Me.TxtPurNetWt.TabIndex = 534
        Me.TextBox35.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox35.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TextBox35.Location = New System.Drawing.Point(364, 257)
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Size = New System.Drawing.Size(58, 20)
        Me.TextBox35.TabIndex = 533
        Me.TxtPurGrsWt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtPurGrsWt.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtPurGrsWt.Location = New System.Drawing.Point(288, 257)
        Me.TxtPurGrsWt.Name = "TxtPurGrsWt"
        Me.TxtPurGrsWt.Size = New System.Drawing.Size(75, 20)
        Me.TxtPurGrsWt.TabIndex = 532
        Me.TxtPurPcs.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtPurPcs.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtPurPcs.Location = New System.Drawing.Point(238, 257)
        Me.TxtPurPcs.Name = "TxtPurPcs"
        Me.TxtPurPcs.Size = New System.Drawing.Size(49, 20)
        Me.TxtPurPcs.TabIndex = 531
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
        Me.TxtSalManCodeP.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtSalManCodeP.Location = New System.Drawing.Point(583, 126)
        Me.TxtSalManCodeP.Name = "TxtSalManCodeP"
        Me.TxtSalManCodeP.Size = New System.Drawing.Size(52, 26)
        Me.TxtSalManCodeP.TabIndex = 666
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
        Me.CboPRemarks.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPRemarks.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboPRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPRemarks.FormattingEnabled = True
        Me.CboPRemarks.Location = New System.Drawing.Point(744, 23)
        Me.CboPRemarks.Name = "CboPRemarks"
        Me.CboPRemarks.Size = New System.Drawing.Size(67, 21)
        Me.CboPRemarks.TabIndex = 672
        Me.CboPRemarks.Visible = False
        Me.TabSR.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.TabSR.Controls.Add(Me.TxtSRBillNo)
        Me.TabSR.Controls.Add(Me.Label70)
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
        Me.TabSR.Text = "Sales Return Estimate"
        Me.TxtSRBillNo.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtSRBillNo.Location = New System.Drawing.Point(985, 3)
        Me.TxtSRBillNo.Name = "TxtSRBillNo"
        Me.TxtSRBillNo.Size = New System.Drawing.Size(145, 26)
        Me.TxtSRBillNo.TabIndex = 680
        Me.Label70.AutoSize = True
        Me.Label70.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.ForeColor = System.Drawing.Color.Blue
        Me.Label70.Location = New System.Drawing.Point(944, 8)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(44, 16)
        Me.Label70.TabIndex = 679
        Me.Label70.Text = "BillNo"
        Me.TxtTSalDiaAmtSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalDiaAmtSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalDiaAmtSR.Location = New System.Drawing.Point(694, 129)
        Me.TxtTSalDiaAmtSR.Name = "TxtTSalDiaAmtSR"
        Me.TxtTSalDiaAmtSR.Size = New System.Drawing.Size(61, 20)
        Me.TxtTSalDiaAmtSR.TabIndex = 678
        Me.TxtTSalDiaAmtSR.Visible = False
        Me.TxtTSalDiaWtSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalDiaWtSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalDiaWtSR.Location = New System.Drawing.Point(604, 129)
        Me.TxtTSalDiaWtSR.Name = "TxtTSalDiaWtSR"
        Me.TxtTSalDiaWtSR.Size = New System.Drawing.Size(89, 20)
        Me.TxtTSalDiaWtSR.TabIndex = 677
        Me.TxtTSalDiaWtSR.Visible = False
        Me.TxtTSalStAmtSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalStAmtSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalStAmtSR.Location = New System.Drawing.Point(554, 129)
        Me.TxtTSalStAmtSR.Name = "TxtTSalStAmtSR"
        Me.TxtTSalStAmtSR.Size = New System.Drawing.Size(49, 20)
        Me.TxtTSalStAmtSR.TabIndex = 676
        Me.TxtTSalStAmtSR.Visible = False
        Me.TxtSalAmtWODiaStSr.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtSalAmtWODiaStSr.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtSalAmtWODiaStSr.Location = New System.Drawing.Point(464, 129)
        Me.TxtSalAmtWODiaStSr.Name = "TxtSalAmtWODiaStSr"
        Me.TxtSalAmtWODiaStSr.Size = New System.Drawing.Size(89, 20)
        Me.TxtSalAmtWODiaStSr.TabIndex = 675
        Me.TxtSalAmtWODiaStSr.Visible = False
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
        Me.Label69.AutoSize = True
        Me.Label69.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.ForeColor = System.Drawing.Color.Blue
        Me.Label69.Location = New System.Drawing.Point(220, 7)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(25, 16)
        Me.Label69.TabIndex = 673
        Me.Label69.Text = "To"
        Me.Label68.AutoSize = True
        Me.Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.ForeColor = System.Drawing.Color.Blue
        Me.Label68.Location = New System.Drawing.Point(3, 7)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(39, 16)
        Me.Label68.TabIndex = 672
        Me.Label68.Text = "From"
        Me.cmdSR.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdSR.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSR.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdSR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSR.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSR.ForeColor = System.Drawing.Color.Blue
        Me.cmdSR.Image = CType(resources.GetObject("cmdSR.Image"), System.Drawing.Image)
        Me.cmdSR.Location = New System.Drawing.Point(1134, 0)
        Me.cmdSR.Name = "cmdSR"
        Me.cmdSR.Size = New System.Drawing.Size(84, 29)
        Me.cmdSR.TabIndex = 671
        Me.cmdSR.Text = "Show"
        Me.cmdSR.UseVisualStyleBackColor = False
        Me.CboSubProduct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSubProduct.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboSubProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSubProduct.FormattingEnabled = True
        Me.CboSubProduct.Location = New System.Drawing.Point(503, 3)
        Me.CboSubProduct.Name = "CboSubProduct"
        Me.CboSubProduct.Size = New System.Drawing.Size(438, 26)
        Me.CboSubProduct.TabIndex = 670
        Me.Label67.AutoSize = True
        Me.Label67.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.Color.Blue
        Me.Label67.Location = New System.Drawing.Point(404, 8)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(94, 16)
        Me.Label67.TabIndex = 669
        Me.Label67.Text = "Product Name"
        Me.DtpSRToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpSRToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpSRToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpSRToDate.Location = New System.Drawing.Point(257, 4)
        Me.DtpSRToDate.Name = "DtpSRToDate"
        Me.DtpSRToDate.Size = New System.Drawing.Size(143, 22)
        Me.DtpSRToDate.TabIndex = 668
        Me.DtpSRFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpSRFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpSRFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpSRFrDate.Location = New System.Drawing.Point(63, 4)
        Me.DtpSRFrDate.Name = "DtpSRFrDate"
        Me.DtpSRFrDate.Size = New System.Drawing.Size(143, 22)
        Me.DtpSRFrDate.TabIndex = 667
        Me.TextBox38.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox38.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TextBox38.Location = New System.Drawing.Point(1195, 257)
        Me.TextBox38.Name = "TextBox38"
        Me.TextBox38.Size = New System.Drawing.Size(22, 20)
        Me.TextBox38.TabIndex = 543
        Me.TextBox39.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox39.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TextBox39.Location = New System.Drawing.Point(2, 257)
        Me.TextBox39.Name = "TextBox39"
        Me.TextBox39.Size = New System.Drawing.Size(235, 20)
        Me.TextBox39.TabIndex = 542
        Me.TextBox39.Text = "SALES RETURN DETAILS"
        Me.TextBox40.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox40.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TextBox40.Location = New System.Drawing.Point(558, 257)
        Me.TextBox40.Name = "TextBox40"
        Me.TextBox40.Size = New System.Drawing.Size(253, 20)
        Me.TextBox40.TabIndex = 541
        Me.TxtTSalTotalSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalTotalSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTSalTotalSR.Location = New System.Drawing.Point(1104, 257)
        Me.TxtTSalTotalSR.Name = "TxtTSalTotalSR"
        Me.TxtTSalTotalSR.Size = New System.Drawing.Size(90, 20)
        Me.TxtTSalTotalSR.TabIndex = 540
        Me.TxtTSalTaxSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalTaxSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalTaxSR.Location = New System.Drawing.Point(1042, 257)
        Me.TxtTSalTaxSR.Name = "TxtTSalTaxSR"
        Me.TxtTSalTaxSR.Size = New System.Drawing.Size(61, 20)
        Me.TxtTSalTaxSR.TabIndex = 539
        Me.TxtTSalAmtSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalAmtSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalAmtSR.Location = New System.Drawing.Point(952, 257)
        Me.TxtTSalAmtSR.Name = "TxtTSalAmtSR"
        Me.TxtTSalAmtSR.Size = New System.Drawing.Size(89, 20)
        Me.TxtTSalAmtSR.TabIndex = 538
        Me.TxtTSalDiscSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalDiscSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalDiscSR.Location = New System.Drawing.Point(902, 257)
        Me.TxtTSalDiscSR.Name = "TxtTSalDiscSR"
        Me.TxtTSalDiscSR.Size = New System.Drawing.Size(49, 20)
        Me.TxtTSalDiscSR.TabIndex = 537
        Me.TxtTSalAmtWODiscSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalAmtWODiscSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalAmtWODiscSR.Location = New System.Drawing.Point(812, 257)
        Me.TxtTSalAmtWODiscSR.Name = "TxtTSalAmtWODiscSR"
        Me.TxtTSalAmtWODiscSR.Size = New System.Drawing.Size(89, 20)
        Me.TxtTSalAmtWODiscSR.TabIndex = 536
        Me.TxtTPartlySalWtSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTPartlySalWtSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTPartlySalWtSR.Location = New System.Drawing.Point(497, 257)
        Me.TxtTPartlySalWtSR.Name = "TxtTPartlySalWtSR"
        Me.TxtTPartlySalWtSR.Size = New System.Drawing.Size(60, 20)
        Me.TxtTPartlySalWtSR.TabIndex = 535
        Me.TxtTSalNetWtSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalNetWtSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalNetWtSR.Location = New System.Drawing.Point(423, 257)
        Me.TxtTSalNetWtSR.Name = "TxtTSalNetWtSR"
        Me.TxtTSalNetWtSR.Size = New System.Drawing.Size(73, 20)
        Me.TxtTSalNetWtSR.TabIndex = 534
        Me.TxtTSalStWtSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalStWtSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalStWtSR.Location = New System.Drawing.Point(364, 257)
        Me.TxtTSalStWtSR.Name = "TxtTSalStWtSR"
        Me.TxtTSalStWtSR.Size = New System.Drawing.Size(58, 20)
        Me.TxtTSalStWtSR.TabIndex = 533
        Me.TxtTSalGrsWtSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalGrsWtSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalGrsWtSR.Location = New System.Drawing.Point(288, 257)
        Me.TxtTSalGrsWtSR.Name = "TxtTSalGrsWtSR"
        Me.TxtTSalGrsWtSR.Size = New System.Drawing.Size(75, 20)
        Me.TxtTSalGrsWtSR.TabIndex = 532
        Me.TxtTSalPcsSR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalPcsSR.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalPcsSR.Location = New System.Drawing.Point(238, 257)
        Me.TxtTSalPcsSR.Name = "TxtTSalPcsSR"
        Me.TxtTSalPcsSR.Size = New System.Drawing.Size(49, 20)
        Me.TxtTSalPcsSR.TabIndex = 531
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
        Me.TxtSalManCodeR.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtSalManCodeR.Location = New System.Drawing.Point(583, 126)
        Me.TxtSalManCodeR.Name = "TxtSalManCodeR"
        Me.TxtSalManCodeR.Size = New System.Drawing.Size(52, 26)
        Me.TxtSalManCodeR.TabIndex = 666
        Me.TabSStone.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TabSStone.Controls.Add(Me.PanelEstimate)
        Me.TabSStone.Location = New System.Drawing.Point(4, 28)
        Me.TabSStone.Name = "TabSStone"
        Me.TabSStone.Size = New System.Drawing.Size(1218, 278)
        Me.TabSStone.TabIndex = 3
        Me.TabSStone.Text = "Sales Stone"
        Me.PanelEstimate.BackColor = System.Drawing.Color.Transparent
        Me.PanelEstimate.Controls.Add(Me.LstStone)
        Me.PanelEstimate.Controls.Add(Me.Panel1)
        Me.PanelEstimate.Controls.Add(Me.TxtHMValCheck)
        Me.PanelEstimate.Controls.Add(Me.TxtMCValCheck)
        Me.PanelEstimate.Controls.Add(Me.TxtWasValCheck)
        Me.PanelEstimate.Controls.Add(Me.cusflx)
        Me.PanelEstimate.Controls.Add(Me.PanelOrder)
        Me.PanelEstimate.Controls.Add(Me.FrameFinal)
        Me.PanelEstimate.Controls.Add(Me.CboBranch)
        Me.PanelEstimate.Controls.Add(Me.Label191)
        Me.PanelEstimate.Controls.Add(Me.TxtDealerTagID)
        Me.PanelEstimate.Controls.Add(Me.Label165)
        Me.PanelEstimate.Controls.Add(Me.Label163)
        Me.PanelEstimate.Controls.Add(Me.LblTrans)
        Me.PanelEstimate.Controls.Add(Me.Label162)
        Me.PanelEstimate.Controls.Add(Me.Label161)
        Me.PanelEstimate.Controls.Add(Me.Label160)
        Me.PanelEstimate.Controls.Add(Me.Label159)
        Me.PanelEstimate.Controls.Add(Me.CboTransactionType)
        Me.PanelEstimate.Controls.Add(Me.TxtPurity)
        Me.PanelEstimate.Controls.Add(Me.lblUserCode)
        Me.PanelEstimate.Controls.Add(Me.Label24)
        Me.PanelEstimate.Controls.Add(Me.CboSettings)
        Me.PanelEstimate.Controls.Add(Me.lblUserName)
        Me.PanelEstimate.Controls.Add(Me.Label150)
        Me.PanelEstimate.Controls.Add(Me.CboMC)
        Me.PanelEstimate.Controls.Add(Me.Label147)
        Me.PanelEstimate.Controls.Add(Me.Panel6)
        Me.PanelEstimate.Controls.Add(Me.ListView1)
        Me.PanelEstimate.Controls.Add(Me.Label31)
        Me.PanelEstimate.Controls.Add(Me.TextBox58)
        Me.PanelEstimate.Controls.Add(Me.TextBox59)
        Me.PanelEstimate.Controls.Add(Me.TextBox60)
        Me.PanelEstimate.Controls.Add(Me.Label33)
        Me.PanelEstimate.Controls.Add(Me.Label34)
        Me.PanelEstimate.Controls.Add(Me.TxtWasPcs)
        Me.PanelEstimate.Controls.Add(Me.TxtWasFix)
        Me.PanelEstimate.Controls.Add(Me.TxtWasPer)
        Me.PanelEstimate.Controls.Add(Me.TxtWasgm)
        Me.PanelEstimate.Controls.Add(Me.TxtHMpcs)
        Me.PanelEstimate.Controls.Add(Me.TxtHMfix)
        Me.PanelEstimate.Controls.Add(Me.TxtHMper)
        Me.PanelEstimate.Controls.Add(Me.TxtHMgm)
        Me.PanelEstimate.Controls.Add(Me.TxtMCpcs)
        Me.PanelEstimate.Controls.Add(Me.TxtMCfix)
        Me.PanelEstimate.Controls.Add(Me.TxtMCper)
        Me.PanelEstimate.Controls.Add(Me.TxtMCgm)
        Me.PanelEstimate.Controls.Add(Me.Label35)
        Me.PanelEstimate.Controls.Add(Me.Label36)
        Me.PanelEstimate.Controls.Add(Me.Label37)
        Me.PanelEstimate.Controls.Add(Me.Label38)
        Me.PanelEstimate.Controls.Add(Me.Label39)
        Me.PanelEstimate.Controls.Add(Me.Label40)
        Me.PanelEstimate.Controls.Add(Me.Label41)
        Me.PanelEstimate.Controls.Add(Me.Label42)
        Me.PanelEstimate.Controls.Add(Me.Label43)
        Me.PanelEstimate.Controls.Add(Me.Label45)
        Me.PanelEstimate.Controls.Add(Me.Label46)
        Me.PanelEstimate.Controls.Add(Me.Label47)
        Me.PanelEstimate.Controls.Add(Me.Label130)
        Me.PanelEstimate.Controls.Add(Me.CboSize)
        Me.PanelEstimate.Controls.Add(Me.CboTagType)
        Me.PanelEstimate.Controls.Add(Me.TxtOrdRepNo)
        Me.PanelEstimate.Controls.Add(Me.TxtRateId)
        Me.PanelEstimate.Controls.Add(Me.TextBox61)
        Me.PanelEstimate.Controls.Add(Me.TextBox62)
        Me.PanelEstimate.Controls.Add(Me.TextBox63)
        Me.PanelEstimate.Controls.Add(Me.TextBox64)
        Me.PanelEstimate.Controls.Add(Me.TextBox65)
        Me.PanelEstimate.Controls.Add(Me.CboSubProName)
        Me.PanelEstimate.Controls.Add(Me.CboProName)
        Me.PanelEstimate.Controls.Add(Me.Label48)
        Me.PanelEstimate.Controls.Add(Me.TextBox66)
        Me.PanelEstimate.Controls.Add(Me.Label49)
        Me.PanelEstimate.Controls.Add(Me.Label50)
        Me.PanelEstimate.Controls.Add(Me.Label51)
        Me.PanelEstimate.Controls.Add(Me.Label52)
        Me.PanelEstimate.Controls.Add(Me.TxtSilverBullion)
        Me.PanelEstimate.Controls.Add(Me.TxtGoldBullion)
        Me.PanelEstimate.Controls.Add(Me.Label53)
        Me.PanelEstimate.Controls.Add(Me.Label54)
        Me.PanelEstimate.Controls.Add(Me.Label55)
        Me.PanelEstimate.Controls.Add(Me.txtEstNo)
        Me.PanelEstimate.Controls.Add(Me.TxtDiaTax)
        Me.PanelEstimate.Controls.Add(Me.TxtStnTax)
        Me.PanelEstimate.Controls.Add(Me.Label59)
        Me.PanelEstimate.Controls.Add(Me.Label60)
        Me.PanelEstimate.Controls.Add(Me.Label61)
        Me.PanelEstimate.Controls.Add(Me.Label62)
        Me.PanelEstimate.Controls.Add(Me.Label131)
        Me.PanelEstimate.Controls.Add(Me.Label63)
        Me.PanelEstimate.Controls.Add(Me.Label64)
        Me.PanelEstimate.Controls.Add(Me.CboWas)
        Me.PanelEstimate.Controls.Add(Me.CboHm)
        Me.PanelEstimate.Controls.Add(Me.Label148)
        Me.PanelEstimate.Controls.Add(Me.Label149)
        Me.PanelEstimate.Controls.Add(Me.TxtTagGrsWt)
        Me.PanelEstimate.Controls.Add(Me.TxtTagPcs)
        Me.PanelEstimate.Controls.Add(Me.TxtTagDiaWt)
        Me.PanelEstimate.Controls.Add(Me.TxtTagStWt)
        Me.PanelEstimate.Controls.Add(Me.TxtTagDiaAmt)
        Me.PanelEstimate.Controls.Add(Me.TxtTagStAmt)
        Me.PanelEstimate.Controls.Add(Me.TxtTagNetWt)
        Me.PanelEstimate.Controls.Add(Me.TxtTagRateId)
        Me.PanelEstimate.Controls.Add(Me.TxtTagStPcs)
        Me.PanelEstimate.Controls.Add(Me.TxtTagDiaPcs)
        Me.PanelEstimate.Controls.Add(Me.TxtStonePcs)
        Me.PanelEstimate.Controls.Add(Me.TxtDiamondPcs)
        Me.PanelEstimate.Controls.Add(Me.Label215)
        Me.PanelEstimate.Controls.Add(Me.Label214)
        Me.PanelEstimate.Controls.Add(Me.Label66)
        Me.PanelEstimate.Controls.Add(Me.TxtWasVal)
        Me.PanelEstimate.Controls.Add(Me.TxtWasAmt)
        Me.PanelEstimate.Controls.Add(Me.ChkSalWasGrsWt)
        Me.PanelEstimate.Controls.Add(Me.TxtPictPath)
        Me.PanelEstimate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelEstimate.ForeColor = System.Drawing.Color.Blue
        Me.PanelEstimate.Location = New System.Drawing.Point(3, -205)
        Me.PanelEstimate.Name = "PanelEstimate"
        Me.PanelEstimate.Size = New System.Drawing.Size(1213, 672)
        Me.PanelEstimate.TabIndex = 663
        Me.PanelEstimate.Visible = False
        Me.LstStone.AllowColumnReorder = True
        Me.LstStone.AllowDrop = True
        Me.LstStone.AutoArrange = False
        Me.LstStone.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstStone.BackgroundImageTiled = True
        Me.LstStone.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstStone.ForeColor = System.Drawing.Color.Black
        Me.LstStone.FullRowSelect = True
        Me.LstStone.GridLines = True
        Me.LstStone.LabelEdit = True
        Me.LstStone.Location = New System.Drawing.Point(3, 210)
        Me.LstStone.MultiSelect = False
        Me.LstStone.Name = "LstStone"
        Me.LstStone.Size = New System.Drawing.Size(1207, 268)
        Me.LstStone.TabIndex = 482
        Me.LstStone.UseCompatibleStateImageBehavior = False
        Me.LstStone.View = System.Windows.Forms.View.Details
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(10, 100)
        Me.Panel1.TabIndex = 598
        Me.TxtHMValCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMValCheck.Enabled = False
        Me.TxtHMValCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHMValCheck.Location = New System.Drawing.Point(436, 173)
        Me.TxtHMValCheck.Name = "TxtHMValCheck"
        Me.TxtHMValCheck.Size = New System.Drawing.Size(144, 20)
        Me.TxtHMValCheck.TabIndex = 597
        Me.TxtHMValCheck.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtHMValCheck.Visible = False
        Me.TxtMCValCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCValCheck.Enabled = False
        Me.TxtMCValCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMCValCheck.Location = New System.Drawing.Point(428, 177)
        Me.TxtMCValCheck.Name = "TxtMCValCheck"
        Me.TxtMCValCheck.Size = New System.Drawing.Size(144, 20)
        Me.TxtMCValCheck.TabIndex = 596
        Me.TxtMCValCheck.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMCValCheck.Visible = False
        Me.TxtWasValCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasValCheck.Enabled = False
        Me.TxtWasValCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWasValCheck.Location = New System.Drawing.Point(626, 135)
        Me.TxtWasValCheck.Name = "TxtWasValCheck"
        Me.TxtWasValCheck.Size = New System.Drawing.Size(144, 20)
        Me.TxtWasValCheck.TabIndex = 595
        Me.TxtWasValCheck.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtWasValCheck.Visible = False
        Me.cusflx.AllowEditing = False
        Me.cusflx.ColumnInfo = "10,0,0,0,0,115,Columns:"
        Me.cusflx.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cusflx.Location = New System.Drawing.Point(-23, 138)
        Me.cusflx.Name = "cusflx"
        Me.cusflx.Rows.DefaultSize = 23
        Me.cusflx.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.cusflx.Size = New System.Drawing.Size(32, 91)
        Me.cusflx.StyleInfo = resources.GetString("cusflx.StyleInfo")
        Me.cusflx.TabIndex = 521
        Me.cusflx.Visible = False
        Me.PanelOrder.BackColor = System.Drawing.Color.Transparent
        Me.PanelOrder.Controls.Add(Me.TxtBal)
        Me.PanelOrder.Controls.Add(Me.TxtDr)
        Me.PanelOrder.Controls.Add(Me.TxtCr)
        Me.PanelOrder.Controls.Add(Me.Label183)
        Me.PanelOrder.Controls.Add(Me.Label184)
        Me.PanelOrder.Controls.Add(Me.Label185)
        Me.PanelOrder.Controls.Add(Me.Msf)
        Me.PanelOrder.Controls.Add(Me.Label182)
        Me.PanelOrder.Controls.Add(Me.DtpToDate)
        Me.PanelOrder.Controls.Add(Me.DtpFrDate)
        Me.PanelOrder.Controls.Add(Me.CmbParty)
        Me.PanelOrder.Controls.Add(Me.Label181)
        Me.PanelOrder.Controls.Add(Me.CboOrderNo)
        Me.PanelOrder.Controls.Add(Me.Label180)
        Me.PanelOrder.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(8, Byte), Integer))
        Me.PanelOrder.Location = New System.Drawing.Point(29, 82)
        Me.PanelOrder.Name = "PanelOrder"
        Me.PanelOrder.Size = New System.Drawing.Size(25, 101)
        Me.PanelOrder.TabIndex = 573
        Me.PanelOrder.TabStop = False
        Me.PanelOrder.Visible = False
        Me.TxtBal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBal.Enabled = False
        Me.TxtBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBal.Location = New System.Drawing.Point(858, 16)
        Me.TxtBal.Name = "TxtBal"
        Me.TxtBal.Size = New System.Drawing.Size(93, 20)
        Me.TxtBal.TabIndex = 426
    End Sub
End Class
