Imports System.ComponentModel
Imports System.Windows.Forms.ComboBox
Imports System.Data.SqlClient
Partial Class FrmSmithIssue
    Inherits System.Windows.Forms.Form


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSmithIssue))
        Me.Label40.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label40.Location = New System.Drawing.Point(105, 372)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(83, 19)
        Me.Label40.TabIndex = 452
        Me.Label40.Text = "Mc_Per %"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label41.Location = New System.Drawing.Point(194, 372)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(64, 19)
        Me.Label41.TabIndex = 450
        Me.Label41.Text = "Hm_Pcs"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label42.Location = New System.Drawing.Point(93, 372)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(74, 19)
        Me.Label42.TabIndex = 449
        Me.Label42.Text = "HMFixed"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label43.Location = New System.Drawing.Point(122, 372)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(80, 19)
        Me.Label43.TabIndex = 448
        Me.Label43.Text = "HMPer %"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label45.Location = New System.Drawing.Point(82, 369)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(84, 19)
        Me.Label45.TabIndex = 455
        Me.Label45.Text = "Was_Gram"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label46.Location = New System.Drawing.Point(45, 372)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(82, 19)
        Me.Label46.TabIndex = 451
        Me.Label46.Text = "MC_Gram"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label47.Location = New System.Drawing.Point(50, 372)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(83, 19)
        Me.Label47.TabIndex = 447
        Me.Label47.Text = "HM_Gram"
        '
        'Label130
        '
        Me.Label130.AutoSize = True
        Me.Label130.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label130.ForeColor = System.Drawing.Color.Blue
        Me.Label130.Location = New System.Drawing.Point(2, 88)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(31, 15)
        Me.Label130.TabIndex = 430
        Me.Label130.Text = "Size"
        '
        'CboSize
        '
        Me.CboSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSize.FormattingEnabled = True
        Me.CboSize.Location = New System.Drawing.Point(68, 85)
        Me.CboSize.Name = "CboSize"
        Me.CboSize.Size = New System.Drawing.Size(270, 23)
        Me.CboSize.TabIndex = 407
        '
        'CboTagType
        '
        Me.CboTagType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTagType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTagType.FormattingEnabled = True
        Me.CboTagType.Location = New System.Drawing.Point(68, 112)
        Me.CboTagType.Name = "CboTagType"
        Me.CboTagType.Size = New System.Drawing.Size(269, 23)
        Me.CboTagType.TabIndex = 408
        '
        'TxtOrdRepNo
        '
        Me.TxtOrdRepNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOrdRepNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOrdRepNo.Location = New System.Drawing.Point(633, 187)
        Me.TxtOrdRepNo.Name = "TxtOrdRepNo"
        Me.TxtOrdRepNo.Size = New System.Drawing.Size(144, 20)
        Me.TxtOrdRepNo.TabIndex = 414
        Me.TxtOrdRepNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtRateId
        '
        Me.TxtRateId.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRateId.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRateId.Location = New System.Drawing.Point(437, 187)
        Me.TxtRateId.Name = "TxtRateId"
        Me.TxtRateId.Size = New System.Drawing.Size(144, 20)
        Me.TxtRateId.TabIndex = 409
        Me.TxtRateId.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox61
        '
        Me.TextBox61.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox61.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox61.Location = New System.Drawing.Point(245, 187)
        Me.TextBox61.Name = "TextBox61"
        Me.TextBox61.Size = New System.Drawing.Size(93, 20)
        Me.TextBox61.TabIndex = 406
        Me.TextBox61.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox62
        '
        Me.TextBox62.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox62.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox62.Location = New System.Drawing.Point(68, 139)
        Me.TextBox62.Name = "TextBox62"
        Me.TextBox62.Size = New System.Drawing.Size(93, 20)
        Me.TextBox62.TabIndex = 400
        Me.TextBox62.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox63
        '
        Me.TextBox63.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox63.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox63.Location = New System.Drawing.Point(68, 163)
        Me.TextBox63.Name = "TextBox63"
        Me.TextBox63.Size = New System.Drawing.Size(93, 20)
        Me.TextBox63.TabIndex = 402
        Me.TextBox63.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox64
        '
        Me.TextBox64.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox64.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox64.Location = New System.Drawing.Point(245, 163)
        Me.TextBox64.Name = "TextBox64"
        Me.TextBox64.Size = New System.Drawing.Size(93, 20)
        Me.TextBox64.TabIndex = 403
        Me.TextBox64.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox65
        '
        Me.TextBox65.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox65.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox65.Location = New System.Drawing.Point(245, 139)
        Me.TextBox65.Name = "TextBox65"
        Me.TextBox65.Size = New System.Drawing.Size(93, 20)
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
        Me.Button3.Location = New System.Drawing.Point(1143, 108)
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
        Me.Button4.Location = New System.Drawing.Point(1143, 73)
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
        Me.Button5.Location = New System.Drawing.Point(1141, 166)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(84, 30)
        Me.Button5.TabIndex = 13
        Me.Button5.Text = "Close"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'DtpBillDate
        '
        Me.DtpBillDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpBillDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpBillDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpBillDate.Location = New System.Drawing.Point(231, 39)
        Me.DtpBillDate.Name = "DtpBillDate"
        Me.DtpBillDate.Size = New System.Drawing.Size(120, 22)
        Me.DtpBillDate.TabIndex = 265
        '
        'TxtEstTime
        '
        Me.TxtEstTime.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtEstTime.Location = New System.Drawing.Point(383, 37)
    End Sub

End Class
