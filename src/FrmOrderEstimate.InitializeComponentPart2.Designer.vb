Partial Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOrderEstimate))
        Me.Label30.Text = "St_Pcode"
        '
        'CboPCW
        '
        Me.CboPCW.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPCW.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboPCW.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboPCW.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPCW.FormattingEnabled = True
        Me.CboPCW.Location = New System.Drawing.Point(542, 220)
        Me.CboPCW.Name = "CboPCW"
        Me.CboPCW.Size = New System.Drawing.Size(195, 23)
        Me.CboPCW.TabIndex = 466
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(449, 223)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(58, 15)
        Me.Label29.TabIndex = 474
        Me.Label29.Text = "Pcs/Ct/Wt"
        '
        'TxtStPcs
        '
        Me.TxtStPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStPcs.Location = New System.Drawing.Point(542, 247)
        Me.TxtStPcs.Name = "TxtStPcs"
        Me.TxtStPcs.Size = New System.Drawing.Size(84, 20)
        Me.TxtStPcs.TabIndex = 467
        Me.TxtStPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtStWt
        '
        Me.TxtStWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStWt.Location = New System.Drawing.Point(652, 247)
        Me.TxtStWt.Name = "TxtStWt"
        Me.TxtStWt.Size = New System.Drawing.Size(84, 20)
        Me.TxtStWt.TabIndex = 468
        Me.TxtStWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtStRate
        '
        Me.TxtStRate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStRate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStRate.Location = New System.Drawing.Point(778, 247)
        Me.TxtStRate.Name = "TxtStRate"
        Me.TxtStRate.Size = New System.Drawing.Size(104, 20)
        Me.TxtStRate.TabIndex = 469
        Me.TxtStRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(740, 249)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(33, 15)
        Me.Label32.TabIndex = 477
        Me.Label32.Text = "Rate"
        '
        'Label158
        '
        Me.Label158.AutoSize = True
        Me.Label158.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label158.ForeColor = System.Drawing.Color.Blue
        Me.Label158.Location = New System.Drawing.Point(449, 198)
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
        Me.CboStSize.Location = New System.Drawing.Point(542, 197)
        Me.CboStSize.Name = "CboStSize"
        Me.CboStSize.Size = New System.Drawing.Size(341, 21)
        Me.CboStSize.TabIndex = 559
        '
        'Label167
        '
        Me.Label167.AutoSize = True
        Me.Label167.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label167.ForeColor = System.Drawing.Color.Blue
        Me.Label167.Location = New System.Drawing.Point(625, 274)
        Me.Label167.Name = "Label167"
        Me.Label167.Size = New System.Drawing.Size(27, 15)
        Me.Label167.TabIndex = 571
        Me.Label167.Text = "Tax"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.Color.Blue
        Me.Label56.Location = New System.Drawing.Point(740, 274)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(34, 15)
        Me.Label56.TabIndex = 478
        Me.Label56.Text = "Total"
        '
        'TxtStAmt
        '
        Me.TxtStAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStAmt.Location = New System.Drawing.Point(778, 272)
        Me.TxtStAmt.Name = "TxtStAmt"
        Me.TxtStAmt.Size = New System.Drawing.Size(104, 20)
        Me.TxtStAmt.TabIndex = 470
        Me.TxtStAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanelFind
        '
        Me.PanelFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelFind.Controls.Add(Me.CboFind)
        Me.PanelFind.Location = New System.Drawing.Point(134, 33)
        Me.PanelFind.Name = "PanelFind"
        Me.PanelFind.Size = New System.Drawing.Size(110, 71)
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
        'CboTaxType
        '
        Me.CboTaxType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTaxType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboTaxType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboTaxType.Font = New System.Drawing.Font("Times New Roman", 10.0!, System.Drawing.FontStyle.Bold)
        Me.CboTaxType.FormattingEnabled = True
        Me.CboTaxType.Location = New System.Drawing.Point(989, 490)
        Me.CboTaxType.Name = "CboTaxType"
        Me.CboTaxType.Size = New System.Drawing.Size(116, 23)
        Me.CboTaxType.TabIndex = 724
        '
        'FrameBank
        '
        Me.FrameBank.Controls.Add(Me.CboChequeBank)
        Me.FrameBank.Controls.Add(Me.Label217)
        Me.FrameBank.Controls.Add(Me.TxtPrintFormat)
        Me.FrameBank.Controls.Add(Me.LstSales)
        Me.FrameBank.Controls.Add(Me.LstPurStone)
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
        Me.FrameBank.Location = New System.Drawing.Point(428, 173)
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
        Me.CboChequeBank.TabIndex = 717
        '
        'Label217
        '
        Me.Label217.AutoSize = True
        Me.Label217.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label217.ForeColor = System.Drawing.Color.Blue
        Me.Label217.Location = New System.Drawing.Point(2, 15)
        Me.Label217.Name = "Label217"
        Me.Label217.Size = New System.Drawing.Size(72, 13)
        Me.Label217.TabIndex = 718
        Me.Label217.Text = "Cheque Bank"
        '
        'TxtPrintFormat
        '
        Me.TxtPrintFormat.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPrintFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPrintFormat.Location = New System.Drawing.Point(145, 90)
        Me.TxtPrintFormat.Name = "TxtPrintFormat"
        Me.TxtPrintFormat.Size = New System.Drawing.Size(107, 26)
        Me.TxtPrintFormat.TabIndex = 716
        Me.TxtPrintFormat.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtPrintFormat.Visible = False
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
        Me.LstPurStone.Location = New System.Drawing.Point(196, 101)
        Me.LstPurStone.MultiSelect = False
        Me.LstPurStone.Name = "LstPurStone"
        Me.LstPurStone.Size = New System.Drawing.Size(20, 20)
        Me.LstPurStone.TabIndex = 690
        Me.LstPurStone.UseCompatibleStateImageBehavior = False
        Me.LstPurStone.View = System.Windows.Forms.View.Details
        Me.LstPurStone.Visible = False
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
        Me.LstCollection.Location = New System.Drawing.Point(150, 51)
        Me.LstCollection.MultiSelect = False
        Me.LstCollection.Name = "LstCollection"
        Me.LstCollection.Size = New System.Drawing.Size(96, 105)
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
        Me.DtpChqDate.Size = New System.Drawing.Size(101, 21)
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
        Me.Label111.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label111.ForeColor = System.Drawing.Color.Blue
        Me.Label111.Location = New System.Drawing.Point(5, 73)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(40, 13)
        Me.Label111.TabIndex = 57
        Me.Label111.Text = "ChqNo"
        '
        'TxtChqNo
        '
        Me.TxtChqNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChqNo.Location = New System.Drawing.Point(71, 69)
        Me.TxtChqNo.Name = "TxtChqNo"
        Me.TxtChqNo.Size = New System.Drawing.Size(103, 20)
        Me.TxtChqNo.TabIndex = 54
        Me.TxtChqNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtChqAmt
        '
        Me.TxtChqAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChqAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChqAmt.Location = New System.Drawing.Point(292, 69)
        Me.TxtChqAmt.Name = "TxtChqAmt"
        Me.TxtChqAmt.Size = New System.Drawing.Size(101, 20)
        Me.TxtChqAmt.TabIndex = 51
        Me.TxtChqAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboBank
        '
        Me.CboBank.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBank.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBank.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBank.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBank.FormattingEnabled = True
        Me.CboBank.Location = New System.Drawing.Point(71, 40)
        Me.CboBank.Name = "CboBank"
        Me.CboBank.Size = New System.Drawing.Size(218, 21)
        Me.CboBank.TabIndex = 49
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label112.ForeColor = System.Drawing.Color.Blue
        Me.Label112.Location = New System.Drawing.Point(5, 44)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(63, 13)
        Me.Label112.TabIndex = 56
        Me.Label112.Text = "Bank Name"
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label113.ForeColor = System.Drawing.Color.Blue
        Me.Label113.Location = New System.Drawing.Point(113, 185)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(46, 13)
        Me.Label113.TabIndex = 66
        Me.Label113.Text = "Charges"
        '
        'TxtBankCharge
        '
        Me.TxtBankCharge.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBankCharge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBankCharge.Location = New System.Drawing.Point(198, 69)
        Me.TxtBankCharge.Name = "TxtBankCharge"
        Me.TxtBankCharge.Size = New System.Drawing.Size(56, 20)
        Me.TxtBankCharge.TabIndex = 528
        Me.TxtBankCharge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label114.ForeColor = System.Drawing.Color.Blue
        Me.Label114.Location = New System.Drawing.Point(166, 48)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(36, 13)
        Me.Label114.TabIndex = 529
        Me.Label114.Text = "Comm"
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label115.ForeColor = System.Drawing.Color.Blue
        Me.Label115.Location = New System.Drawing.Point(252, 73)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(43, 13)
        Me.Label115.TabIndex = 55
        Me.Label115.Text = "Amount"
        '
        'MsfOrder
        '
        Me.MsfOrder.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfOrder.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfOrder.ForeColor = System.Drawing.Color.Black
        Me.MsfOrder.Location = New System.Drawing.Point(3, 94)
        Me.MsfOrder.Name = "MsfOrder"
        Me.MsfOrder.Rows.DefaultSize = 19
        Me.MsfOrder.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfOrder.Size = New System.Drawing.Size(91, 90)
        Me.MsfOrder.StyleInfo = resources.GetString("MsfOrder.StyleInfo")
        Me.MsfOrder.TabIndex = 708
        Me.MsfOrder.Visible = False
        '
        'TxtGSTNo
        '
        Me.TxtGSTNo.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtGSTNo.Location = New System.Drawing.Point(668, 488)
        Me.TxtGSTNo.Name = "TxtGSTNo"
        Me.TxtGSTNo.Size = New System.Drawing.Size(107, 26)
        Me.TxtGSTNo.TabIndex = 707
        '
        'TxtAadharNo
        '
        Me.TxtAadharNo.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtAadharNo.Location = New System.Drawing.Point(668, 461)
        Me.TxtAadharNo.Name = "TxtAadharNo"
        Me.TxtAadharNo.Size = New System.Drawing.Size(107, 26)
        Me.TxtAadharNo.TabIndex = 706
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.CboCashCounter)
        Me.GroupBox2.Controls.Add(Me.CboOnlineType)
        Me.GroupBox2.Controls.Add(Me.TextBox2)
        Me.GroupBox2.Controls.Add(Me.TxtAmount)
        Me.GroupBox2.Controls.Add(Me.PhotoPictureLogo)
        Me.GroupBox2.Controls.Add(Me.TextBox3)
        Me.GroupBox2.Controls.Add(Me.Label92)
        Me.GroupBox2.Controls.Add(Me.TextBox4)
        Me.GroupBox2.Controls.Add(Me.Label93)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.TextBox17)
        Me.GroupBox2.Controls.Add(Me.TextBox18)
        Me.GroupBox2.Controls.Add(Me.TextBox19)
        Me.GroupBox2.Controls.Add(Me.TextBox21)
        Me.GroupBox2.Controls.Add(Me.Label116)
        Me.GroupBox2.Controls.Add(Me.Label117)
        Me.GroupBox2.Controls.Add(Me.Label118)
        Me.GroupBox2.Controls.Add(Me.Label119)
        Me.GroupBox2.Controls.Add(Me.Label120)
        Me.GroupBox2.Controls.Add(Me.TextBox22)
        Me.GroupBox2.Controls.Add(Me.TextBox28)
        Me.GroupBox2.Controls.Add(Me.TxtKeyPress)
        Me.GroupBox2.Controls.Add(Me.Label121)
        Me.GroupBox2.Controls.Add(Me.Label122)
        Me.GroupBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(8, Byte), Integer))
        Me.GroupBox2.Location = New System.Drawing.Point(580, 261)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(75, 34)
        Me.GroupBox2.TabIndex = 705
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox4.Controls.Add(Me.TextBox29)
        Me.GroupBox4.Controls.Add(Me.TextBox30)
        Me.GroupBox4.Controls.Add(Me.Label123)
        Me.GroupBox4.Controls.Add(Me.TextBox31)
        Me.GroupBox4.Controls.Add(Me.Label124)
        Me.GroupBox4.Controls.Add(Me.ListView2)
        Me.GroupBox4.Controls.Add(Me.Label125)
        Me.GroupBox4.Controls.Add(Me.TextBox32)
        Me.GroupBox4.Controls.Add(Me.TextBox34)
        Me.GroupBox4.Controls.Add(Me.ComboBox4)
        Me.GroupBox4.Controls.Add(Me.Label126)
        Me.GroupBox4.Controls.Add(Me.Label127)
        Me.GroupBox4.Controls.Add(Me.TextBox36)
        Me.GroupBox4.Controls.Add(Me.Label128)
        Me.GroupBox4.Controls.Add(Me.Label129)
        Me.GroupBox4.Location = New System.Drawing.Point(-161, -86)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(397, 206)
        Me.GroupBox4.TabIndex = 693
        Me.GroupBox4.TabStop = False
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CustomFormat = "dd/MMM/yyyy"
        Me.DateTimePicker1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(292, 13)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(101, 21)
        Me.DateTimePicker1.TabIndex = 530
        '
        'TextBox29
        '
        Me.TextBox29.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox29.Location = New System.Drawing.Point(154, 183)
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(99, 20)
        Me.TextBox29.TabIndex = 65
        Me.TextBox29.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox30
        '
        Me.TextBox30.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox30.Location = New System.Drawing.Point(64, 183)
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(50, 20)
        Me.TextBox30.TabIndex = 63
        Me.TextBox30.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label123.ForeColor = System.Drawing.Color.Blue
        Me.Label123.Location = New System.Drawing.Point(5, 186)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(53, 13)
        Me.Label123.TabIndex = 64
        Me.Label123.Text = "Total Nos"
        '
        'TextBox31
        '
        Me.TextBox31.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox31.Location = New System.Drawing.Point(292, 183)
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(101, 20)
        Me.TextBox31.TabIndex = 61
        Me.TextBox31.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label124.ForeColor = System.Drawing.Color.Blue
        Me.Label124.Location = New System.Drawing.Point(252, 186)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(43, 13)
        Me.Label124.TabIndex = 62
        Me.Label124.Text = "Amount"
        '
        'ListView2
        '
        Me.ListView2.AllowColumnReorder = True
        Me.ListView2.AllowDrop = True
        Me.ListView2.AutoArrange = False
        Me.ListView2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ListView2.BackgroundImageTiled = True
        Me.ListView2.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView2.ForeColor = System.Drawing.Color.Black
        Me.ListView2.FullRowSelect = True
        Me.ListView2.GridLines = True
        Me.ListView2.LabelEdit = True
        Me.ListView2.Location = New System.Drawing.Point(5, 71)
        Me.ListView2.MultiSelect = False
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(388, 109)
        Me.ListView2.TabIndex = 58
        Me.ListView2.UseCompatibleStateImageBehavior = False
        Me.ListView2.View = System.Windows.Forms.View.Details
        '
        'Label125
        '
        Me.Label125.AutoSize = True
        Me.Label125.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label125.ForeColor = System.Drawing.Color.Blue
        Me.Label125.Location = New System.Drawing.Point(5, 48)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(40, 13)
        Me.Label125.TabIndex = 57
        Me.Label125.Text = "ChqNo"
        '
        'TextBox32
        '
        Me.TextBox32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox32.Location = New System.Drawing.Point(64, 45)
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New System.Drawing.Size(103, 20)
        Me.TextBox32.TabIndex = 54
        Me.TextBox32.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox34
        '
        Me.TextBox34.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox34.Location = New System.Drawing.Point(292, 45)
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Size = New System.Drawing.Size(101, 20)
        Me.TextBox34.TabIndex = 51
        Me.TextBox34.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ComboBox4
        '
        Me.ComboBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Location = New System.Drawing.Point(64, 13)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(228, 21)
        Me.ComboBox4.TabIndex = 49
        '
        'Label126
        '
        Me.Label126.AutoSize = True
        Me.Label126.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label126.ForeColor = System.Drawing.Color.Blue
        Me.Label126.Location = New System.Drawing.Point(5, 17)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(63, 13)
        Me.Label126.TabIndex = 56
        Me.Label126.Text = "Bank Name"
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label127.ForeColor = System.Drawing.Color.Blue
        Me.Label127.Location = New System.Drawing.Point(113, 185)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(46, 13)
        Me.Label127.TabIndex = 66
        Me.Label127.Text = "Charges"
        '
        'TextBox36
        '
        Me.TextBox36.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox36.Location = New System.Drawing.Point(198, 45)
        Me.TextBox36.Name = "TextBox36"
        Me.TextBox36.Size = New System.Drawing.Size(56, 20)
        Me.TextBox36.TabIndex = 528
        Me.TextBox36.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label128
        '
        Me.Label128.AutoSize = True
        Me.Label128.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label128.ForeColor = System.Drawing.Color.Blue
        Me.Label128.Location = New System.Drawing.Point(166, 48)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(36, 13)
        Me.Label128.TabIndex = 529
        Me.Label128.Text = "Comm"
        '
        'Label129
        '
        Me.Label129.AutoSize = True
        Me.Label129.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label129.ForeColor = System.Drawing.Color.Blue
        Me.Label129.Location = New System.Drawing.Point(252, 48)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(43, 13)
        Me.Label129.TabIndex = 55
        Me.Label129.Text = "Amount"
        '
        'CboCashCounter
        '
        Me.CboCashCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashCounter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashCounter.FormattingEnabled = True
        Me.CboCashCounter.Location = New System.Drawing.Point(-75, 7)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(225, 21)
        Me.CboCashCounter.TabIndex = 692
        Me.CboCashCounter.Visible = False
        '
        'CboOnlineType
        '
        Me.CboOnlineType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboOnlineType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboOnlineType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboOnlineType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboOnlineType.FormattingEnabled = True
        Me.CboOnlineType.Location = New System.Drawing.Point(-97, 20)
        Me.CboOnlineType.Name = "CboOnlineType"
        Me.CboOnlineType.Size = New System.Drawing.Size(259, 23)
        Me.CboOnlineType.TabIndex = 588
        Me.CboOnlineType.Visible = False
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox2.Enabled = False
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(142, 288)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(113, 26)
        Me.TextBox2.TabIndex = 523
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtAmount
        '
        Me.TxtAmount.BackColor = System.Drawing.Color.White
        Me.TxtAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount.Location = New System.Drawing.Point(370, 303)
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.Size = New System.Drawing.Size(107, 20)
        Me.TxtAmount.TabIndex = 521
        Me.TxtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtAmount.Visible = False
        '
        'PhotoPictureLogo
        '
        Me.PhotoPictureLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPictureLogo.Image = CType(resources.GetObject("PhotoPictureLogo.Image"), System.Drawing.Image)
        Me.PhotoPictureLogo.Location = New System.Drawing.Point(357, 248)
        Me.PhotoPictureLogo.Name = "PhotoPictureLogo"
        Me.PhotoPictureLogo.Size = New System.Drawing.Size(132, 131)
        Me.PhotoPictureLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPictureLogo.TabIndex = 520
        Me.PhotoPictureLogo.TabStop = False
        Me.PhotoPictureLogo.Visible = False
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(142, 12)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(233, 26)
        Me.TextBox3.TabIndex = 518
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label92.ForeColor = System.Drawing.Color.Blue
        Me.Label92.Location = New System.Drawing.Point(1, 14)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(143, 20)
        Me.Label92.TabIndex = 517
        Me.Label92.Text = "[    ]            Advance"
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.Location = New System.Drawing.Point(142, 242)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(233, 26)
        Me.TextBox4.TabIndex = 64
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label93.ForeColor = System.Drawing.Color.Blue
        Me.Label93.Location = New System.Drawing.Point(1, 244)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(144, 20)
        Me.Label93.TabIndex = 63
        Me.Label93.Text = "[F5]  ToBe Balance"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.DtpChildDob)
        Me.GroupBox3.Controls.Add(Me.DtpWeddingDate)
        Me.GroupBox3.Controls.Add(Me.Label103)
        Me.GroupBox3.Controls.Add(Me.CboReligion)
        Me.GroupBox3.Controls.Add(Me.Label104)
        Me.GroupBox3.Controls.Add(Me.Label105)
        Me.GroupBox3.Controls.Add(Me.ComboBox1)
        Me.GroupBox3.Controls.Add(Me.Label94)
        Me.GroupBox3.Controls.Add(Me.TextBox6)
        Me.GroupBox3.Controls.Add(Me.TextBox7)
        Me.GroupBox3.Controls.Add(Me.Label95)
        Me.GroupBox3.Controls.Add(Me.Label96)
        Me.GroupBox3.Controls.Add(Me.TextBox8)
        Me.GroupBox3.Controls.Add(Me.TextBox9)
        Me.GroupBox3.Controls.Add(Me.TextBox10)
        Me.GroupBox3.Controls.Add(Me.ComboBox2)
        Me.GroupBox3.Controls.Add(Me.ComboBox3)
        Me.GroupBox3.Controls.Add(Me.TextBox11)
        Me.GroupBox3.Controls.Add(Me.TextBox12)
        Me.GroupBox3.Controls.Add(Me.TextBox13)
        Me.GroupBox3.Controls.Add(Me.TextBox14)
        Me.GroupBox3.Controls.Add(Me.TextBox15)
        Me.GroupBox3.Controls.Add(Me.TextBox16)
        Me.GroupBox3.Controls.Add(Me.Label97)
        Me.GroupBox3.Controls.Add(Me.Label98)
        Me.GroupBox3.Controls.Add(Me.Label99)
        Me.GroupBox3.Controls.Add(Me.Label100)
        Me.GroupBox3.Controls.Add(Me.LblName)
        Me.GroupBox3.Controls.Add(Me.Label101)
        Me.GroupBox3.Controls.Add(Me.Label102)
        Me.GroupBox3.Controls.Add(Me.Label106)
        Me.GroupBox3.Controls.Add(Me.Label107)
        Me.GroupBox3.Controls.Add(Me.Label108)
        Me.GroupBox3.Location = New System.Drawing.Point(1, 420)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(539, 204)
        Me.GroupBox3.TabIndex = 58
        Me.GroupBox3.TabStop = False
        '
        'DtpChildDob
        '
        Me.DtpChildDob.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DtpChildDob.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpChildDob.Location = New System.Drawing.Point(338, 179)
        Me.DtpChildDob.Mask = "##-##-####"
        Me.DtpChildDob.Name = "DtpChildDob"
        Me.DtpChildDob.Size = New System.Drawing.Size(85, 22)
        Me.DtpChildDob.TabIndex = 538
        Me.DtpChildDob.ValidatingType = GetType(Date)
        '
        'DtpWeddingDate
        '
        Me.DtpWeddingDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DtpWeddingDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpWeddingDate.Location = New System.Drawing.Point(451, 179)
        Me.DtpWeddingDate.Mask = "##-##-####"
        Me.DtpWeddingDate.Name = "DtpWeddingDate"
        Me.DtpWeddingDate.Size = New System.Drawing.Size(85, 22)
        Me.DtpWeddingDate.TabIndex = 537
        Me.DtpWeddingDate.ValidatingType = GetType(Date)
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.BackColor = System.Drawing.Color.Transparent
        Me.Label103.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label103.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label103.ForeColor = System.Drawing.Color.Blue
        Me.Label103.Location = New System.Drawing.Point(177, 183)
        Me.Label103.Name = "Label103"
        Me.Label103.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label103.Size = New System.Drawing.Size(36, 15)
        Me.Label103.TabIndex = 536
        Me.Label103.Text = "Relig"
        '
        'CboReligion
        '
        Me.CboReligion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboReligion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboReligion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboReligion.FormattingEnabled = True
        Me.CboReligion.Location = New System.Drawing.Point(213, 180)
        Me.CboReligion.Name = "CboReligion"
        Me.CboReligion.Size = New System.Drawing.Size(78, 21)
        Me.CboReligion.TabIndex = 535
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.BackColor = System.Drawing.Color.Transparent
        Me.Label104.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label104.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label104.ForeColor = System.Drawing.Color.Blue
        Me.Label104.Location = New System.Drawing.Point(289, 183)
        Me.Label104.Name = "Label104"
        Me.Label104.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label104.Size = New System.Drawing.Size(58, 15)
        Me.Label104.TabIndex = 539
        Me.Label104.Text = "BirthDate"
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.BackColor = System.Drawing.Color.Transparent
        Me.Label105.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label105.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label105.ForeColor = System.Drawing.Color.Blue
        Me.Label105.Location = New System.Drawing.Point(421, 183)
        Me.Label105.Name = "Label105"
        Me.Label105.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label105.Size = New System.Drawing.Size(32, 15)
        Me.Label105.TabIndex = 540
        Me.Label105.Text = "Wed"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(0, 11)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(60, 21)
        Me.ComboBox1.TabIndex = 520
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.BackColor = System.Drawing.Color.Transparent
        Me.Label94.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label94.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label94.ForeColor = System.Drawing.Color.Blue
        Me.Label94.Location = New System.Drawing.Point(2, 183)
        Me.Label94.Name = "Label94"
        Me.Label94.RightToLeft = System.Windows.Forms.RightToLeft.No
    End Sub

End Class
