Partial Class FrmJewelBill
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmJewelBill))
        Me.TextBox65.TabIndex = 401
        Me.TextBox65.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboSubProName
        '
        Me.CboSubProName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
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
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.Color.Blue
        Me.Label56.Location = New System.Drawing.Point(635, 337)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(34, 15)
        Me.Label56.TabIndex = 478
        Me.Label56.Text = "Total"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.Color.Blue
        Me.Label57.Location = New System.Drawing.Point(344, 239)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(48, 15)
        Me.Label57.TabIndex = 479
        Me.Label57.Text = "SubPro"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.Color.Blue
        Me.Label58.Location = New System.Drawing.Point(521, 313)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(21, 15)
        Me.Label58.TabIndex = 476
        Me.Label58.Text = "Wt"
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
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.ForeColor = System.Drawing.Color.Blue
        Me.Label65.Location = New System.Drawing.Point(344, 312)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(84, 15)
        Me.Label65.TabIndex = 475
        Me.Label65.Text = "St_Dia Pieces"
        '
        'Label167
        '
        Me.Label167.AutoSize = True
        Me.Label167.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label167.ForeColor = System.Drawing.Color.Blue
        Me.Label167.Location = New System.Drawing.Point(520, 337)
        Me.Label167.Name = "Label167"
        Me.Label167.Size = New System.Drawing.Size(27, 15)
        Me.Label167.TabIndex = 571
        Me.Label167.Text = "Tax"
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
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button3.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.Blue
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(1056, 34)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(84, 30)
        Me.Button3.TabIndex = 11
        Me.Button3.Text = "Delete"
        Me.Button3.UseVisualStyleBackColor = False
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
        Me.TextBox20.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TextBox20.Location = New System.Drawing.Point(287, 434)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(107, 26)
        Me.TextBox20.TabIndex = 52
        '
        'Label21
        '
        Me.Label21.AutoSize = True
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
        '
        'TxtGoldRate
        '
        Me.TxtGoldRate.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtGoldRate.Location = New System.Drawing.Point(668, 461)
        Me.TxtGoldRate.Name = "TxtGoldRate"
        Me.TxtGoldRate.Size = New System.Drawing.Size(107, 26)
        Me.TxtGoldRate.TabIndex = 49
        '
        'TxtPayAmount
        '
        Me.TxtPayAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtPayAmount.Location = New System.Drawing.Point(490, 488)
        Me.TxtPayAmount.Name = "TxtPayAmount"
        Me.TxtPayAmount.Size = New System.Drawing.Size(107, 26)
        Me.TxtPayAmount.TabIndex = 48
        '
        'TxtRecAmount
        '
        Me.TxtRecAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtRecAmount.Location = New System.Drawing.Point(490, 461)
        Me.TxtRecAmount.Name = "TxtRecAmount"
        Me.TxtRecAmount.Size = New System.Drawing.Size(107, 26)
        Me.TxtRecAmount.TabIndex = 47
        '
        'TxtEstChitAmount
        '
        Me.TxtEstChitAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtEstChitAmount.Location = New System.Drawing.Point(490, 434)
        Me.TxtEstChitAmount.Name = "TxtEstChitAmount"
        Me.TxtEstChitAmount.Size = New System.Drawing.Size(107, 26)
        Me.TxtEstChitAmount.TabIndex = 46
        '
        'TxtSavClosingNo
        '
        Me.TxtSavClosingNo.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtSavClosingNo.Location = New System.Drawing.Point(490, 407)
        Me.TxtSavClosingNo.Name = "TxtSavClosingNo"
        Me.TxtSavClosingNo.Size = New System.Drawing.Size(107, 26)
        Me.TxtSavClosingNo.TabIndex = 45
        '
        'TxtEstPNetAmount
        '
        Me.TxtEstPNetAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtEstPNetAmount.Location = New System.Drawing.Point(287, 488)
        Me.TxtEstPNetAmount.Name = "TxtEstPNetAmount"
        Me.TxtEstPNetAmount.Size = New System.Drawing.Size(107, 26)
        Me.TxtEstPNetAmount.TabIndex = 44
        '
        'TxtEstPDiscount
        '
        Me.TxtEstPDiscount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtEstPDiscount.Location = New System.Drawing.Point(287, 461)
        Me.TxtEstPDiscount.Name = "TxtEstPDiscount"
        Me.TxtEstPDiscount.Size = New System.Drawing.Size(107, 26)
        Me.TxtEstPDiscount.TabIndex = 43
        '
        'TxtEstPAmount
        '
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
        'TxtEstDiscount
        '
        Me.TxtEstDiscount.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtEstDiscount.Location = New System.Drawing.Point(87, 461)
        Me.TxtEstDiscount.Name = "TxtEstDiscount"
        Me.TxtEstDiscount.Size = New System.Drawing.Size(107, 26)
        Me.TxtEstDiscount.TabIndex = 40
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
        Me.Label20.Size = New System.Drawing.Size(71, 19)
        Me.Label20.TabIndex = 37
        Me.Label20.Text = "SilverRate"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(597, 465)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(71, 19)
        Me.Label19.TabIndex = 36
        Me.Label19.Text = "Gold Rate"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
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
        Me.LstAddress.Location = New System.Drawing.Point(499, 33)
        Me.LstAddress.Name = "LstAddress"
        Me.LstAddress.Size = New System.Drawing.Size(389, 79)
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
        Me.TabSA.Controls.Add(Me.CboCashExchange)
        Me.TabSA.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabSA.Location = New System.Drawing.Point(4, 28)
        Me.TabSA.Name = "TabSA"
        Me.TabSA.Padding = New System.Windows.Forms.Padding(3)
        Me.TabSA.Size = New System.Drawing.Size(1218, 278)
        Me.TabSA.TabIndex = 0
        Me.TabSA.Text = "Sales Estimate"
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
        Me.TextBox23.Text = "SALES DETAILS"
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
    End Sub

End Class
