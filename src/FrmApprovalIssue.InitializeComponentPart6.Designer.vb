Partial Class FrmApprovalIssue
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Label153.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label153.ForeColor = System.Drawing.Color.Blue
        Label153.Location = New System.Drawing.Point(155, 94)
        Label153.Name = "Label153"
        Label153.Size = New System.Drawing.Size(44, 19)
        Label153.TabIndex = 554
        Label153.Text = "Stone"
        '
        'Label135
        '
        Label135.AutoSize = True
        Label135.BackColor = System.Drawing.Color.Transparent
        Label135.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label135.ForeColor = System.Drawing.Color.Blue
        Label135.Location = New System.Drawing.Point(146, 283)
        Label135.Name = "Label135"
        Label135.Size = New System.Drawing.Size(65, 16)
        Label135.TabIndex = 536
        Label135.Text = "Purchase"
        '
        'Label136
        '
        Label136.AutoSize = True
        Label136.BackColor = System.Drawing.Color.Transparent
        Label136.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label136.ForeColor = System.Drawing.Color.Blue
        Label136.Location = New System.Drawing.Point(77, 283)
        Label136.Name = "Label136"
        Label136.Size = New System.Drawing.Size(43, 16)
        Label136.TabIndex = 535
        Label136.Text = "Sales"
        '
        'LstStone
        '
        LstStone.AllowColumnReorder = True
        LstStone.AllowDrop = True
        LstStone.AutoArrange = False
        LstStone.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        LstStone.BackgroundImageTiled = True
        LstStone.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LstStone.ForeColor = System.Drawing.Color.Black
        LstStone.FullRowSelect = True
        LstStone.GridLines = True
        LstStone.LabelEdit = True
        LstStone.Location = New System.Drawing.Point(3, 530)
        LstStone.MultiSelect = False
        LstStone.Name = "LstStone"
        LstStone.Size = New System.Drawing.Size(776, 136)
        LstStone.TabIndex = 482
        LstStone.UseCompatibleStateImageBehavior = False
        LstStone.View = System.Windows.Forms.View.Details
        '
        'ListView1
        '
        ListView1.AllowColumnReorder = True
        ListView1.AllowDrop = True
        ListView1.AutoArrange = False
        ListView1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        ListView1.BackgroundImageTiled = True
        ListView1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ListView1.ForeColor = System.Drawing.Color.Black
        ListView1.FullRowSelect = True
        ListView1.GridLines = True
        ListView1.LabelEdit = True
        ListView1.Location = New System.Drawing.Point(3, 369)
        ListView1.MultiSelect = False
        ListView1.Name = "ListView1"
        ListView1.Size = New System.Drawing.Size(776, 157)
        ListView1.TabIndex = 481
        ListView1.UseCompatibleStateImageBehavior = False
        ListView1.View = System.Windows.Forms.View.Details
        '
        'CboStSubcode
        '
        CboStSubcode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboStSubcode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboStSubcode.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboStSubcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboStSubcode.FormattingEnabled = True
        CboStSubcode.Location = New System.Drawing.Point(437, 236)
        CboStSubcode.Name = "CboStSubcode"
        CboStSubcode.Size = New System.Drawing.Size(341, 23)
        CboStSubcode.TabIndex = 465
        '
        'TxtStAmt
        '
        TxtStAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtStAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtStAmt.Location = New System.Drawing.Point(673, 335)
        TxtStAmt.Name = "TxtStAmt"
        TxtStAmt.Size = New System.Drawing.Size(104, 20)
        TxtStAmt.TabIndex = 470
        TxtStAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Label32.AutoSize = True
        Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label32.ForeColor = System.Drawing.Color.Blue
        Label32.Location = New System.Drawing.Point(635, 313)
        Label32.Name = "Label32"
        Label32.Size = New System.Drawing.Size(33, 15)
        Label32.TabIndex = 477
        Label32.Text = "Rate"
        '
        'TxtStRate
        '
        TxtStRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtStRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtStRate.Location = New System.Drawing.Point(673, 311)
        TxtStRate.Name = "TxtStRate"
        TxtStRate.Size = New System.Drawing.Size(104, 20)
        TxtStRate.TabIndex = 469
        TxtStRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtStWt
        '
        TxtStWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtStWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtStWt.Location = New System.Drawing.Point(547, 311)
        TxtStWt.Name = "TxtStWt"
        TxtStWt.Size = New System.Drawing.Size(84, 20)
        TxtStWt.TabIndex = 468
        TxtStWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtStPcs
        '
        TxtStPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtStPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtStPcs.Location = New System.Drawing.Point(437, 311)
        TxtStPcs.Name = "TxtStPcs"
        TxtStPcs.Size = New System.Drawing.Size(84, 20)
        TxtStPcs.TabIndex = 467
        TxtStPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label29
        '
        Label29.AutoSize = True
        Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label29.ForeColor = System.Drawing.Color.Blue
        Label29.Location = New System.Drawing.Point(344, 287)
        Label29.Name = "Label29"
        Label29.Size = New System.Drawing.Size(58, 15)
        Label29.TabIndex = 474
        Label29.Text = "Pcs/Ct/Wt"
        '
        'CboPCW
        '
        CboPCW.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboPCW.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboPCW.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboPCW.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboPCW.FormattingEnabled = True
        CboPCW.Location = New System.Drawing.Point(437, 284)
        CboPCW.Name = "CboPCW"
        CboPCW.Size = New System.Drawing.Size(195, 23)
        CboPCW.TabIndex = 466
        '
        'Label30
        '
        Label30.AutoSize = True
        Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label30.ForeColor = System.Drawing.Color.Blue
        Label30.Location = New System.Drawing.Point(344, 214)
        Label30.Name = "Label30"
        Label30.Size = New System.Drawing.Size(60, 15)
        Label30.TabIndex = 473
        Label30.Text = "St_Pcode"
        '
        'CboStProcode
        '
        CboStProcode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboStProcode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboStProcode.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboStProcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboStProcode.FormattingEnabled = True
        CboStProcode.Location = New System.Drawing.Point(437, 211)
        CboStProcode.Name = "CboStProcode"
        CboStProcode.Size = New System.Drawing.Size(341, 23)
        CboStProcode.TabIndex = 464
        '
        'Label31
        '
        Label31.AutoSize = True
        Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label31.ForeColor = System.Drawing.Color.Blue
        Label31.Location = New System.Drawing.Point(2, 312)
        Label31.Name = "Label31"
        Label31.Size = New System.Drawing.Size(46, 15)
        Label31.TabIndex = 459
        Label31.Text = "SalAmt"
        '
        'TextBox58
        '
        TextBox58.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TextBox58.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TextBox58.Location = New System.Drawing.Point(68, 335)
        TextBox58.Name = "TextBox58"
        TextBox58.Size = New System.Drawing.Size(93, 20)
        TextBox58.TabIndex = 445
        TextBox58.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox59
        '
        TextBox59.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TextBox59.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TextBox59.Location = New System.Drawing.Point(245, 311)
        TextBox59.Name = "TextBox59"
        TextBox59.Size = New System.Drawing.Size(93, 20)
        TextBox59.TabIndex = 444
        TextBox59.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox60
        '
        TextBox60.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TextBox60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TextBox60.Location = New System.Drawing.Point(68, 311)
        TextBox60.Name = "TextBox60"
        TextBox60.Size = New System.Drawing.Size(93, 20)
        TextBox60.TabIndex = 443
        TextBox60.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label33
        '
        Label33.AutoSize = True
        Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label33.ForeColor = System.Drawing.Color.Blue
        Label33.Location = New System.Drawing.Point(172, 312)
        Label33.Name = "Label33"
        Label33.Size = New System.Drawing.Size(27, 15)
        Label33.TabIndex = 460
        Label33.Text = "Tax"
        '
        'Label34
        '
        Label34.AutoSize = True
        Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label34.ForeColor = System.Drawing.Color.Blue
        Label34.Location = New System.Drawing.Point(172, 335)
        Label34.Name = "Label34"
        Label34.Size = New System.Drawing.Size(50, 15)
        Label34.TabIndex = 462
        Label34.Text = "SalMan"
        '
        'TxtWasPcs
        '
        TxtWasPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtWasPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtWasPcs.Location = New System.Drawing.Point(245, 236)
        TxtWasPcs.Name = "TxtWasPcs"
        TxtWasPcs.Size = New System.Drawing.Size(93, 20)
        TxtWasPcs.TabIndex = 434
        TxtWasPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtWasFix
        '
        TxtWasFix.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtWasFix.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtWasFix.Location = New System.Drawing.Point(245, 236)
        TxtWasFix.Name = "TxtWasFix"
        TxtWasFix.Size = New System.Drawing.Size(93, 20)
        TxtWasFix.TabIndex = 433
        TxtWasFix.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtWasPer
        '
        TxtWasPer.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtWasPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtWasPer.Location = New System.Drawing.Point(245, 236)
        TxtWasPer.Name = "TxtWasPer"
        TxtWasPer.Size = New System.Drawing.Size(93, 20)
        TxtWasPer.TabIndex = 432
        TxtWasPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtWasgm
        '
        TxtWasgm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtWasgm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtWasgm.Location = New System.Drawing.Point(245, 236)
        TxtWasgm.Name = "TxtWasgm"
        TxtWasgm.Size = New System.Drawing.Size(93, 20)
        TxtWasgm.TabIndex = 431
        TxtWasgm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtHMpcs
        '
        TxtHMpcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtHMpcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtHMpcs.Location = New System.Drawing.Point(245, 286)
        TxtHMpcs.Name = "TxtHMpcs"
        TxtHMpcs.Size = New System.Drawing.Size(93, 20)
        TxtHMpcs.TabIndex = 442
        TxtHMpcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtHMfix
        '
        TxtHMfix.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtHMfix.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtHMfix.Location = New System.Drawing.Point(245, 286)
        TxtHMfix.Name = "TxtHMfix"
        TxtHMfix.Size = New System.Drawing.Size(93, 20)
        TxtHMfix.TabIndex = 441
        TxtHMfix.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtHMper
        '
        TxtHMper.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtHMper.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtHMper.Location = New System.Drawing.Point(245, 286)
        TxtHMper.Name = "TxtHMper"
        TxtHMper.Size = New System.Drawing.Size(93, 20)
        TxtHMper.TabIndex = 440
        TxtHMper.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtHMgm
        '
        TxtHMgm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtHMgm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtHMgm.Location = New System.Drawing.Point(245, 286)
        TxtHMgm.Name = "TxtHMgm"
        TxtHMgm.Size = New System.Drawing.Size(93, 20)
        TxtHMgm.TabIndex = 439
        TxtHMgm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMCpcs
        '
        TxtMCpcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtMCpcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtMCpcs.Location = New System.Drawing.Point(245, 261)
        TxtMCpcs.Name = "TxtMCpcs"
        TxtMCpcs.Size = New System.Drawing.Size(93, 20)
        TxtMCpcs.TabIndex = 438
        TxtMCpcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMCfix
        '
        TxtMCfix.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtMCfix.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtMCfix.Location = New System.Drawing.Point(245, 261)
        TxtMCfix.Name = "TxtMCfix"
        TxtMCfix.Size = New System.Drawing.Size(93, 20)
        TxtMCfix.TabIndex = 437
        TxtMCfix.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMCper
        '
        TxtMCper.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtMCper.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtMCper.Location = New System.Drawing.Point(245, 261)
        TxtMCper.Name = "TxtMCper"
        TxtMCper.Size = New System.Drawing.Size(93, 20)
        TxtMCper.TabIndex = 436
        TxtMCper.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtMCgm
        '
        TxtMCgm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtMCgm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtMCgm.Location = New System.Drawing.Point(245, 261)
        TxtMCgm.Name = "TxtMCgm"
        TxtMCgm.Size = New System.Drawing.Size(93, 20)
        TxtMCgm.TabIndex = 435
        TxtMCgm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label35
        '
        Label35.AutoSize = True
        Label35.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label35.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Label35.Location = New System.Drawing.Point(126, 388)
        Label35.Name = "Label35"
        Label35.Size = New System.Drawing.Size(61, 19)
        Label35.TabIndex = 458
        Label35.Text = "WasPcs"
        '
        'Label36
        '
        Label36.AutoSize = True
        Label36.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label36.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Label36.Location = New System.Drawing.Point(133, 407)
        Label36.Name = "Label36"
        Label36.Size = New System.Drawing.Size(75, 19)
        Label36.TabIndex = 457
        Label36.Text = "WasFixed"
        '
        'Label37
        '
        Label37.AutoSize = True
        Label37.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label37.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Label37.Location = New System.Drawing.Point(134, 391)
        Label37.Name = "Label37"
        Label37.Size = New System.Drawing.Size(81, 19)
        Label37.TabIndex = 456
        Label37.Text = "WasPer %"
        '
        'Label38
        '
        Label38.AutoSize = True
        Label38.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label38.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Label38.Location = New System.Drawing.Point(139, 369)
        Label38.Name = "Label38"
        Label38.Size = New System.Drawing.Size(63, 19)
        Label38.TabIndex = 454
        Label38.Text = "Mc_Pcs"
        '
        'Label39
        '
        Label39.AutoSize = True
        Label39.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label39.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Label39.Location = New System.Drawing.Point(139, 372)
        Label39.Name = "Label39"
        Label39.Size = New System.Drawing.Size(77, 19)
        Label39.TabIndex = 453
        Label39.Text = "Mc_Fixed"
        '
        'Label40
        '
        Label40.AutoSize = True
        Label40.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label40.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Label40.Location = New System.Drawing.Point(105, 372)
        Label40.Name = "Label40"
        Label40.Size = New System.Drawing.Size(83, 19)
        Label40.TabIndex = 452
        Label40.Text = "Mc_Per %"
        '
        'Label41
        '
        Label41.AutoSize = True
        Label41.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label41.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Label41.Location = New System.Drawing.Point(194, 372)
        Label41.Name = "Label41"
        Label41.Size = New System.Drawing.Size(64, 19)
        Label41.TabIndex = 450
        Label41.Text = "Hm_Pcs"
        '
        'Label42
        '
        Label42.AutoSize = True
        Label42.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label42.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Label42.Location = New System.Drawing.Point(93, 372)
        Label42.Name = "Label42"
        Label42.Size = New System.Drawing.Size(74, 19)
        Label42.TabIndex = 449
        Label42.Text = "HMFixed"
        '
        'Label43
        '
        Label43.AutoSize = True
        Label43.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label43.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Label43.Location = New System.Drawing.Point(122, 372)
        Label43.Name = "Label43"
        Label43.Size = New System.Drawing.Size(80, 19)
        Label43.TabIndex = 448
        Label43.Text = "HMPer %"
        '
        'Label45
        '
        Label45.AutoSize = True
        Label45.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label45.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Label45.Location = New System.Drawing.Point(82, 369)
        Label45.Name = "Label45"
        Label45.Size = New System.Drawing.Size(84, 19)
        Label45.TabIndex = 455
        Label45.Text = "Was_Gram"
        '
        'Label46
        '
        Label46.AutoSize = True
        Label46.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label46.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Label46.Location = New System.Drawing.Point(45, 372)
        Label46.Name = "Label46"
        Label46.Size = New System.Drawing.Size(82, 19)
        Label46.TabIndex = 451
        Label46.Text = "MC_Gram"
        '
        'Label47
        '
        Label47.AutoSize = True
        Label47.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label47.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Label47.Location = New System.Drawing.Point(50, 372)
        Label47.Name = "Label47"
        Label47.Size = New System.Drawing.Size(83, 19)
        Label47.TabIndex = 447
        Label47.Text = "HM_Gram"
        '
        'Label130
        '
        Label130.AutoSize = True
        Label130.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label130.ForeColor = System.Drawing.Color.Blue
        Label130.Location = New System.Drawing.Point(2, 88)
        Label130.Name = "Label130"
        Label130.Size = New System.Drawing.Size(31, 15)
        Label130.TabIndex = 430
        Label130.Text = "Size"
        '
        'CboSize
        '
        CboSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboSize.FormattingEnabled = True
        CboSize.Location = New System.Drawing.Point(68, 85)
        CboSize.Name = "CboSize"
        CboSize.Size = New System.Drawing.Size(270, 23)
        CboSize.TabIndex = 407
        '
        'CboTagType
        '
        CboTagType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboTagType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboTagType.FormattingEnabled = True
        CboTagType.Location = New System.Drawing.Point(68, 112)
        CboTagType.Name = "CboTagType"
        CboTagType.Size = New System.Drawing.Size(269, 23)
        CboTagType.TabIndex = 408
        '
        'TxtOrdRepNo
        '
        TxtOrdRepNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtOrdRepNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtOrdRepNo.Location = New System.Drawing.Point(633, 187)
        TxtOrdRepNo.Name = "TxtOrdRepNo"
        TxtOrdRepNo.Size = New System.Drawing.Size(144, 20)
        TxtOrdRepNo.TabIndex = 414
        TxtOrdRepNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtRateId
        '
        TxtRateId.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtRateId.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtRateId.Location = New System.Drawing.Point(437, 187)
        TxtRateId.Name = "TxtRateId"
        TxtRateId.Size = New System.Drawing.Size(144, 20)
        TxtRateId.TabIndex = 409
        TxtRateId.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox61
        '
        TextBox61.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TextBox61.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TextBox61.Location = New System.Drawing.Point(245, 187)
        TextBox61.Name = "TextBox61"
        TextBox61.Size = New System.Drawing.Size(93, 20)
        TextBox61.TabIndex = 406
        TextBox61.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox62
        '
        TextBox62.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TextBox62.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TextBox62.Location = New System.Drawing.Point(68, 139)
        TextBox62.Name = "TextBox62"
        TextBox62.Size = New System.Drawing.Size(93, 20)
        TextBox62.TabIndex = 400
        TextBox62.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox63
        '
        TextBox63.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TextBox63.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TextBox63.Location = New System.Drawing.Point(68, 163)
        TextBox63.Name = "TextBox63"
        TextBox63.Size = New System.Drawing.Size(93, 20)
        TextBox63.TabIndex = 402
        TextBox63.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox64
        '
        TextBox64.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TextBox64.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TextBox64.Location = New System.Drawing.Point(245, 163)
        TextBox64.Name = "TextBox64"
        TextBox64.Size = New System.Drawing.Size(93, 20)
        TextBox64.TabIndex = 403
        TextBox64.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox65
        '
        TextBox65.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TextBox65.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TextBox65.Location = New System.Drawing.Point(245, 139)
        TextBox65.Name = "TextBox65"
        TextBox65.Size = New System.Drawing.Size(93, 20)
        TextBox65.TabIndex = 401
        TextBox65.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboSubProName
        '
        CboSubProName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboSubProName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboSubProName.FormattingEnabled = True
        CboSubProName.Location = New System.Drawing.Point(68, 58)
        CboSubProName.Name = "CboSubProName"
        CboSubProName.Size = New System.Drawing.Size(269, 23)
        CboSubProName.TabIndex = 405
        '
        'CboProName
        '
        CboProName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboProName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboProName.FormattingEnabled = True
        CboProName.Location = New System.Drawing.Point(68, 31)
        CboProName.Name = "CboProName"
        CboProName.Size = New System.Drawing.Size(270, 23)
        CboProName.TabIndex = 404
        '
        'Label48
        '
        Label48.AutoSize = True
        Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label48.ForeColor = System.Drawing.Color.Blue
        Label48.Location = New System.Drawing.Point(0, 34)
        Label48.Name = "Label48"
        Label48.Size = New System.Drawing.Size(49, 15)
        Label48.TabIndex = 415
        Label48.Text = "Product"
        '
        'TextBox66
        '
        TextBox66.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TextBox66.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TextBox66.Location = New System.Drawing.Point(68, 7)
        TextBox66.Name = "TextBox66"
        TextBox66.Size = New System.Drawing.Size(93, 20)
        TextBox66.TabIndex = 399
        TextBox66.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label49
        '
        Label49.AutoSize = True
        Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label49.ForeColor = System.Drawing.Color.Blue
        Label49.Location = New System.Drawing.Point(172, 187)
        Label49.Name = "Label49"
        Label49.Size = New System.Drawing.Size(33, 15)
        Label49.TabIndex = 422
        Label49.Text = "Rate"
        '
        'Label50
        '
        Label50.AutoSize = True
        Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label50.ForeColor = System.Drawing.Color.Blue
        Label50.Location = New System.Drawing.Point(3, 139)
        Label50.Name = "Label50"
        Label50.Size = New System.Drawing.Size(44, 15)
        Label50.TabIndex = 421
        Label50.Text = "Pieces"
        '
        'Label51
        '
        Label51.AutoSize = True
        Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label51.ForeColor = System.Drawing.Color.Blue
        Label51.Location = New System.Drawing.Point(172, 139)
        Label51.Name = "Label51"
        Label51.Size = New System.Drawing.Size(64, 15)
        Label51.TabIndex = 418
        Label51.Text = "GrsWeight"
        '
        'Label52
        '
        Label52.AutoSize = True
        Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label52.ForeColor = System.Drawing.Color.Blue
        Label52.Location = New System.Drawing.Point(0, 9)
        Label52.Name = "Label52"
        Label52.Size = New System.Drawing.Size(42, 15)
        Label52.TabIndex = 416
        Label52.Text = "Tagno"
        '
        'TxtSilverBullion
        '
        TxtSilverBullion.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtSilverBullion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtSilverBullion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtSilverBullion.Location = New System.Drawing.Point(476, 34)
        TxtSilverBullion.Name = "TxtSilverBullion"
        TxtSilverBullion.Size = New System.Drawing.Size(93, 20)
        TxtSilverBullion.TabIndex = 392
        TxtSilverBullion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtGoldBullion
        '
        TxtGoldBullion.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtGoldBullion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtGoldBullion.Location = New System.Drawing.Point(687, 8)
        TxtGoldBullion.Name = "TxtGoldBullion"
        TxtGoldBullion.Size = New System.Drawing.Size(93, 20)
        TxtGoldBullion.TabIndex = 391
        TxtGoldBullion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label53
        '
        Label53.AutoSize = True
        Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label53.ForeColor = System.Drawing.Color.Blue
        Label53.Location = New System.Drawing.Point(639, 9)
        Label53.Name = "Label53"
        Label53.Size = New System.Drawing.Size(54, 15)
        Label53.TabIndex = 396
        Label53.Text = "GBullion"
        '
        'Label54
        '
        Label54.AutoSize = True
        Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label54.ForeColor = System.Drawing.Color.Black
        Label54.Location = New System.Drawing.Point(409, 36)
        Label54.Name = "Label54"
        Label54.Size = New System.Drawing.Size(61, 15)
        Label54.TabIndex = 397
        Label54.Text = "SBullion"
        '
        'Label55
        '
        Label55.AutoSize = True
        Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label55.ForeColor = System.Drawing.Color.Blue
        Label55.Location = New System.Drawing.Point(344, 9)
        Label55.Name = "Label55"
        Label55.Size = New System.Drawing.Size(49, 15)
        Label55.TabIndex = 394
        Label55.Text = "G_Rate"
        '
        'txtEstNo
        '
        txtEstNo.BackColor = System.Drawing.Color.WhiteSmoke
        txtEstNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        txtEstNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtEstNo.Location = New System.Drawing.Point(661, 393)
        txtEstNo.Name = "txtEstNo"
        txtEstNo.Size = New System.Drawing.Size(93, 20)
        txtEstNo.TabIndex = 484
        txtEstNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtDiaTax
        '
        TxtDiaTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtDiaTax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtDiaTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtDiaTax.Location = New System.Drawing.Point(673, 402)
        TxtDiaTax.Name = "TxtDiaTax"
        TxtDiaTax.Size = New System.Drawing.Size(75, 20)
        TxtDiaTax.TabIndex = 485
        TxtDiaTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtStnTax
        '
        TxtStnTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtStnTax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtStnTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtStnTax.Location = New System.Drawing.Point(673, 402)
        TxtStnTax.Name = "TxtStnTax"
        TxtStnTax.Size = New System.Drawing.Size(75, 20)
        TxtStnTax.TabIndex = 486
        TxtStnTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label151
        '
        Label151.AutoSize = True
        Label151.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label151.ForeColor = System.Drawing.Color.Black
        Label151.Location = New System.Drawing.Point(562, 211)
        Label151.Name = "Label151"
        Label151.Size = New System.Drawing.Size(45, 15)
        Label151.TabIndex = 556
        Label151.Text = "EstNo"
        '
        'Label56
        '
        Label56.AutoSize = True
        Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label56.ForeColor = System.Drawing.Color.Blue
        Label56.Location = New System.Drawing.Point(635, 337)
        Label56.Name = "Label56"
        Label56.Size = New System.Drawing.Size(34, 15)
        Label56.TabIndex = 478
        Label56.Text = "Total"
        '
        'Label57
        '
        Label57.AutoSize = True
        Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label57.ForeColor = System.Drawing.Color.Blue
        Label57.Location = New System.Drawing.Point(344, 239)
        Label57.Name = "Label57"
        Label57.Size = New System.Drawing.Size(48, 15)
        Label57.TabIndex = 479
        Label57.Text = "SubPro"
        '
        'Label58
        '
        Label58.AutoSize = True
        Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label58.ForeColor = System.Drawing.Color.Blue
        Label58.Location = New System.Drawing.Point(521, 313)
        Label58.Name = "Label58"
        Label58.Size = New System.Drawing.Size(21, 15)
        Label58.TabIndex = 476
        Label58.Text = "Wt"
        '
        'Label59
        '
        Label59.AutoSize = True
        Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label59.ForeColor = System.Drawing.Color.Blue
        Label59.Location = New System.Drawing.Point(1, 335)
        Label59.Name = "Label59"
        Label59.Size = New System.Drawing.Size(34, 15)
        Label59.TabIndex = 461
        Label59.Text = "Total"
        '
        'Label60
        '
        Label60.AutoSize = True
        Label60.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label60.ForeColor = System.Drawing.Color.Blue
        Label60.Location = New System.Drawing.Point(0, 163)
        Label60.Name = "Label60"
        Label60.Size = New System.Drawing.Size(47, 15)
        Label60.TabIndex = 420
        Label60.Text = "LessWt"
        '
        'Label61
        '
        Label61.AutoSize = True
        Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label61.ForeColor = System.Drawing.Color.Blue
        Label61.Location = New System.Drawing.Point(0, 62)
        Label61.Name = "Label61"
        Label61.Size = New System.Drawing.Size(48, 15)
        Label61.TabIndex = 417
        Label61.Text = "SubPro"
        '
        'Label62
        '
        Label62.AutoSize = True
        Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label62.ForeColor = System.Drawing.Color.Blue
        Label62.Location = New System.Drawing.Point(489, 9)
        Label62.Name = "Label62"
        Label62.Size = New System.Drawing.Size(54, 15)
        Label62.TabIndex = 395
        Label62.Text = "Sil_Rate"
        '
        'Label131
        '
        Label131.AutoSize = True
        Label131.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label131.ForeColor = System.Drawing.Color.Blue
        Label131.Location = New System.Drawing.Point(0, 114)
        Label131.Name = "Label131"
        Label131.Size = New System.Drawing.Size(54, 15)
        Label131.TabIndex = 429
        Label131.Text = "TagType"
        '
        'Label63
        '
        Label63.AutoSize = True
        Label63.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label63.ForeColor = System.Drawing.Color.Blue
        Label63.Location = New System.Drawing.Point(344, 187)
        Label63.Name = "Label63"
        Label63.Size = New System.Drawing.Size(43, 15)
        Label63.TabIndex = 423
        Label63.Text = "RateId"
        '
        'Label64
        '
        Label64.AutoSize = True
        Label64.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label64.ForeColor = System.Drawing.Color.Blue
        Label64.Location = New System.Drawing.Point(578, 187)
        Label64.Name = "Label64"
        Label64.Size = New System.Drawing.Size(52, 15)
        Label64.TabIndex = 426
        Label64.Text = "OrReNo"
        '
        'CboWas
        '
        CboWas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboWas.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboWas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboWas.FormattingEnabled = True
        CboWas.Location = New System.Drawing.Point(68, 236)
        CboWas.Name = "CboWas"
        CboWas.Size = New System.Drawing.Size(93, 21)
        CboWas.TabIndex = 551
        '
        'CboHm
        '
        CboHm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboHm.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboHm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboHm.FormattingEnabled = True
        CboHm.Location = New System.Drawing.Point(68, 286)
        CboHm.Name = "CboHm"
        CboHm.Size = New System.Drawing.Size(93, 21)
        CboHm.TabIndex = 553
        '
        'Label148
        '
        Label148.AutoSize = True
        Label148.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label148.ForeColor = System.Drawing.Color.Blue
        Label148.Location = New System.Drawing.Point(0, 239)
        Label148.Name = "Label148"
        Label148.Size = New System.Drawing.Size(31, 15)
        Label148.TabIndex = 548
        Label148.Text = "Was"
        '
        'Label149
        '
        Label149.AutoSize = True
        Label149.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label149.ForeColor = System.Drawing.Color.Blue
        Label149.Location = New System.Drawing.Point(2, 287)
        Label149.Name = "Label149"
        Label149.Size = New System.Drawing.Size(27, 15)
        Label149.TabIndex = 550
        Label149.Text = "HM"
        '
        'Label65
        '
        Label65.AutoSize = True
        Label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label65.ForeColor = System.Drawing.Color.Blue
        Label65.Location = New System.Drawing.Point(344, 312)
        Label65.Name = "Label65"
        Label65.Size = New System.Drawing.Size(84, 15)
        Label65.TabIndex = 475
        Label65.Text = "St_Dia Pieces"
        '
        'Label167
        '
        Label167.AutoSize = True
        Label167.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label167.ForeColor = System.Drawing.Color.Blue
        Label167.Location = New System.Drawing.Point(520, 337)
        Label167.Name = "Label167"
        Label167.Size = New System.Drawing.Size(27, 15)
        Label167.TabIndex = 571
        Label167.Text = "Tax"
        '
        'TxtTagGrsWt
        '
        TxtTagGrsWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTagGrsWt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtTagGrsWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTagGrsWt.Location = New System.Drawing.Point(69, 8)
        TxtTagGrsWt.Name = "TxtTagGrsWt"
        TxtTagGrsWt.Size = New System.Drawing.Size(39, 20)
        TxtTagGrsWt.TabIndex = 574
        TxtTagGrsWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtTagGrsWt.Visible = False
        '
        'TxtTagPcs
        '
        TxtTagPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTagPcs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtTagPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTagPcs.Location = New System.Drawing.Point(80, 5)
        TxtTagPcs.Name = "TxtTagPcs"
        TxtTagPcs.Size = New System.Drawing.Size(28, 20)
        TxtTagPcs.TabIndex = 575
        TxtTagPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtTagPcs.Visible = False
        '
        'TxtTagDiaWt
        '
        TxtTagDiaWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTagDiaWt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtTagDiaWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTagDiaWt.Location = New System.Drawing.Point(85, 5)
        TxtTagDiaWt.Name = "TxtTagDiaWt"
        TxtTagDiaWt.Size = New System.Drawing.Size(31, 20)
        TxtTagDiaWt.TabIndex = 576
        TxtTagDiaWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtTagDiaWt.Visible = False
        '
        'TxtTagStWt
        '
        TxtTagStWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtTagStWt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtTagStWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtTagStWt.Location = New System.Drawing.Point(75, 5)
        TxtTagStWt.Name = "TxtTagStWt"
    End Sub
End Class
