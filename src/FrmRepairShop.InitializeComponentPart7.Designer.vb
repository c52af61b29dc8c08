Partial Class FrmRepairShop
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmRepairShop))
        '
        'TxtTagDiaAmt
        '
        Me.TxtTagDiaAmt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTagDiaAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTagDiaAmt.Location = New System.Drawing.Point(88, 8)
        Me.TxtTagDiaAmt.Name = "TxtTagDiaAmt"
        Me.TxtTagDiaAmt.Size = New System.Drawing.Size(31, 20)
        Me.TxtTagDiaAmt.TabIndex = 578
        Me.TxtTagDiaAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTagDiaAmt.Visible = False
        '
        'TxtTagStAmt
        '
        Me.TxtTagStAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTagStAmt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTagStAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTagStAmt.Location = New System.Drawing.Point(84, 5)
        Me.TxtTagStAmt.Name = "TxtTagStAmt"
        Me.TxtTagStAmt.Size = New System.Drawing.Size(31, 20)
        Me.TxtTagStAmt.TabIndex = 579
        Me.TxtTagStAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTagStAmt.Visible = False
        '
        'TxtTagNetWt
        '
        Me.TxtTagNetWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTagNetWt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTagNetWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTagNetWt.Location = New System.Drawing.Point(88, 4)
        Me.TxtTagNetWt.Name = "TxtTagNetWt"
        Me.TxtTagNetWt.Size = New System.Drawing.Size(31, 20)
        Me.TxtTagNetWt.TabIndex = 580
        Me.TxtTagNetWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTagNetWt.Visible = False
        '
        'TxtTagRateId
        '
        Me.TxtTagRateId.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTagRateId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTagRateId.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTagRateId.Location = New System.Drawing.Point(75, 3)
        Me.TxtTagRateId.Name = "TxtTagRateId"
        Me.TxtTagRateId.Size = New System.Drawing.Size(31, 20)
        Me.TxtTagRateId.TabIndex = 581
        Me.TxtTagRateId.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTagRateId.Visible = False
        '
        'TxtTagStPcs
        '
        Me.TxtTagStPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTagStPcs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTagStPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTagStPcs.Location = New System.Drawing.Point(80, 7)
        Me.TxtTagStPcs.Name = "TxtTagStPcs"
        Me.TxtTagStPcs.Size = New System.Drawing.Size(39, 20)
        Me.TxtTagStPcs.TabIndex = 582
        Me.TxtTagStPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTagStPcs.Visible = False
        '
        'TxtTagDiaPcs
        '
        Me.TxtTagDiaPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTagDiaPcs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTagDiaPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTagDiaPcs.Location = New System.Drawing.Point(77, 7)
        Me.TxtTagDiaPcs.Name = "TxtTagDiaPcs"
        Me.TxtTagDiaPcs.Size = New System.Drawing.Size(39, 20)
        Me.TxtTagDiaPcs.TabIndex = 583
        Me.TxtTagDiaPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTagDiaPcs.Visible = False
        '
        'TxtStonePcs
        '
        Me.TxtStonePcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStonePcs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtStonePcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStonePcs.Location = New System.Drawing.Point(102, 8)
        Me.TxtStonePcs.Name = "TxtStonePcs"
        Me.TxtStonePcs.Size = New System.Drawing.Size(31, 20)
        Me.TxtStonePcs.TabIndex = 584
        Me.TxtStonePcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtStonePcs.Visible = False
        '
        'TxtDiamondPcs
        '
        Me.TxtDiamondPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDiamondPcs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDiamondPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDiamondPcs.Location = New System.Drawing.Point(77, 4)
        Me.TxtDiamondPcs.Name = "TxtDiamondPcs"
        Me.TxtDiamondPcs.Size = New System.Drawing.Size(31, 20)
        Me.TxtDiamondPcs.TabIndex = 585
        Me.TxtDiamondPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtDiamondPcs.Visible = False
        '
        'Label215
        '
        Me.Label215.AutoSize = True
        Me.Label215.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label215.ForeColor = System.Drawing.Color.Blue
        Me.Label215.Location = New System.Drawing.Point(582, 163)
        Me.Label215.Name = "Label215"
        Me.Label215.Size = New System.Drawing.Size(49, 15)
        Me.Label215.TabIndex = 593
        Me.Label215.Text = "Amount"
        '
        'Label214
        '
        Me.Label214.AutoSize = True
        Me.Label214.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label214.ForeColor = System.Drawing.Color.Blue
        Me.Label214.Location = New System.Drawing.Point(347, 163)
        Me.Label214.Name = "Label214"
        Me.Label214.Size = New System.Drawing.Size(89, 15)
        Me.Label214.TabIndex = 592
        Me.Label214.Text = "Wastage Value"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.ForeColor = System.Drawing.Color.Blue
        Me.Label66.Location = New System.Drawing.Point(172, 163)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(40, 15)
        Me.Label66.TabIndex = 419
        Me.Label66.Text = "NetWt"
        '
        'TxtWasVal
        '
        Me.TxtWasVal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasVal.Enabled = False
        Me.TxtWasVal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWasVal.Location = New System.Drawing.Point(437, 163)
        Me.TxtWasVal.Name = "TxtWasVal"
        Me.TxtWasVal.Size = New System.Drawing.Size(144, 20)
        Me.TxtWasVal.TabIndex = 590
        Me.TxtWasVal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtWasAmt
        '
        Me.TxtWasAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasAmt.Enabled = False
        Me.TxtWasAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWasAmt.Location = New System.Drawing.Point(632, 163)
        Me.TxtWasAmt.Name = "TxtWasAmt"
        Me.TxtWasAmt.Size = New System.Drawing.Size(144, 20)
        Me.TxtWasAmt.TabIndex = 591
        Me.TxtWasAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ChkSalWasGrsWt
        '
        Me.ChkSalWasGrsWt.AutoSize = True
        Me.ChkSalWasGrsWt.Location = New System.Drawing.Point(347, 141)
        Me.ChkSalWasGrsWt.Name = "ChkSalWasGrsWt"
        Me.ChkSalWasGrsWt.Size = New System.Drawing.Size(264, 19)
        Me.ChkSalWasGrsWt.TabIndex = 594
        Me.ChkSalWasGrsWt.Text = "WASTAGE CALCULATION ON GRSWEIGHT"
        Me.ChkSalWasGrsWt.UseVisualStyleBackColor = True
        '
        'CmdDelete
        '
        Me.CmdDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmdDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDelete.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdDelete.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDelete.ForeColor = System.Drawing.Color.Blue
        Me.CmdDelete.Image = CType(resources.GetObject("CmdDelete.Image"), System.Drawing.Image)
        Me.CmdDelete.Location = New System.Drawing.Point(1056, 34)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(84, 30)
        Me.CmdDelete.TabIndex = 11
        Me.CmdDelete.Text = "Delete"
        Me.CmdDelete.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button4.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.Blue
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(1056, 65)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(84, 30)
        Me.Button4.TabIndex = 12
        Me.Button4.Text = "Clear"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button5.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ForeColor = System.Drawing.Color.Blue
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.Location = New System.Drawing.Point(1141, 65)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(84, 30)
        Me.Button5.TabIndex = 13
        Me.Button5.Text = "Close"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'DtpBillDate
        '
        Me.DtpBillDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpBillDate.Enabled = False
        Me.DtpBillDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpBillDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpBillDate.Location = New System.Drawing.Point(200, 35)
        Me.DtpBillDate.Name = "DtpBillDate"
        Me.DtpBillDate.Size = New System.Drawing.Size(117, 22)
        Me.DtpBillDate.TabIndex = 265
        '
        'TxtPanNo1
        '
        Me.TxtPanNo1.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtPanNo1.Location = New System.Drawing.Point(668, 434)
        Me.TxtPanNo1.Name = "TxtPanNo1"
        Me.TxtPanNo1.Size = New System.Drawing.Size(107, 26)
        Me.TxtPanNo1.TabIndex = 56
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(597, 438)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(40, 19)
        Me.Label23.TabIndex = 55
        Me.Label23.Text = "PAN"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(597, 411)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(37, 19)
        Me.Label22.TabIndex = 53
        Me.Label22.Text = "Staff"
        '
        'TextBox20
        '
        Me.TextBox20.Enabled = False
        Me.TextBox20.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TextBox20.Location = New System.Drawing.Point(287, 434)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(107, 26)
        Me.TextBox20.TabIndex = 52
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Enabled = False
        Me.Label21.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(194, 438)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(56, 19)
        Me.Label21.TabIndex = 51
        Me.Label21.Text = "Dummy"
        '
        'TxtSilverRate
        '
        Me.TxtSilverRate.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtSilverRate.Location = New System.Drawing.Point(668, 488)
        Me.TxtSilverRate.Name = "TxtSilverRate"
        Me.TxtSilverRate.Size = New System.Drawing.Size(107, 26)
        Me.TxtSilverRate.TabIndex = 50
        Me.TxtSilverRate.Visible = False
        '
        'TxtGoldRate
        '
        Me.TxtGoldRate.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtGoldRate.Location = New System.Drawing.Point(668, 461)
        Me.TxtGoldRate.Name = "TxtGoldRate"
        Me.TxtGoldRate.Size = New System.Drawing.Size(107, 26)
        Me.TxtGoldRate.TabIndex = 49
        Me.TxtGoldRate.Visible = False
        '
        'TxtPayAmount
        '
        Me.TxtPayAmount.Enabled = False
        Me.TxtPayAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtPayAmount.Location = New System.Drawing.Point(490, 488)
        Me.TxtPayAmount.Name = "TxtPayAmount"
        Me.TxtPayAmount.Size = New System.Drawing.Size(107, 26)
        Me.TxtPayAmount.TabIndex = 48
        '
        'TxtRecAmount
        '
        Me.TxtRecAmount.Enabled = False
        Me.TxtRecAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtRecAmount.Location = New System.Drawing.Point(490, 461)
        Me.TxtRecAmount.Name = "TxtRecAmount"
        Me.TxtRecAmount.Size = New System.Drawing.Size(107, 26)
        Me.TxtRecAmount.TabIndex = 47
        '
        'TxtEstChitAmount
        '
        Me.TxtEstChitAmount.Enabled = False
        Me.TxtEstChitAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtEstChitAmount.Location = New System.Drawing.Point(490, 434)
        Me.TxtEstChitAmount.Name = "TxtEstChitAmount"
        Me.TxtEstChitAmount.Size = New System.Drawing.Size(107, 26)
        Me.TxtEstChitAmount.TabIndex = 46
        '
        'TxtSavClosingNo
        '
        Me.TxtSavClosingNo.Enabled = False
        Me.TxtSavClosingNo.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtSavClosingNo.Location = New System.Drawing.Point(490, 407)
        Me.TxtSavClosingNo.Name = "TxtSavClosingNo"
        Me.TxtSavClosingNo.Size = New System.Drawing.Size(107, 26)
        Me.TxtSavClosingNo.TabIndex = 45
        '
        'TxtEstPNetAmount
        '
        Me.TxtEstPNetAmount.Enabled = False
        Me.TxtEstPNetAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtEstPNetAmount.Location = New System.Drawing.Point(287, 488)
        Me.TxtEstPNetAmount.Name = "TxtEstPNetAmount"
        Me.TxtEstPNetAmount.Size = New System.Drawing.Size(107, 26)
        Me.TxtEstPNetAmount.TabIndex = 44
        '
        'TxtEstPDiscount
        '
        Me.TxtEstPDiscount.Enabled = False
        Me.TxtEstPDiscount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtEstPDiscount.Location = New System.Drawing.Point(287, 461)
        Me.TxtEstPDiscount.Name = "TxtEstPDiscount"
        Me.TxtEstPDiscount.Size = New System.Drawing.Size(107, 26)
        Me.TxtEstPDiscount.TabIndex = 43
        '
        'TxtEstPAmount
        '
        Me.TxtEstPAmount.Enabled = False
        Me.TxtEstPAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtEstPAmount.Location = New System.Drawing.Point(287, 407)
        Me.TxtEstPAmount.Name = "TxtEstPAmount"
        Me.TxtEstPAmount.Size = New System.Drawing.Size(107, 26)
        Me.TxtEstPAmount.TabIndex = 42
        '
        'TxtEstSNetAmount
        '
        Me.TxtEstSNetAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtEstSNetAmount.Location = New System.Drawing.Point(87, 488)
        Me.TxtEstSNetAmount.Name = "TxtEstSNetAmount"
        Me.TxtEstSNetAmount.Size = New System.Drawing.Size(107, 26)
        Me.TxtEstSNetAmount.TabIndex = 41
        '
        'TxtDiscount
        '
        Me.TxtDiscount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtDiscount.Location = New System.Drawing.Point(87, 461)
        Me.TxtDiscount.Name = "TxtDiscount"
        Me.TxtDiscount.Size = New System.Drawing.Size(107, 26)
        Me.TxtDiscount.TabIndex = 40
        '
        'TxtEstSRAmount
        '
        Me.TxtEstSRAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtEstSRAmount.Location = New System.Drawing.Point(87, 434)
        Me.TxtEstSRAmount.Name = "TxtEstSRAmount"
        Me.TxtEstSRAmount.Size = New System.Drawing.Size(107, 26)
        Me.TxtEstSRAmount.TabIndex = 39
        '
        'TxtEstSAmount
        '
        Me.TxtEstSAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtEstSAmount.Location = New System.Drawing.Point(87, 407)
        Me.TxtEstSAmount.Name = "TxtEstSAmount"
        Me.TxtEstSAmount.Size = New System.Drawing.Size(107, 26)
        Me.TxtEstSAmount.TabIndex = 38
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(597, 492)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(62, 19)
        Me.Label20.TabIndex = 37
        Me.Label20.Text = "GST No"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(597, 465)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(74, 19)
        Me.Label19.TabIndex = 36
        Me.Label19.Text = "AadharNo"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Enabled = False
        Me.Label18.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(394, 492)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(71, 19)
        Me.Label18.TabIndex = 35
        Me.Label18.Text = "To be Pay"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Enabled = False
        Me.Label17.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(394, 465)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(96, 19)
        Me.Label17.TabIndex = 34
        Me.Label17.Text = "To be Receive"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Enabled = False
        Me.Label16.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(394, 438)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(85, 19)
        Me.Label16.TabIndex = 33
        Me.Label16.Text = "Chit Amount"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Enabled = False
        Me.Label15.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(394, 411)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(78, 19)
        Me.Label15.TabIndex = 32
        Me.Label15.Text = "Closing No"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Enabled = False
        Me.Label14.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(194, 492)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(93, 19)
        Me.Label14.TabIndex = 31
        Me.Label14.Text = "Purchase Amt"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Enabled = False
        Me.Label13.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(194, 465)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(62, 19)
        Me.Label13.TabIndex = 30
        Me.Label13.Text = "Discount"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(2, 492)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(83, 19)
        Me.Label12.TabIndex = 29
        Me.Label12.Text = "Net Amount"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(2, 465)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(62, 19)
        Me.Label11.TabIndex = 28
        Me.Label11.Text = "Discount"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(2, 438)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(85, 19)
        Me.Label10.TabIndex = 27
        Me.Label10.Text = "Sales Return"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Enabled = False
        Me.Label9.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(194, 411)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 19)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "Purchase"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(2, 411)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 19)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Sales"
        '
        'LstAddress
        '
        Me.LstAddress.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstAddress.FormattingEnabled = True
        Me.LstAddress.ItemHeight = 15
        Me.LstAddress.Location = New System.Drawing.Point(503, 33)
        Me.LstAddress.Name = "LstAddress"
        Me.LstAddress.Size = New System.Drawing.Size(319, 79)
        Me.LstAddress.TabIndex = 23
        '
        'TabEstimate
        '
        Me.TabEstimate.Controls.Add(Me.TabSA)
        Me.TabEstimate.Controls.Add(Me.TabPU)
        Me.TabEstimate.Controls.Add(Me.TabSR)
        Me.TabEstimate.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TabEstimate.Location = New System.Drawing.Point(5, 93)
        Me.TabEstimate.Name = "TabEstimate"
        Me.TabEstimate.SelectedIndex = 0
        Me.TabEstimate.Size = New System.Drawing.Size(1226, 310)
        Me.TabEstimate.TabIndex = 24
        '
        'TabSA
        '
        Me.TabSA.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.TabSA.Controls.Add(Me.TextBox24)
        Me.TabSA.Controls.Add(Me.TextBox23)
        Me.TabSA.Controls.Add(Me.TextBox5)
        Me.TabSA.Controls.Add(Me.TxtTSalTotal)
        Me.TabSA.Controls.Add(Me.TxtTSalTax)
        Me.TabSA.Controls.Add(Me.TxtTSalAmt)
        Me.TabSA.Controls.Add(Me.TxtTSalDisc)
        Me.TabSA.Controls.Add(Me.TxtTSalAmtWODisc)
        Me.TabSA.Controls.Add(Me.TxtTPartlySalWt)
        Me.TabSA.Controls.Add(Me.TxtTSalNetWt)
        Me.TabSA.Controls.Add(Me.TxtTSalStWt)
        Me.TabSA.Controls.Add(Me.TxtTSalGrsWt)
        Me.TabSA.Controls.Add(Me.TxtTSalPcs)
        Me.TabSA.Controls.Add(Me.MsfSA)
        Me.TabSA.Controls.Add(Me.TxtTagNo)
        Me.TabSA.Controls.Add(Me.TxtPcs)
        Me.TabSA.Controls.Add(Me.ChkPartlySal)
        Me.TabSA.Controls.Add(Me.TxtGrsWt)
        Me.TabSA.Controls.Add(Me.TxtDisc)
        Me.TabSA.Controls.Add(Me.TxtLessWt)
        Me.TabSA.Controls.Add(Me.TxtNetWt)
        Me.TabSA.Controls.Add(Me.TxtRate)
        Me.TabSA.Controls.Add(Me.TxtSalStAmt)
        Me.TabSA.Controls.Add(Me.TxtHM)
        Me.TabSA.Controls.Add(Me.TxtSAmt)
        Me.TabSA.Controls.Add(Me.TxtTotal)
        Me.TabSA.Controls.Add(Me.TxtMethod)
        Me.TabSA.Controls.Add(Me.TxtTax)
        Me.TabSA.Controls.Add(Me.TxtSalAmt)
        Me.TabSA.Controls.Add(Me.TxtPartlyWt)
        Me.TabSA.Controls.Add(Me.TxtSalManCodeS)
        Me.TabSA.Controls.Add(Me.CboSASubName)
        Me.TabSA.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabSA.Location = New System.Drawing.Point(4, 28)
        Me.TabSA.Name = "TabSA"
        Me.TabSA.Padding = New System.Windows.Forms.Padding(3)
        Me.TabSA.Size = New System.Drawing.Size(1218, 278)
        Me.TabSA.TabIndex = 0
        Me.TabSA.Text = "Issue Type                          "
        '
        'TextBox24
        '
        Me.TextBox24.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox24.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TextBox24.Location = New System.Drawing.Point(1193, 256)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(22, 20)
        Me.TextBox24.TabIndex = 529
        '
        'TextBox23
        '
        Me.TextBox23.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox23.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TextBox23.Location = New System.Drawing.Point(2, 256)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(233, 20)
        Me.TextBox23.TabIndex = 528
        Me.TextBox23.Text = "DETAILS"
        '
        'TextBox5
        '
        Me.TextBox5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox5.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
        Me.TextBox5.Location = New System.Drawing.Point(556, 256)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(253, 20)
        Me.TextBox5.TabIndex = 527
        '
        'TxtTSalTotal
        '
        Me.TxtTSalTotal.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalTotal.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTSalTotal.Location = New System.Drawing.Point(1102, 256)
        Me.TxtTSalTotal.Name = "TxtTSalTotal"
        Me.TxtTSalTotal.Size = New System.Drawing.Size(90, 20)
        Me.TxtTSalTotal.TabIndex = 283
        '
        'TxtTSalTax
        '
        Me.TxtTSalTax.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtTSalTax.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold)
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
    End Sub
End Class
