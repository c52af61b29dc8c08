Partial Class FrmJewelleryBranchIssueT
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmJewelleryBranchIssueT))
        '
        'FrameChit
        '
        Me.FrameChit.Controls.Add(Me.Label79)
        Me.FrameChit.Controls.Add(Me.Label88)
        Me.FrameChit.Controls.Add(Me.Label89)
        Me.FrameChit.Controls.Add(Me.Label90)
        Me.FrameChit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameChit.Location = New System.Drawing.Point(500, 176)
        Me.FrameChit.Name = "FrameChit"
        Me.FrameChit.Size = New System.Drawing.Size(235, 204)
        Me.FrameChit.TabIndex = 701
        Me.FrameChit.TabStop = False
        Me.FrameChit.Visible = False
        '
        'TxtSavNo
        '
        Me.TxtSavNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSavNo.Location = New System.Drawing.Point(130, 24)
        Me.TxtSavNo.Name = "TxtSavNo"
        Me.TxtSavNo.Size = New System.Drawing.Size(101, 20)
        Me.TxtSavNo.TabIndex = 61
        Me.TxtSavNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtChitTotNos
        '
        Me.TxtChitTotNos.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChitTotNos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChitTotNos.Location = New System.Drawing.Point(46, 181)
        Me.TxtChitTotNos.Name = "TxtChitTotNos"
        Me.TxtChitTotNos.Size = New System.Drawing.Size(48, 20)
        Me.TxtChitTotNos.TabIndex = 59
        Me.TxtChitTotNos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.ForeColor = System.Drawing.Color.Blue
        Me.Label78.Location = New System.Drawing.Point(-2, 184)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(53, 13)
        Me.Label78.TabIndex = 60
        Me.Label78.Text = "Total Nos"
        '
        'LstChit
        '
        Me.LstChit.AllowColumnReorder = True
        Me.LstChit.AllowDrop = True
        Me.LstChit.AutoArrange = False
        Me.LstChit.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstChit.BackgroundImageTiled = True
        Me.LstChit.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstChit.ForeColor = System.Drawing.Color.Black
        Me.LstChit.FullRowSelect = True
        Me.LstChit.GridLines = True
        Me.LstChit.LabelEdit = True
        Me.LstChit.Location = New System.Drawing.Point(3, 47)
        Me.LstChit.MultiSelect = False
        Me.LstChit.Name = "LstChit"
        Me.LstChit.Size = New System.Drawing.Size(228, 130)
        Me.LstChit.TabIndex = 58
        Me.LstChit.UseCompatibleStateImageBehavior = False
        Me.LstChit.View = System.Windows.Forms.View.Details
        '
        'TxtSlipNo
        '
        Me.TxtSlipNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSlipNo.Location = New System.Drawing.Point(28, 24)
        Me.TxtSlipNo.Name = "TxtSlipNo"
        Me.TxtSlipNo.Size = New System.Drawing.Size(66, 20)
        Me.TxtSlipNo.TabIndex = 54
        Me.TxtSlipNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtChitTotAmt
        '
        Me.TxtChitTotAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChitTotAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChitTotAmt.Location = New System.Drawing.Point(130, 181)
        Me.TxtChitTotAmt.Name = "TxtChitTotAmt"
        Me.TxtChitTotAmt.Size = New System.Drawing.Size(101, 20)
        Me.TxtChitTotAmt.TabIndex = 51
        Me.TxtChitTotAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.ForeColor = System.Drawing.Color.Blue
        Me.Label79.Location = New System.Drawing.Point(92, 184)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(43, 13)
        Me.Label79.TabIndex = 55
        Me.Label79.Text = "Amount"
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.ForeColor = System.Drawing.Color.Blue
        Me.Label88.Location = New System.Drawing.Point(-2, 27)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(35, 13)
        Me.Label88.TabIndex = 57
        Me.Label88.Text = "R_No"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label89.ForeColor = System.Drawing.Color.Blue
        Me.Label89.Location = New System.Drawing.Point(90, 27)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(46, 13)
        Me.Label89.TabIndex = 62
        Me.Label89.Text = "Sav_No"
        '
        'Label90
        '
        Me.Label90.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label90.ForeColor = System.Drawing.Color.Blue
        Me.Label90.Location = New System.Drawing.Point(-3, 7)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(235, 16)
        Me.Label90.TabIndex = 63
        Me.Label90.Text = "CHIT DETAILS"
        Me.Label90.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrameCreditCard
        '
        Me.FrameCreditCard.Controls.Add(Me.TxtCreditCardCharge)
        Me.FrameCreditCard.Controls.Add(Me.TxtCreditCardCharges)
        Me.FrameCreditCard.Controls.Add(Me.TxtCreditCardTotNos)
        Me.FrameCreditCard.Controls.Add(Me.Label81)
        Me.FrameCreditCard.Controls.Add(Me.TxtCreditCardTotAmt)
        Me.FrameCreditCard.Controls.Add(Me.Label82)
        Me.FrameCreditCard.Controls.Add(Me.Label83)
        Me.FrameCreditCard.Controls.Add(Me.TxtRoundOff)
        Me.FrameCreditCard.Controls.Add(Me.ListView3)
        Me.FrameCreditCard.Controls.Add(Me.LstCreditCard)
        Me.FrameCreditCard.Controls.Add(Me.Label84)
        Me.FrameCreditCard.Controls.Add(Me.TxtCreditCardNo)
        Me.FrameCreditCard.Controls.Add(Me.TxtCreditCardAmt)
        Me.FrameCreditCard.Controls.Add(Me.CboCreditCard)
        Me.FrameCreditCard.Controls.Add(Me.Label85)
        Me.FrameCreditCard.Controls.Add(Me.Label86)
        Me.FrameCreditCard.Controls.Add(Me.Label87)
        Me.FrameCreditCard.Location = New System.Drawing.Point(428, 173)
        Me.FrameCreditCard.Name = "FrameCreditCard"
        Me.FrameCreditCard.Size = New System.Drawing.Size(397, 210)
        Me.FrameCreditCard.TabIndex = 699
        Me.FrameCreditCard.TabStop = False
        Me.FrameCreditCard.Visible = False
        '
        'TxtCreditCardCharge
        '
        Me.TxtCreditCardCharge.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCardCharge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditCardCharge.Location = New System.Drawing.Point(198, 45)
        Me.TxtCreditCardCharge.Name = "TxtCreditCardCharge"
        Me.TxtCreditCardCharge.Size = New System.Drawing.Size(56, 20)
        Me.TxtCreditCardCharge.TabIndex = 526
        Me.TxtCreditCardCharge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCreditCardCharges
        '
        Me.TxtCreditCardCharges.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCardCharges.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditCardCharges.Location = New System.Drawing.Point(154, 185)
        Me.TxtCreditCardCharges.Name = "TxtCreditCardCharges"
        Me.TxtCreditCardCharges.Size = New System.Drawing.Size(99, 20)
        Me.TxtCreditCardCharges.TabIndex = 524
        Me.TxtCreditCardCharges.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCreditCardTotNos
        '
        Me.TxtCreditCardTotNos.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCardTotNos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditCardTotNos.Location = New System.Drawing.Point(64, 185)
        Me.TxtCreditCardTotNos.Name = "TxtCreditCardTotNos"
        Me.TxtCreditCardTotNos.Size = New System.Drawing.Size(50, 20)
        Me.TxtCreditCardTotNos.TabIndex = 522
        Me.TxtCreditCardTotNos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.ForeColor = System.Drawing.Color.Blue
        Me.Label81.Location = New System.Drawing.Point(5, 188)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(53, 13)
        Me.Label81.TabIndex = 523
        Me.Label81.Text = "Total Nos"
        '
        'TxtCreditCardTotAmt
        '
        Me.TxtCreditCardTotAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCardTotAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditCardTotAmt.Location = New System.Drawing.Point(292, 185)
        Me.TxtCreditCardTotAmt.Name = "TxtCreditCardTotAmt"
        Me.TxtCreditCardTotAmt.Size = New System.Drawing.Size(101, 20)
        Me.TxtCreditCardTotAmt.TabIndex = 520
        Me.TxtCreditCardTotAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.ForeColor = System.Drawing.Color.Blue
        Me.Label82.Location = New System.Drawing.Point(252, 188)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(43, 13)
        Me.Label82.TabIndex = 521
        Me.Label82.Text = "Amount"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.ForeColor = System.Drawing.Color.Blue
        Me.Label83.Location = New System.Drawing.Point(111, 188)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(46, 13)
        Me.Label83.TabIndex = 525
        Me.Label83.Text = "Charges"
        '
        'TxtRoundOff
        '
        Me.TxtRoundOff.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRoundOff.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRoundOff.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRoundOff.Location = New System.Drawing.Point(116, 150)
        Me.TxtRoundOff.Name = "TxtRoundOff"
        Me.TxtRoundOff.Size = New System.Drawing.Size(138, 29)
        Me.TxtRoundOff.TabIndex = 519
        Me.TxtRoundOff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtRoundOff.Visible = False
        '
        'ListView3
        '
        Me.ListView3.AllowColumnReorder = True
        Me.ListView3.AllowDrop = True
        Me.ListView3.AutoArrange = False
        Me.ListView3.BackColor = System.Drawing.Color.White
        Me.ListView3.BackgroundImageTiled = True
        Me.ListView3.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView3.ForeColor = System.Drawing.Color.Black
        Me.ListView3.FullRowSelect = True
        Me.ListView3.GridLines = True
        Me.ListView3.LabelEdit = True
        Me.ListView3.Location = New System.Drawing.Point(-187, 20)
        Me.ListView3.MultiSelect = False
        Me.ListView3.Name = "ListView3"
        Me.ListView3.Size = New System.Drawing.Size(96, 105)
        Me.ListView3.TabIndex = 63
        Me.ListView3.UseCompatibleStateImageBehavior = False
        Me.ListView3.View = System.Windows.Forms.View.Details
        Me.ListView3.Visible = False
        '
        'LstCreditCard
        '
        Me.LstCreditCard.AllowColumnReorder = True
        Me.LstCreditCard.AllowDrop = True
        Me.LstCreditCard.AutoArrange = False
        Me.LstCreditCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstCreditCard.BackgroundImageTiled = True
        Me.LstCreditCard.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstCreditCard.ForeColor = System.Drawing.Color.Black
        Me.LstCreditCard.FullRowSelect = True
        Me.LstCreditCard.GridLines = True
        Me.LstCreditCard.LabelEdit = True
        Me.LstCreditCard.Location = New System.Drawing.Point(5, 71)
        Me.LstCreditCard.MultiSelect = False
        Me.LstCreditCard.Name = "LstCreditCard"
        Me.LstCreditCard.Size = New System.Drawing.Size(388, 109)
        Me.LstCreditCard.TabIndex = 58
        Me.LstCreditCard.UseCompatibleStateImageBehavior = False
        Me.LstCreditCard.View = System.Windows.Forms.View.Details
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.ForeColor = System.Drawing.Color.Blue
        Me.Label84.Location = New System.Drawing.Point(5, 47)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(43, 13)
        Me.Label84.TabIndex = 57
        Me.Label84.Text = "CardNo"
        '
        'TxtCreditCardNo
        '
        Me.TxtCreditCardNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCardNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditCardNo.Location = New System.Drawing.Point(64, 45)
        Me.TxtCreditCardNo.Name = "TxtCreditCardNo"
        Me.TxtCreditCardNo.Size = New System.Drawing.Size(103, 20)
        Me.TxtCreditCardNo.TabIndex = 54
        Me.TxtCreditCardNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCreditCardAmt
        '
        Me.TxtCreditCardAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCardAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditCardAmt.Location = New System.Drawing.Point(292, 45)
        Me.TxtCreditCardAmt.Name = "TxtCreditCardAmt"
        Me.TxtCreditCardAmt.Size = New System.Drawing.Size(101, 20)
        Me.TxtCreditCardAmt.TabIndex = 51
        Me.TxtCreditCardAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboCreditCard
        '
        Me.CboCreditCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCreditCard.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCreditCard.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboCreditCard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCreditCard.FormattingEnabled = True
        Me.CboCreditCard.Location = New System.Drawing.Point(64, 13)
        Me.CboCreditCard.Name = "CboCreditCard"
        Me.CboCreditCard.Size = New System.Drawing.Size(329, 21)
        Me.CboCreditCard.TabIndex = 49
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.ForeColor = System.Drawing.Color.Blue
        Me.Label85.Location = New System.Drawing.Point(252, 48)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(43, 13)
        Me.Label85.TabIndex = 55
        Me.Label85.Text = "Amount"
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.ForeColor = System.Drawing.Color.Blue
        Me.Label86.Location = New System.Drawing.Point(5, 17)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(60, 13)
        Me.Label86.TabIndex = 56
        Me.Label86.Text = "Card Name"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.ForeColor = System.Drawing.Color.Blue
        Me.Label87.Location = New System.Drawing.Point(166, 48)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(36, 13)
        Me.Label87.TabIndex = 527
        Me.Label87.Text = "Comm"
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
        'TxtAdvance
        '
        Me.TxtAdvance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAdvance.Enabled = False
        Me.TxtAdvance.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtAdvance.Location = New System.Drawing.Point(1114, 253)
        Me.TxtAdvance.Name = "TxtAdvance"
        Me.TxtAdvance.Size = New System.Drawing.Size(114, 24)
        Me.TxtAdvance.TabIndex = 696
        Me.TxtAdvance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtAdvance.Visible = False
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.ForeColor = System.Drawing.Color.Blue
        Me.Label70.Location = New System.Drawing.Point(996, 255)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(71, 20)
        Me.Label70.TabIndex = 695
        Me.Label70.Text = "Advance"
        Me.Label70.Visible = False
        '
        'TxtToBeBalance
        '
        Me.TxtToBeBalance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtToBeBalance.Enabled = False
        Me.TxtToBeBalance.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtToBeBalance.Location = New System.Drawing.Point(1114, 227)
        Me.TxtToBeBalance.Name = "TxtToBeBalance"
        Me.TxtToBeBalance.Size = New System.Drawing.Size(114, 24)
        Me.TxtToBeBalance.TabIndex = 694
        Me.TxtToBeBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtToBeBalance.Visible = False
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.ForeColor = System.Drawing.Color.Blue
        Me.Label71.Location = New System.Drawing.Point(996, 229)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(109, 20)
        Me.Label71.TabIndex = 693
        Me.Label71.Text = "ToBe Balance"
        Me.Label71.Visible = False
        '
        'TxtCheque
        '
        Me.TxtCheque.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCheque.Enabled = False
        Me.TxtCheque.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCheque.Location = New System.Drawing.Point(879, 279)
        Me.TxtCheque.Name = "TxtCheque"
        Me.TxtCheque.Size = New System.Drawing.Size(114, 24)
        Me.TxtCheque.TabIndex = 691
        Me.TxtCheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtCheque.Visible = False
        '
        'TxtCreditCard
        '
        Me.TxtCreditCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCard.Enabled = False
        Me.TxtCreditCard.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCreditCard.Location = New System.Drawing.Point(879, 253)
        Me.TxtCreditCard.Name = "TxtCreditCard"
        Me.TxtCreditCard.Size = New System.Drawing.Size(114, 24)
        Me.TxtCreditCard.TabIndex = 690
        Me.TxtCreditCard.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtCreditCard.Visible = False
        '
        'TxtChitCard
        '
        Me.TxtChitCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChitCard.Enabled = False
        Me.TxtChitCard.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtChitCard.Location = New System.Drawing.Point(879, 227)
        Me.TxtChitCard.Name = "TxtChitCard"
        Me.TxtChitCard.Size = New System.Drawing.Size(114, 24)
        Me.TxtChitCard.TabIndex = 689
        Me.TxtChitCard.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtChitCard.Visible = False
        '
        'TxtCreditBalance
        '
        Me.TxtCreditBalance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditBalance.Enabled = False
        Me.TxtCreditBalance.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCreditBalance.Location = New System.Drawing.Point(885, 403)
        Me.TxtCreditBalance.Name = "TxtCreditBalance"
        Me.TxtCreditBalance.Size = New System.Drawing.Size(114, 24)
        Me.TxtCreditBalance.TabIndex = 688
        Me.TxtCreditBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.ForeColor = System.Drawing.Color.Blue
        Me.Label72.Location = New System.Drawing.Point(771, 405)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(113, 20)
        Me.Label72.TabIndex = 687
        Me.Label72.Text = "Credit Balance"
        '
        'TxtCash
        '
        Me.TxtCash.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCash.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCash.Location = New System.Drawing.Point(657, 403)
        Me.TxtCash.Name = "TxtCash"
        Me.TxtCash.Size = New System.Drawing.Size(114, 24)
        Me.TxtCash.TabIndex = 683
        Me.TxtCash.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FrameWastage
        '
        Me.FrameWastage.Controls.Add(Me.Button2)
        Me.FrameWastage.Controls.Add(Me.Button6)
        Me.FrameWastage.Controls.Add(Me.LblProduct)
        Me.FrameWastage.Controls.Add(Me.MsfWastage)
        Me.FrameWastage.Location = New System.Drawing.Point(332, -38)
        Me.FrameWastage.Name = "FrameWastage"
        Me.FrameWastage.Size = New System.Drawing.Size(51, 40)
        Me.FrameWastage.TabIndex = 669
        Me.FrameWastage.Visible = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.Blue
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(214, 453)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(84, 30)
        Me.Button2.TabIndex = 534
        Me.Button2.Text = "Close"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button6.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.ForeColor = System.Drawing.Color.Blue
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.Location = New System.Drawing.Point(127, 453)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(84, 30)
        Me.Button6.TabIndex = 533
        Me.Button6.Text = "Save"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'LblProduct
        '
        Me.LblProduct.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.LblProduct.ForeColor = System.Drawing.Color.Blue
        Me.LblProduct.Location = New System.Drawing.Point(61, 4)
        Me.LblProduct.Name = "LblProduct"
        Me.LblProduct.Size = New System.Drawing.Size(342, 24)
        Me.LblProduct.TabIndex = 532
        Me.LblProduct.Text = "Product"
        Me.LblProduct.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MsfWastage
        '
        Me.MsfWastage.ColumnInfo = "10,0,0,0,0,115,Columns:"
        Me.MsfWastage.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfWastage.ForeColor = System.Drawing.Color.Black
        Me.MsfWastage.Location = New System.Drawing.Point(4, 32)
        Me.MsfWastage.Name = "MsfWastage"
        Me.MsfWastage.Rows.DefaultSize = 23
        Me.MsfWastage.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfWastage.Size = New System.Drawing.Size(394, 415)
        Me.MsfWastage.StyleInfo = resources.GetString("MsfWastage.StyleInfo")
        Me.MsfWastage.TabIndex = 531
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(323, 36)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 19)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Time"
        '
        'MsfSaProduct
        '
        Me.MsfSaProduct.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfSaProduct.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfSaProduct.ForeColor = System.Drawing.Color.Black
        Me.MsfSaProduct.Location = New System.Drawing.Point(367, 263)
        Me.MsfSaProduct.Name = "MsfSaProduct"
        Me.MsfSaProduct.Rows.DefaultSize = 19
        Me.MsfSaProduct.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfSaProduct.Size = New System.Drawing.Size(91, 90)
        Me.MsfSaProduct.StyleInfo = resources.GetString("MsfSaProduct.StyleInfo")
        Me.MsfSaProduct.TabIndex = 668
        Me.MsfSaProduct.Visible = False
        '
        'TxtStaffName
        '
        Me.TxtStaffName.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtStaffName.Location = New System.Drawing.Point(668, 201)
        Me.TxtStaffName.Name = "TxtStaffName"
        Me.TxtStaffName.Size = New System.Drawing.Size(44, 24)
        Me.TxtStaffName.TabIndex = 665
        Me.TxtStaffName.Visible = False
        '
        'PanelEstimate
        '
        Me.PanelEstimate.BackColor = System.Drawing.Color.Transparent
        Me.PanelEstimate.Controls.Add(Me.Panel1)
        Me.PanelEstimate.Controls.Add(Me.TxtHMValCheck)
        Me.PanelEstimate.Controls.Add(Me.TxtMCValCheck)
        Me.PanelEstimate.Controls.Add(Me.TxtWasValCheck)
        Me.PanelEstimate.Controls.Add(Me.PanelOrder)
        Me.PanelEstimate.Controls.Add(Me.FrameFinal)
        Me.PanelEstimate.Controls.Add(Me.TxtMaker)
        Me.PanelEstimate.Controls.Add(Me.Label192)
        Me.PanelEstimate.Controls.Add(Me.Label191)
        Me.PanelEstimate.Controls.Add(Me.TxtStTaxs)
        Me.PanelEstimate.Controls.Add(Me.TxtStAmtWOTax)
        Me.PanelEstimate.Controls.Add(Me.Label166)
        Me.PanelEstimate.Controls.Add(Me.TxtDealerTagID)
        Me.PanelEstimate.Controls.Add(Me.Label165)
        Me.PanelEstimate.Controls.Add(Me.Label163)
        Me.PanelEstimate.Controls.Add(Me.LblTrans)
        Me.PanelEstimate.Controls.Add(Me.Label162)
        Me.PanelEstimate.Controls.Add(Me.Label161)
        Me.PanelEstimate.Controls.Add(Me.Label160)
        Me.PanelEstimate.Controls.Add(Me.Label159)
        Me.PanelEstimate.Controls.Add(Me.CboStSize)
        Me.PanelEstimate.Controls.Add(Me.Label158)
        Me.PanelEstimate.Controls.Add(Me.CboTransactionType)
        Me.PanelEstimate.Controls.Add(Me.TxtPurity)
        Me.PanelEstimate.Controls.Add(Me.lblUserCode)
        Me.PanelEstimate.Controls.Add(Me.Label24)
        Me.PanelEstimate.Controls.Add(Me.LstSt)
        Me.PanelEstimate.Controls.Add(Me.CboSettings)
        Me.PanelEstimate.Controls.Add(Me.TxtPictPath)
        Me.PanelEstimate.Controls.Add(Me.lblUserName)
        Me.PanelEstimate.Controls.Add(Me.Label150)
        Me.PanelEstimate.Controls.Add(Me.CboMC)
        Me.PanelEstimate.Controls.Add(Me.Label147)
        Me.PanelEstimate.Controls.Add(Me.Panel6)
        Me.PanelEstimate.Controls.Add(Me.LstStone)
        Me.PanelEstimate.Controls.Add(Me.ListView1)
        Me.PanelEstimate.Controls.Add(Me.CboStSubcode)
        Me.PanelEstimate.Controls.Add(Me.TxtStAmt)
        Me.PanelEstimate.Controls.Add(Me.Label32)
        Me.PanelEstimate.Controls.Add(Me.TxtStRate)
        Me.PanelEstimate.Controls.Add(Me.TxtStWt)
        Me.PanelEstimate.Controls.Add(Me.TxtStPcs)
        Me.PanelEstimate.Controls.Add(Me.Label29)
        Me.PanelEstimate.Controls.Add(Me.CboPCW)
        Me.PanelEstimate.Controls.Add(Me.Label30)
        Me.PanelEstimate.Controls.Add(Me.CboStProcode)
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
        Me.PanelEstimate.Controls.Add(Me.Label151)
        Me.PanelEstimate.Controls.Add(Me.Label56)
        Me.PanelEstimate.Controls.Add(Me.Label57)
        Me.PanelEstimate.Controls.Add(Me.Label58)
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
        Me.PanelEstimate.Controls.Add(Me.Label65)
        Me.PanelEstimate.Controls.Add(Me.Label167)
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
        Me.PanelEstimate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelEstimate.ForeColor = System.Drawing.Color.Blue
        Me.PanelEstimate.Location = New System.Drawing.Point(117, -76)
        Me.PanelEstimate.Name = "PanelEstimate"
        Me.PanelEstimate.Size = New System.Drawing.Size(312, 32)
        Me.PanelEstimate.TabIndex = 663
        Me.PanelEstimate.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(200, 100)
        Me.Panel1.TabIndex = 598
        '
        'TxtHMValCheck
        '
        Me.TxtHMValCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtHMValCheck.Enabled = False
        Me.TxtHMValCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHMValCheck.Location = New System.Drawing.Point(436, 334)
        Me.TxtHMValCheck.Name = "TxtHMValCheck"
        Me.TxtHMValCheck.Size = New System.Drawing.Size(144, 20)
        Me.TxtHMValCheck.TabIndex = 597
        Me.TxtHMValCheck.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtHMValCheck.Visible = False
        '
        'TxtMCValCheck
        '
        Me.TxtMCValCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMCValCheck.Enabled = False
        Me.TxtMCValCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMCValCheck.Location = New System.Drawing.Point(428, 326)
        Me.TxtMCValCheck.Name = "TxtMCValCheck"
        Me.TxtMCValCheck.Size = New System.Drawing.Size(144, 20)
        Me.TxtMCValCheck.TabIndex = 596
        Me.TxtMCValCheck.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtMCValCheck.Visible = False
        '
        'TxtWasValCheck
        '
        Me.TxtWasValCheck.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWasValCheck.Enabled = False
        Me.TxtWasValCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWasValCheck.Location = New System.Drawing.Point(626, 135)
        Me.TxtWasValCheck.Name = "TxtWasValCheck"
        Me.TxtWasValCheck.Size = New System.Drawing.Size(144, 20)
        Me.TxtWasValCheck.TabIndex = 595
        Me.TxtWasValCheck.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtWasValCheck.Visible = False
        '
        'PanelOrder
        '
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
        '
        'TxtBal
        '
        Me.TxtBal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBal.Enabled = False
        Me.TxtBal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBal.Location = New System.Drawing.Point(858, 16)
        Me.TxtBal.Name = "TxtBal"
        Me.TxtBal.Size = New System.Drawing.Size(93, 20)
        Me.TxtBal.TabIndex = 426
        Me.TxtBal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtDr
        '
        Me.TxtDr.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDr.Enabled = False
        Me.TxtDr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDr.Location = New System.Drawing.Point(710, 16)
        Me.TxtDr.Name = "TxtDr"
        Me.TxtDr.Size = New System.Drawing.Size(93, 20)
        Me.TxtDr.TabIndex = 425
        Me.TxtDr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCr
        '
        Me.TxtCr.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCr.Enabled = False
        Me.TxtCr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCr.Location = New System.Drawing.Point(552, 16)
        Me.TxtCr.Name = "TxtCr"
        Me.TxtCr.Size = New System.Drawing.Size(93, 20)
        Me.TxtCr.TabIndex = 424
        Me.TxtCr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label183
        '
        Me.Label183.AutoSize = True
        Me.Label183.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label183.ForeColor = System.Drawing.Color.Blue
        Me.Label183.Location = New System.Drawing.Point(801, 17)
        Me.Label183.Name = "Label183"
        Me.Label183.Size = New System.Drawing.Size(52, 15)
        Me.Label183.TabIndex = 429
        Me.Label183.Text = "Balance"
        '
        'Label184
        '
        Me.Label184.AutoSize = True
        Me.Label184.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label184.ForeColor = System.Drawing.Color.Blue
        Me.Label184.Location = New System.Drawing.Point(490, 17)
        Me.Label184.Name = "Label184"
        Me.Label184.Size = New System.Drawing.Size(55, 15)
        Me.Label184.TabIndex = 427
        Me.Label184.Text = "Receipts"
        '
        'Label185
        '
        Me.Label185.AutoSize = True
        Me.Label185.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label185.ForeColor = System.Drawing.Color.Blue
        Me.Label185.Location = New System.Drawing.Point(644, 17)
        Me.Label185.Name = "Label185"
        Me.Label185.Size = New System.Drawing.Size(61, 15)
        Me.Label185.TabIndex = 428
        Me.Label185.Text = "Payments"
        '
        'Msf
        '
        Me.Msf.BackColor = System.Drawing.Color.White
        Me.Msf.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.Msf.ColumnInfo = "7,0,0,0,0,85,Columns:"
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(6, 135)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 17
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(987, 228)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 423
        '
        'Label182
        '
        Me.Label182.AutoSize = True
        Me.Label182.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label182.ForeColor = System.Drawing.Color.Blue
        Me.Label182.Location = New System.Drawing.Point(10, 105)
        Me.Label182.Name = "Label182"
        Me.Label182.Size = New System.Drawing.Size(63, 15)
        Me.Label182.TabIndex = 422
        Me.Label182.Text = "Date Filter"
        '
        'DtpToDate
        '
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(224, 101)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(132, 21)
        Me.DtpToDate.TabIndex = 421
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(86, 101)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(132, 21)
        Me.DtpFrDate.TabIndex = 420
        '
        'CmbParty
        '
        Me.CmbParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbParty.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbParty.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmbParty.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(86, 55)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(270, 23)
        Me.CmbParty.TabIndex = 418
        '
        'Label181
        '
        Me.Label181.AutoSize = True
        Me.Label181.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label181.ForeColor = System.Drawing.Color.Blue
        Me.Label181.Location = New System.Drawing.Point(18, 58)
        Me.Label181.Name = "Label181"
        Me.Label181.Size = New System.Drawing.Size(41, 15)
        Me.Label181.TabIndex = 419
        Me.Label181.Text = "Name"
        '
        'CboOrderNo
        '
        Me.CboOrderNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboOrderNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboOrderNo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboOrderNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboOrderNo.FormattingEnabled = True
        Me.CboOrderNo.Location = New System.Drawing.Point(86, 18)
        Me.CboOrderNo.Name = "CboOrderNo"
    End Sub
End Class
