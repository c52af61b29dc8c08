Partial Class FrmJewelleryBranchIssueT
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmJewelleryBranchIssueT))
        Me.TxtTSalTax.Location = New System.Drawing.Point(1040, 256)
        Me.TxtTSalTax.Name = "TxtTSalTax"
        Me.TxtTSalTax.Size = New System.Drawing.Size(61, 20)
        Me.TxtTSalTax.TabIndex = 282
        '
        'TxtTSalAmt
        '
        Me.TxtTSalAmt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalAmt.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalAmt.Location = New System.Drawing.Point(950, 256)
        Me.TxtTSalAmt.Name = "TxtTSalAmt"
        Me.TxtTSalAmt.Size = New System.Drawing.Size(89, 20)
        Me.TxtTSalAmt.TabIndex = 281
        '
        'TxtTSalDisc
        '
        Me.TxtTSalDisc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalDisc.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalDisc.Location = New System.Drawing.Point(900, 256)
        Me.TxtTSalDisc.Name = "TxtTSalDisc"
        Me.TxtTSalDisc.Size = New System.Drawing.Size(49, 20)
        Me.TxtTSalDisc.TabIndex = 280
        '
        'TxtTSalAmtWODisc
        '
        Me.TxtTSalAmtWODisc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalAmtWODisc.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalAmtWODisc.Location = New System.Drawing.Point(810, 256)
        Me.TxtTSalAmtWODisc.Name = "TxtTSalAmtWODisc"
        Me.TxtTSalAmtWODisc.Size = New System.Drawing.Size(89, 20)
        Me.TxtTSalAmtWODisc.TabIndex = 279
        '
        'TxtTPartlySalWt
        '
        Me.TxtTPartlySalWt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTPartlySalWt.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTPartlySalWt.Location = New System.Drawing.Point(495, 256)
        Me.TxtTPartlySalWt.Name = "TxtTPartlySalWt"
        Me.TxtTPartlySalWt.Size = New System.Drawing.Size(60, 20)
        Me.TxtTPartlySalWt.TabIndex = 278
        '
        'TxtTSalNetWt
        '
        Me.TxtTSalNetWt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalNetWt.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalNetWt.Location = New System.Drawing.Point(421, 256)
        Me.TxtTSalNetWt.Name = "TxtTSalNetWt"
        Me.TxtTSalNetWt.Size = New System.Drawing.Size(73, 20)
        Me.TxtTSalNetWt.TabIndex = 277
        '
        'TxtTSalStWt
        '
        Me.TxtTSalStWt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalStWt.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalStWt.Location = New System.Drawing.Point(362, 256)
        Me.TxtTSalStWt.Name = "TxtTSalStWt"
        Me.TxtTSalStWt.Size = New System.Drawing.Size(58, 20)
        Me.TxtTSalStWt.TabIndex = 276
        '
        'TxtTSalGrsWt
        '
        Me.TxtTSalGrsWt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalGrsWt.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalGrsWt.Location = New System.Drawing.Point(286, 256)
        Me.TxtTSalGrsWt.Name = "TxtTSalGrsWt"
        Me.TxtTSalGrsWt.Size = New System.Drawing.Size(75, 20)
        Me.TxtTSalGrsWt.TabIndex = 275
        '
        'TxtTSalPcs
        '
        Me.TxtTSalPcs.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalPcs.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TxtTSalPcs.Location = New System.Drawing.Point(236, 256)
        Me.TxtTSalPcs.Name = "TxtTSalPcs"
        Me.TxtTSalPcs.Size = New System.Drawing.Size(49, 20)
        Me.TxtTSalPcs.TabIndex = 274
        '
        'MsfSA
        '
        Me.MsfSA.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfSA.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfSA.ForeColor = System.Drawing.Color.Black
        Me.MsfSA.Location = New System.Drawing.Point(0, 0)
        Me.MsfSA.Name = "MsfSA"
        Me.MsfSA.Rows.DefaultSize = 19
        Me.MsfSA.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfSA.Size = New System.Drawing.Size(1215, 254)
        Me.MsfSA.StyleInfo = resources.GetString("MsfSA.StyleInfo")
        Me.MsfSA.TabIndex = 273
        '
        'TxtTagNo
        '
        Me.TxtTagNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTagNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTagNo.Location = New System.Drawing.Point(90, 25)
        Me.TxtTagNo.Name = "TxtTagNo"
        Me.TxtTagNo.Size = New System.Drawing.Size(93, 20)
        Me.TxtTagNo.TabIndex = 400
        Me.TxtTagNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPcs
        '
        Me.TxtPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPcs.Location = New System.Drawing.Point(224, 25)
        Me.TxtPcs.Name = "TxtPcs"
        Me.TxtPcs.Size = New System.Drawing.Size(49, 20)
        Me.TxtPcs.TabIndex = 403
        Me.TxtPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ChkPartlySal
        '
        Me.ChkPartlySal.AutoSize = True
        Me.ChkPartlySal.Location = New System.Drawing.Point(203, 40)
        Me.ChkPartlySal.Name = "ChkPartlySal"
        Me.ChkPartlySal.Size = New System.Drawing.Size(15, 14)
        Me.ChkPartlySal.TabIndex = 401
        Me.ChkPartlySal.UseVisualStyleBackColor = True
        '
        'TxtGrsWt
        '
        Me.TxtGrsWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtGrsWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGrsWt.Location = New System.Drawing.Point(277, 25)
        Me.TxtGrsWt.Name = "TxtGrsWt"
        Me.TxtGrsWt.Size = New System.Drawing.Size(75, 20)
        Me.TxtGrsWt.TabIndex = 404
        Me.TxtGrsWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtDisc
        '
        Me.TxtDisc.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDisc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDisc.Location = New System.Drawing.Point(304, 40)
        Me.TxtDisc.Name = "TxtDisc"
        Me.TxtDisc.Size = New System.Drawing.Size(93, 20)
        Me.TxtDisc.TabIndex = 402
        Me.TxtDisc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtLessWt
        '
        Me.TxtLessWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLessWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLessWt.Location = New System.Drawing.Point(377, 25)
        Me.TxtLessWt.Name = "TxtLessWt"
        Me.TxtLessWt.Size = New System.Drawing.Size(93, 20)
        Me.TxtLessWt.TabIndex = 405
        Me.TxtLessWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtNetWt
        '
        Me.TxtNetWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNetWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNetWt.Location = New System.Drawing.Point(476, 25)
        Me.TxtNetWt.Name = "TxtNetWt"
        Me.TxtNetWt.Size = New System.Drawing.Size(93, 20)
        Me.TxtNetWt.TabIndex = 406
        Me.TxtNetWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtRate
        '
        Me.TxtRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRate.Location = New System.Drawing.Point(665, 25)
        Me.TxtRate.Name = "TxtRate"
        Me.TxtRate.Size = New System.Drawing.Size(93, 20)
        Me.TxtRate.TabIndex = 408
        Me.TxtRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtSalStAmt
        '
        Me.TxtSalStAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSalStAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSalStAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtSalStAmt.Location = New System.Drawing.Point(769, 25)
        Me.TxtSalStAmt.Name = "TxtSalStAmt"
        Me.TxtSalStAmt.Size = New System.Drawing.Size(81, 22)
        Me.TxtSalStAmt.TabIndex = 520
        Me.TxtSalStAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtHM
        '
        Me.TxtHM.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHM.ForeColor = System.Drawing.Color.Black
        Me.TxtHM.Location = New System.Drawing.Point(850, 23)
        Me.TxtHM.Name = "TxtHM"
        Me.TxtHM.Size = New System.Drawing.Size(81, 22)
        Me.TxtHM.TabIndex = 521
        Me.TxtHM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtSAmt
        '
        Me.TxtSAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtSAmt.Location = New System.Drawing.Point(938, 31)
        Me.TxtSAmt.Name = "TxtSAmt"
        Me.TxtSAmt.Size = New System.Drawing.Size(81, 22)
        Me.TxtSAmt.TabIndex = 523
        Me.TxtSAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotal
        '
        Me.TxtTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotal.Location = New System.Drawing.Point(959, 59)
        Me.TxtTotal.Name = "TxtTotal"
        Me.TxtTotal.Size = New System.Drawing.Size(93, 20)
        Me.TxtTotal.TabIndex = 526
        Me.TxtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMethod
        '
        Me.TxtMethod.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMethod.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMethod.ForeColor = System.Drawing.Color.Black
        Me.TxtMethod.Location = New System.Drawing.Point(893, 31)
        Me.TxtMethod.Name = "TxtMethod"
        Me.TxtMethod.Size = New System.Drawing.Size(81, 22)
        Me.TxtMethod.TabIndex = 522
        Me.TxtMethod.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTax
        '
        Me.TxtTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTax.Location = New System.Drawing.Point(968, 98)
        Me.TxtTax.Name = "TxtTax"
        Me.TxtTax.Size = New System.Drawing.Size(93, 20)
        Me.TxtTax.TabIndex = 525
        Me.TxtTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtSalAmt
        '
        Me.TxtSalAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSalAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSalAmt.Location = New System.Drawing.Point(959, 129)
        Me.TxtSalAmt.Name = "TxtSalAmt"
        Me.TxtSalAmt.Size = New System.Drawing.Size(93, 20)
        Me.TxtSalAmt.TabIndex = 524
        Me.TxtSalAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPartlyWt
        '
        Me.TxtPartlyWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPartlyWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPartlyWt.Location = New System.Drawing.Point(566, 25)
        Me.TxtPartlyWt.Name = "TxtPartlyWt"
        Me.TxtPartlyWt.Size = New System.Drawing.Size(93, 20)
        Me.TxtPartlyWt.TabIndex = 407
        Me.TxtPartlyWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtSalManCodeS
        '
        Me.TxtSalManCodeS.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtSalManCodeS.Location = New System.Drawing.Point(583, 126)
        Me.TxtSalManCodeS.Name = "TxtSalManCodeS"
        Me.TxtSalManCodeS.Size = New System.Drawing.Size(52, 26)
        Me.TxtSalManCodeS.TabIndex = 666
        '
        'CboSASubName
        '
        Me.CboSASubName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.CboSASubName.FormattingEnabled = True
        Me.CboSASubName.Location = New System.Drawing.Point(549, 126)
        Me.CboSASubName.Name = "CboSASubName"
        Me.CboSASubName.Size = New System.Drawing.Size(121, 27)
        Me.CboSASubName.TabIndex = 670
        '
        'TabPU
        '
        Me.TabPU.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.TabPU.Controls.Add(Me.CboPRemarks)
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
        Me.TxtCell.Location = New System.Drawing.Point(200, 119)
        Me.TxtCell.Name = "TxtCell"
        Me.TxtCell.Size = New System.Drawing.Size(117, 26)
        Me.TxtCell.TabIndex = 19
        Me.TxtCell.Visible = False
        '
        'TxtCusID
        '
        Me.TxtCusID.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtCusID.Location = New System.Drawing.Point(49, 119)
        Me.TxtCusID.Name = "TxtCusID"
        Me.TxtCusID.Size = New System.Drawing.Size(79, 26)
        Me.TxtCusID.TabIndex = 18
        Me.TxtCusID.Visible = False
        '
        'TxtRecIssNo
        '
        Me.TxtRecIssNo.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtRecIssNo.Location = New System.Drawing.Point(55, 33)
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
    End Sub

End Class
