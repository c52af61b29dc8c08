Partial Class FrmSales
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSales))
        Me.CboSubProName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSubProName.FormattingEnabled = True
        Me.CboSubProName.Location = New System.Drawing.Point(68, 58)
        Me.CboSubProName.Name = "CboSubProName"
        Me.CboSubProName.Size = New System.Drawing.Size(269, 23)
        Me.CboSubProName.TabIndex = 405
        '
        'CboProName
        '
        Me.CboProName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboProName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboProName.FormattingEnabled = True
        Me.CboProName.Location = New System.Drawing.Point(68, 31)
        Me.CboProName.Name = "CboProName"
        Me.CboProName.Size = New System.Drawing.Size(270, 23)
        Me.CboProName.TabIndex = 404
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.Color.Blue
        Me.Label48.Location = New System.Drawing.Point(0, 34)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(49, 15)
        Me.Label48.TabIndex = 415
        Me.Label48.Text = "Product"
        '
        'TextBox66
        '
        Me.TextBox66.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox66.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox66.Location = New System.Drawing.Point(68, 7)
        Me.TextBox66.Name = "TextBox66"
        Me.TextBox66.Size = New System.Drawing.Size(93, 20)
        Me.TextBox66.TabIndex = 399
        Me.TextBox66.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.Blue
        Me.Label49.Location = New System.Drawing.Point(172, 187)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(33, 15)
        Me.Label49.TabIndex = 422
        Me.Label49.Text = "Rate"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Blue
        Me.Label50.Location = New System.Drawing.Point(3, 139)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(44, 15)
        Me.Label50.TabIndex = 421
        Me.Label50.Text = "Pieces"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Blue
        Me.Label51.Location = New System.Drawing.Point(172, 139)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(64, 15)
        Me.Label51.TabIndex = 418
        Me.Label51.Text = "GrsWeight"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.Blue
        Me.Label52.Location = New System.Drawing.Point(0, 9)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(42, 15)
        Me.Label52.TabIndex = 416
        Me.Label52.Text = "Tagno"
        '
        'TxtSilverBullion
        '
        Me.TxtSilverBullion.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSilverBullion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSilverBullion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSilverBullion.Location = New System.Drawing.Point(476, 34)
        Me.TxtSilverBullion.Name = "TxtSilverBullion"
        Me.TxtSilverBullion.Size = New System.Drawing.Size(93, 20)
        Me.TxtSilverBullion.TabIndex = 392
        Me.TxtSilverBullion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtGoldBullion
        '
        Me.TxtGoldBullion.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtGoldBullion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGoldBullion.Location = New System.Drawing.Point(687, 8)
        Me.TxtGoldBullion.Name = "TxtGoldBullion"
        Me.TxtGoldBullion.Size = New System.Drawing.Size(93, 20)
        Me.TxtGoldBullion.TabIndex = 391
        Me.TxtGoldBullion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.Color.Blue
        Me.Label53.Location = New System.Drawing.Point(639, 9)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(54, 15)
        Me.Label53.TabIndex = 396
        Me.Label53.Text = "GBullion"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.Color.Black
        Me.Label54.Location = New System.Drawing.Point(409, 36)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(61, 15)
        Me.Label54.TabIndex = 397
        Me.Label54.Text = "SBullion"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.Color.Blue
        Me.Label55.Location = New System.Drawing.Point(344, 9)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(49, 15)
        Me.Label55.TabIndex = 394
        Me.Label55.Text = "G_Rate"
        '
        'txtEstNo
        '
        Me.txtEstNo.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtEstNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEstNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEstNo.Location = New System.Drawing.Point(661, 393)
        Me.txtEstNo.Name = "txtEstNo"
        Me.txtEstNo.Size = New System.Drawing.Size(93, 20)
        Me.txtEstNo.TabIndex = 484
        Me.txtEstNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtDiaTax
        '
        Me.TxtDiaTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDiaTax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDiaTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDiaTax.Location = New System.Drawing.Point(673, 402)
        Me.TxtDiaTax.Name = "TxtDiaTax"
        Me.TxtDiaTax.Size = New System.Drawing.Size(75, 20)
        Me.TxtDiaTax.TabIndex = 485
        Me.TxtDiaTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtStnTax
        '
        Me.TxtStnTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStnTax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtStnTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStnTax.Location = New System.Drawing.Point(673, 402)
        Me.TxtStnTax.Name = "TxtStnTax"
        Me.TxtStnTax.Size = New System.Drawing.Size(75, 20)
        Me.TxtStnTax.TabIndex = 486
        Me.TxtStnTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label151
        '
        Me.Label151.AutoSize = True
        Me.Label151.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label151.ForeColor = System.Drawing.Color.Black
        Me.Label151.Location = New System.Drawing.Point(562, 211)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(45, 15)
        Me.Label151.TabIndex = 556
        Me.Label151.Text = "EstNo"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.ForeColor = System.Drawing.Color.Blue
        Me.Label59.Location = New System.Drawing.Point(1, 335)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(34, 15)
        Me.Label59.TabIndex = 461
        Me.Label59.Text = "Total"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.ForeColor = System.Drawing.Color.Blue
        Me.Label60.Location = New System.Drawing.Point(0, 163)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(47, 15)
        Me.Label60.TabIndex = 420
        Me.Label60.Text = "LessWt"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.ForeColor = System.Drawing.Color.Blue
        Me.Label61.Location = New System.Drawing.Point(0, 62)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(48, 15)
        Me.Label61.TabIndex = 417
        Me.Label61.Text = "SubPro"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.ForeColor = System.Drawing.Color.Blue
        Me.Label62.Location = New System.Drawing.Point(489, 9)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(54, 15)
        Me.Label62.TabIndex = 395
        Me.Label62.Text = "Sil_Rate"
        '
        'Label131
        '
        Me.Label131.AutoSize = True
        Me.Label131.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label131.ForeColor = System.Drawing.Color.Blue
        Me.Label131.Location = New System.Drawing.Point(0, 114)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(54, 15)
        Me.Label131.TabIndex = 429
        Me.Label131.Text = "TagType"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.ForeColor = System.Drawing.Color.Blue
        Me.Label63.Location = New System.Drawing.Point(344, 187)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(43, 15)
        Me.Label63.TabIndex = 423
        Me.Label63.Text = "RateId"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.ForeColor = System.Drawing.Color.Blue
        Me.Label64.Location = New System.Drawing.Point(578, 187)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(52, 15)
        Me.Label64.TabIndex = 426
        Me.Label64.Text = "OrReNo"
        '
        'CboWas
        '
        Me.CboWas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboWas.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboWas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboWas.FormattingEnabled = True
        Me.CboWas.Location = New System.Drawing.Point(68, 236)
        Me.CboWas.Name = "CboWas"
        Me.CboWas.Size = New System.Drawing.Size(93, 21)
        Me.CboWas.TabIndex = 551
        '
        'CboHm
        '
        Me.CboHm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboHm.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboHm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboHm.FormattingEnabled = True
        Me.CboHm.Location = New System.Drawing.Point(68, 286)
        Me.CboHm.Name = "CboHm"
        Me.CboHm.Size = New System.Drawing.Size(93, 21)
        Me.CboHm.TabIndex = 553
        '
        'Label148
        '
        Me.Label148.AutoSize = True
        Me.Label148.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label148.ForeColor = System.Drawing.Color.Blue
        Me.Label148.Location = New System.Drawing.Point(0, 239)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(31, 15)
        Me.Label148.TabIndex = 548
        Me.Label148.Text = "Was"
        '
        'Label149
        '
        Me.Label149.AutoSize = True
        Me.Label149.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label149.ForeColor = System.Drawing.Color.Blue
        Me.Label149.Location = New System.Drawing.Point(2, 287)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(27, 15)
        Me.Label149.TabIndex = 550
        Me.Label149.Text = "HM"
        '
        'TxtTagGrsWt
        '
        Me.TxtTagGrsWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTagGrsWt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTagGrsWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTagGrsWt.Location = New System.Drawing.Point(69, 8)
        Me.TxtTagGrsWt.Name = "TxtTagGrsWt"
        Me.TxtTagGrsWt.Size = New System.Drawing.Size(39, 20)
        Me.TxtTagGrsWt.TabIndex = 574
        Me.TxtTagGrsWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTagGrsWt.Visible = False
        '
        'TxtTagPcs
        '
        Me.TxtTagPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTagPcs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTagPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTagPcs.Location = New System.Drawing.Point(80, 5)
        Me.TxtTagPcs.Name = "TxtTagPcs"
        Me.TxtTagPcs.Size = New System.Drawing.Size(28, 20)
        Me.TxtTagPcs.TabIndex = 575
        Me.TxtTagPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTagPcs.Visible = False
        '
        'TxtTagDiaWt
        '
        Me.TxtTagDiaWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTagDiaWt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTagDiaWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTagDiaWt.Location = New System.Drawing.Point(85, 5)
        Me.TxtTagDiaWt.Name = "TxtTagDiaWt"
        Me.TxtTagDiaWt.Size = New System.Drawing.Size(31, 20)
        Me.TxtTagDiaWt.TabIndex = 576
        Me.TxtTagDiaWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTagDiaWt.Visible = False
        '
        'TxtTagStWt
        '
        Me.TxtTagStWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTagStWt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTagStWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTagStWt.Location = New System.Drawing.Point(75, 5)
        Me.TxtTagStWt.Name = "TxtTagStWt"
        Me.TxtTagStWt.Size = New System.Drawing.Size(31, 20)
        Me.TxtTagStWt.TabIndex = 577
        Me.TxtTagStWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTagStWt.Visible = False
        '
        'TxtTagDiaAmt
        '
        Me.TxtTagDiaAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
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
        'TxtMaker
        '
        Me.TxtMaker.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMaker.Enabled = False
        Me.TxtMaker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMaker.Location = New System.Drawing.Point(812, 214)
        Me.TxtMaker.Name = "TxtMaker"
        Me.TxtMaker.Size = New System.Drawing.Size(104, 20)
        Me.TxtMaker.TabIndex = 588
        Me.TxtMaker.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboStProcode
        '
        Me.CboStProcode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStProcode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboStProcode.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboStProcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboStProcode.FormattingEnabled = True
        Me.CboStProcode.Location = New System.Drawing.Point(576, 134)
        Me.CboStProcode.Name = "CboStProcode"
        Me.CboStProcode.Size = New System.Drawing.Size(341, 23)
        Me.CboStProcode.TabIndex = 464
        '
        'TxtStTaxs
        '
        Me.TxtStTaxs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStTaxs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStTaxs.Location = New System.Drawing.Point(686, 264)
        Me.TxtStTaxs.Name = "TxtStTaxs"
        Me.TxtStTaxs.Size = New System.Drawing.Size(84, 20)
        Me.TxtStTaxs.TabIndex = 570
        Me.TxtStTaxs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label192
        '
        Me.Label192.AutoSize = True
        Me.Label192.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label192.ForeColor = System.Drawing.Color.Blue
        Me.Label192.Location = New System.Drawing.Point(774, 217)
        Me.Label192.Name = "Label192"
        Me.Label192.Size = New System.Drawing.Size(42, 15)
        Me.Label192.TabIndex = 589
        Me.Label192.Text = "Maker"
        '
        'TxtStAmtWOTax
        '
        Me.TxtStAmtWOTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStAmtWOTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStAmtWOTax.Location = New System.Drawing.Point(576, 264)
        Me.TxtStAmtWOTax.Name = "TxtStAmtWOTax"
        Me.TxtStAmtWOTax.Size = New System.Drawing.Size(84, 20)
        Me.TxtStAmtWOTax.TabIndex = 568
        Me.TxtStAmtWOTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Blue
        Me.Label30.Location = New System.Drawing.Point(451, 138)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(60, 15)
        Me.Label30.TabIndex = 473
        Me.Label30.Text = "St_Pcode"
        '
        'Label166
        '
        Me.Label166.AutoSize = True
        Me.Label166.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label166.ForeColor = System.Drawing.Color.Blue
        Me.Label166.Location = New System.Drawing.Point(451, 267)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(49, 15)
        Me.Label166.TabIndex = 569
        Me.Label166.Text = "Amount"
        '
        'CboStSubcode
        '
        Me.CboStSubcode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStSubcode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboStSubcode.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboStSubcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboStSubcode.FormattingEnabled = True
        Me.CboStSubcode.Location = New System.Drawing.Point(576, 161)
        Me.CboStSubcode.Name = "CboStSubcode"
        Me.CboStSubcode.Size = New System.Drawing.Size(341, 23)
        Me.CboStSubcode.TabIndex = 465
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.Color.Blue
        Me.Label57.Location = New System.Drawing.Point(451, 165)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(48, 15)
        Me.Label57.TabIndex = 479
        Me.Label57.Text = "SubPro"
        '
        'Label158
        '
        Me.Label158.AutoSize = True
        Me.Label158.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label158.ForeColor = System.Drawing.Color.Blue
        Me.Label158.Location = New System.Drawing.Point(451, 191)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(70, 15)
        Me.Label158.TabIndex = 560
        Me.Label158.Text = "Size/Sieves"
        '
        'CboStSize
        '
        Me.CboStSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboStSize.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboStSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboStSize.FormattingEnabled = True
        Me.CboStSize.Location = New System.Drawing.Point(576, 188)
        Me.CboStSize.Name = "CboStSize"
        Me.CboStSize.Size = New System.Drawing.Size(341, 21)
        Me.CboStSize.TabIndex = 559
        '
        'CboPCW
        '
        Me.CboPCW.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPCW.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboPCW.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboPCW.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPCW.FormattingEnabled = True
        Me.CboPCW.Location = New System.Drawing.Point(576, 213)
        Me.CboPCW.Name = "CboPCW"
        Me.CboPCW.Size = New System.Drawing.Size(195, 23)
        Me.CboPCW.TabIndex = 466
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(451, 217)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(58, 15)
        Me.Label29.TabIndex = 474
        Me.Label29.Text = "Pcs/Ct/Wt"
        '
        'TxtStRate
        '
        Me.TxtStRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStRate.Location = New System.Drawing.Point(812, 240)
        Me.TxtStRate.Name = "TxtStRate"
        Me.TxtStRate.Size = New System.Drawing.Size(104, 20)
        Me.TxtStRate.TabIndex = 469
        Me.TxtStRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.ForeColor = System.Drawing.Color.Blue
        Me.Label65.Location = New System.Drawing.Point(451, 243)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(84, 15)
        Me.Label65.TabIndex = 475
        Me.Label65.Text = "St_Dia Pieces"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.Color.Blue
        Me.Label58.Location = New System.Drawing.Point(660, 243)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(21, 15)
        Me.Label58.TabIndex = 476
        Me.Label58.Text = "Wt"
        '
        'TxtStPcs
        '
        Me.TxtStPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStPcs.Location = New System.Drawing.Point(576, 240)
        Me.TxtStPcs.Name = "TxtStPcs"
        Me.TxtStPcs.Size = New System.Drawing.Size(84, 20)
        Me.TxtStPcs.TabIndex = 467
        Me.TxtStPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtStWt
        '
        Me.TxtStWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStWt.Location = New System.Drawing.Point(686, 240)
        Me.TxtStWt.Name = "TxtStWt"
        Me.TxtStWt.Size = New System.Drawing.Size(84, 20)
        Me.TxtStWt.TabIndex = 468
        Me.TxtStWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(774, 243)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(33, 15)
        Me.Label32.TabIndex = 477
        Me.Label32.Text = "Rate"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.Color.Blue
        Me.Label56.Location = New System.Drawing.Point(774, 267)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(34, 15)
        Me.Label56.TabIndex = 478
        Me.Label56.Text = "Total"
        '
        'TxtStAmt
        '
        Me.TxtStAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStAmt.Location = New System.Drawing.Point(812, 264)
        Me.TxtStAmt.Name = "TxtStAmt"
        Me.TxtStAmt.Size = New System.Drawing.Size(104, 20)
        Me.TxtStAmt.TabIndex = 470
        Me.TxtStAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label167
        '
        Me.Label167.AutoSize = True
        Me.Label167.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label167.ForeColor = System.Drawing.Color.Blue
        Me.Label167.Location = New System.Drawing.Point(659, 267)
        Me.Label167.Name = "Label167"
        Me.Label167.Size = New System.Drawing.Size(27, 15)
        Me.Label167.TabIndex = 571
        Me.Label167.Text = "Tax"
        '
        'PanelFind
        '
        Me.PanelFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelFind.Controls.Add(Me.CboFind)
        Me.PanelFind.Location = New System.Drawing.Point(391, 60)
        Me.PanelFind.Name = "PanelFind"
        Me.PanelFind.Size = New System.Drawing.Size(67, 37)
        Me.PanelFind.TabIndex = 483
        Me.PanelFind.Visible = False
        '
        'CboFind
        '
        Me.CboFind.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CboFind.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboFind.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CboFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboFind.FormattingEnabled = True
        Me.CboFind.Location = New System.Drawing.Point(2, 0)
        Me.CboFind.Name = "CboFind"
        Me.CboFind.Size = New System.Drawing.Size(378, 23)
        Me.CboFind.TabIndex = 11
        '
        'MsfCustomerDetails
        '
        Me.MsfCustomerDetails.AllowEditing = False
        Me.MsfCustomerDetails.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfCustomerDetails.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfCustomerDetails.ForeColor = System.Drawing.Color.Black
        Me.MsfCustomerDetails.Location = New System.Drawing.Point(3, 95)
        Me.MsfCustomerDetails.Name = "MsfCustomerDetails"
        Me.MsfCustomerDetails.Rows.DefaultSize = 19
        Me.MsfCustomerDetails.Rows.Fixed = 3
        Me.MsfCustomerDetails.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfCustomerDetails.Size = New System.Drawing.Size(12, 42)
        Me.MsfCustomerDetails.StyleInfo = resources.GetString("MsfCustomerDetails.StyleInfo")
        Me.MsfCustomerDetails.TabIndex = 731
        Me.MsfCustomerDetails.Visible = False
        '
        'CboOccupation
        '
        Me.CboOccupation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboOccupation.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboOccupation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!)
        Me.CboOccupation.FormattingEnabled = True
        Me.CboOccupation.Location = New System.Drawing.Point(668, 509)
        Me.CboOccupation.Name = "CboOccupation"
        Me.CboOccupation.Size = New System.Drawing.Size(134, 21)
        Me.CboOccupation.TabIndex = 729
        '
        'ChkEstimateFill
        '
        Me.ChkEstimateFill.AutoSize = True
        Me.ChkEstimateFill.Location = New System.Drawing.Point(1124, 98)
        Me.ChkEstimateFill.Name = "ChkEstimateFill"
        Me.ChkEstimateFill.Size = New System.Drawing.Size(15, 14)
        Me.ChkEstimateFill.TabIndex = 728
        Me.ChkEstimateFill.UseVisualStyleBackColor = True
        '
        'FrameBank
        '
        Me.FrameBank.Controls.Add(Me.CboChequeBank)
        Me.FrameBank.Controls.Add(Me.LstSales)
        Me.FrameBank.Controls.Add(Me.LstPurchase)
        Me.FrameBank.Controls.Add(Me.LstCollection)
        Me.FrameBank.Controls.Add(Me.DtpChqDate)
        Me.FrameBank.Controls.Add(Me.TxtBankCharges)
        Me.FrameBank.Controls.Add(Me.TxtBankTotNos)
        Me.FrameBank.Controls.Add(Me.Label109)
        Me.FrameBank.Controls.Add(Me.TxtBankTotAmt)
        Me.FrameBank.Controls.Add(Me.Label110)
        Me.FrameBank.Controls.Add(Me.LstBank)
        Me.FrameBank.Controls.Add(Me.Label111)
        Me.FrameBank.Controls.Add(Me.TxtChqNo)
        Me.FrameBank.Controls.Add(Me.TxtChqAmt)
        Me.FrameBank.Controls.Add(Me.CboBank)
        Me.FrameBank.Controls.Add(Me.Label112)
        Me.FrameBank.Controls.Add(Me.Label113)
        Me.FrameBank.Controls.Add(Me.TxtBankCharge)
        Me.FrameBank.Controls.Add(Me.Label114)
        Me.FrameBank.Controls.Add(Me.Label115)
        Me.FrameBank.Controls.Add(Me.Label217)
        Me.FrameBank.Location = New System.Drawing.Point(42, 173)
        Me.FrameBank.Name = "FrameBank"
        Me.FrameBank.Size = New System.Drawing.Size(397, 206)
        Me.FrameBank.TabIndex = 56
        Me.FrameBank.TabStop = False
        Me.FrameBank.Visible = False
        '
        'CboChequeBank
        '
        Me.CboChequeBank.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboChequeBank.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboChequeBank.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboChequeBank.FormattingEnabled = True
        Me.CboChequeBank.Location = New System.Drawing.Point(71, 11)
        Me.CboChequeBank.Name = "CboChequeBank"
        Me.CboChequeBank.Size = New System.Drawing.Size(324, 21)
        Me.CboChequeBank.TabIndex = 692
        '
        'LstSales
        '
        Me.LstSales.AllowColumnReorder = True
        Me.LstSales.AllowDrop = True
        Me.LstSales.AutoArrange = False
        Me.LstSales.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LstSales.BackgroundImageTiled = True
        Me.LstSales.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstSales.ForeColor = System.Drawing.Color.Black
        Me.LstSales.FullRowSelect = True
        Me.LstSales.GridLines = True
        Me.LstSales.LabelEdit = True
        Me.LstSales.Location = New System.Drawing.Point(204, 109)
        Me.LstSales.MultiSelect = False
        Me.LstSales.Name = "LstSales"
        Me.LstSales.Size = New System.Drawing.Size(20, 20)
        Me.LstSales.TabIndex = 691
        Me.LstSales.UseCompatibleStateImageBehavior = False
        Me.LstSales.View = System.Windows.Forms.View.Details
        Me.LstSales.Visible = False
        '
        'LstPurchase
        '
        Me.LstPurchase.AllowColumnReorder = True
        Me.LstPurchase.AllowDrop = True
        Me.LstPurchase.AutoArrange = False
        Me.LstPurchase.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LstPurchase.BackgroundImageTiled = True
        Me.LstPurchase.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstPurchase.ForeColor = System.Drawing.Color.Black
        Me.LstPurchase.FullRowSelect = True
        Me.LstPurchase.GridLines = True
        Me.LstPurchase.LabelEdit = True
        Me.LstPurchase.Location = New System.Drawing.Point(188, 93)
        Me.LstPurchase.MultiSelect = False
        Me.LstPurchase.Name = "LstPurchase"
        Me.LstPurchase.Size = New System.Drawing.Size(20, 20)
        Me.LstPurchase.TabIndex = 688
        Me.LstPurchase.UseCompatibleStateImageBehavior = False
        Me.LstPurchase.View = System.Windows.Forms.View.Details
        Me.LstPurchase.Visible = False
        '
        'LstCollection
        '
        Me.LstCollection.AllowColumnReorder = True
        Me.LstCollection.AllowDrop = True
        Me.LstCollection.AutoArrange = False
        Me.LstCollection.BackColor = System.Drawing.Color.White
        Me.LstCollection.BackgroundImageTiled = True
        Me.LstCollection.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstCollection.ForeColor = System.Drawing.Color.Black
        Me.LstCollection.FullRowSelect = True
        Me.LstCollection.GridLines = True
        Me.LstCollection.LabelEdit = True
        Me.LstCollection.Location = New System.Drawing.Point(214, 121)
        Me.LstCollection.MultiSelect = False
        Me.LstCollection.Name = "LstCollection"
        Me.LstCollection.Size = New System.Drawing.Size(32, 35)
        Me.LstCollection.TabIndex = 531
        Me.LstCollection.UseCompatibleStateImageBehavior = False
        Me.LstCollection.View = System.Windows.Forms.View.Details
        Me.LstCollection.Visible = False
        '
        'DtpChqDate
        '
        Me.DtpChqDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpChqDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpChqDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpChqDate.Location = New System.Drawing.Point(292, 40)
        Me.DtpChqDate.Name = "DtpChqDate"
        Me.DtpChqDate.Size = New System.Drawing.Size(102, 21)
        Me.DtpChqDate.TabIndex = 530
        '
        'TxtBankCharges
        '
        Me.TxtBankCharges.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBankCharges.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBankCharges.Location = New System.Drawing.Point(154, 183)
        Me.TxtBankCharges.Name = "TxtBankCharges"
        Me.TxtBankCharges.Size = New System.Drawing.Size(99, 20)
        Me.TxtBankCharges.TabIndex = 65
        Me.TxtBankCharges.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBankTotNos
        '
        Me.TxtBankTotNos.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBankTotNos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBankTotNos.Location = New System.Drawing.Point(64, 183)
        Me.TxtBankTotNos.Name = "TxtBankTotNos"
        Me.TxtBankTotNos.Size = New System.Drawing.Size(50, 20)
        Me.TxtBankTotNos.TabIndex = 63
        Me.TxtBankTotNos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label109.ForeColor = System.Drawing.Color.Blue
        Me.Label109.Location = New System.Drawing.Point(5, 186)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(53, 13)
        Me.Label109.TabIndex = 64
        Me.Label109.Text = "Total Nos"
        '
        'TxtBankTotAmt
        '
        Me.TxtBankTotAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBankTotAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBankTotAmt.Location = New System.Drawing.Point(292, 183)
        Me.TxtBankTotAmt.Name = "TxtBankTotAmt"
        Me.TxtBankTotAmt.Size = New System.Drawing.Size(101, 20)
        Me.TxtBankTotAmt.TabIndex = 61
        Me.TxtBankTotAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label110.ForeColor = System.Drawing.Color.Blue
        Me.Label110.Location = New System.Drawing.Point(252, 186)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(43, 13)
        Me.Label110.TabIndex = 62
        Me.Label110.Text = "Amount"
        '
        'LstBank
        '
        Me.LstBank.AllowColumnReorder = True
        Me.LstBank.AllowDrop = True
        Me.LstBank.AutoArrange = False
        Me.LstBank.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstBank.BackgroundImageTiled = True
        Me.LstBank.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstBank.ForeColor = System.Drawing.Color.Black
        Me.LstBank.FullRowSelect = True
        Me.LstBank.GridLines = True
        Me.LstBank.LabelEdit = True
        Me.LstBank.Location = New System.Drawing.Point(5, 94)
        Me.LstBank.MultiSelect = False
        Me.LstBank.Name = "LstBank"
        Me.LstBank.Size = New System.Drawing.Size(388, 86)
        Me.LstBank.TabIndex = 58
        Me.LstBank.UseCompatibleStateImageBehavior = False
        Me.LstBank.View = System.Windows.Forms.View.Details
        '
        'Label111
        '
        Me.Label111.AutoSize = True
    End Sub

End Class
