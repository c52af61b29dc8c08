Partial Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOrderDelivery))
        Me.TxtKeyPress.Location = New System.Drawing.Point(155, 154)
        Me.TxtKeyPress.Name = "TxtKeyPress"
        Me.TxtKeyPress.Size = New System.Drawing.Size(24, 20)
        Me.TxtKeyPress.TabIndex = 62
        Me.TxtKeyPress.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label121.ForeColor = System.Drawing.Color.Blue
        Me.Label121.Location = New System.Drawing.Point(1, 107)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(144, 20)
        Me.Label121.TabIndex = 55
        Me.Label121.Text = "[F2]       Credit Card"
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label122.ForeColor = System.Drawing.Color.Blue
        Me.Label122.Location = New System.Drawing.Point(1, 291)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(139, 20)
        Me.Label122.TabIndex = 40
        Me.Label122.Text = "[F6]          Discount"
        '
        'TxtEstNos
        '
        Me.TxtEstNos.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEstNos.Location = New System.Drawing.Point(1141, 94)
        Me.TxtEstNos.Name = "TxtEstNos"
        Me.TxtEstNos.Size = New System.Drawing.Size(84, 22)
        Me.TxtEstNos.TabIndex = 704
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label91.ForeColor = System.Drawing.Color.Blue
        Me.Label91.Location = New System.Drawing.Point(1056, 96)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(84, 19)
        Me.Label91.TabIndex = 703
        Me.Label91.Text = "Estimate No"
        '
        'MsfEstFill
        '
        Me.MsfEstFill.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfEstFill.Enabled = False
        Me.MsfEstFill.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfEstFill.ForeColor = System.Drawing.Color.Black
        Me.MsfEstFill.Location = New System.Drawing.Point(891, 3)
        Me.MsfEstFill.Name = "MsfEstFill"
        Me.MsfEstFill.Rows.DefaultSize = 19
        Me.MsfEstFill.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfEstFill.Size = New System.Drawing.Size(161, 110)
        Me.MsfEstFill.StyleInfo = resources.GetString("MsfEstFill.StyleInfo")
        Me.MsfEstFill.TabIndex = 702
        '
        'FrameChit
        '
        Me.FrameChit.BackColor = System.Drawing.Color.Transparent
        Me.FrameChit.Controls.Add(Me.TxtSavNo)
        Me.FrameChit.Controls.Add(Me.TxtChitTotNos)
        Me.FrameChit.Controls.Add(Me.Label78)
        Me.FrameChit.Controls.Add(Me.LstChit)
        Me.FrameChit.Controls.Add(Me.TxtSlipNo)
        Me.FrameChit.Controls.Add(Me.TxtChitTotAmt)
        Me.FrameChit.Controls.Add(Me.Label79)
        Me.FrameChit.Controls.Add(Me.Label88)
        Me.FrameChit.Controls.Add(Me.Label89)
        Me.FrameChit.Controls.Add(Me.Label90)
        Me.FrameChit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameChit.Location = New System.Drawing.Point(990, 176)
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
        Me.FrameCreditCard.Controls.Add(Me.Label87)
        Me.FrameCreditCard.Controls.Add(Me.Label243)
        Me.FrameCreditCard.Controls.Add(Me.TxtCardDet)
        Me.FrameCreditCard.Controls.Add(Me.Label86)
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
        Me.TxtCreditCardCharge.Location = New System.Drawing.Point(198, 50)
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
        Me.Label84.Location = New System.Drawing.Point(5, 52)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(43, 13)
        Me.Label84.TabIndex = 57
        Me.Label84.Text = "CardNo"
        '
        'TxtCreditCardNo
        '
        Me.TxtCreditCardNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCardNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditCardNo.Location = New System.Drawing.Point(63, 50)
        Me.TxtCreditCardNo.Name = "TxtCreditCardNo"
        Me.TxtCreditCardNo.Size = New System.Drawing.Size(103, 20)
        Me.TxtCreditCardNo.TabIndex = 54
        Me.TxtCreditCardNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCreditCardAmt
        '
        Me.TxtCreditCardAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCardAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditCardAmt.Location = New System.Drawing.Point(292, 50)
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
        Me.CboCreditCard.Location = New System.Drawing.Point(63, 26)
        Me.CboCreditCard.Name = "CboCreditCard"
        Me.CboCreditCard.Size = New System.Drawing.Size(329, 21)
        Me.CboCreditCard.TabIndex = 49
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.ForeColor = System.Drawing.Color.Blue
        Me.Label85.Location = New System.Drawing.Point(252, 53)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(43, 13)
        Me.Label85.TabIndex = 55
        Me.Label85.Text = "Amount"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.ForeColor = System.Drawing.Color.Blue
        Me.Label87.Location = New System.Drawing.Point(166, 53)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(36, 13)
        Me.Label87.TabIndex = 527
        Me.Label87.Text = "Comm"
        '
        'Label243
        '
        Me.Label243.AutoSize = True
        Me.Label243.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label243.ForeColor = System.Drawing.Color.Blue
        Me.Label243.Location = New System.Drawing.Point(4, 8)
        Me.Label243.Name = "Label243"
        Me.Label243.Size = New System.Drawing.Size(39, 13)
        Me.Label243.TabIndex = 531
        Me.Label243.Text = "Details"
        '
        'TxtCardDet
        '
        Me.TxtCardDet.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCardDet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCardDet.Location = New System.Drawing.Point(63, 4)
        Me.TxtCardDet.Name = "TxtCardDet"
        Me.TxtCardDet.Size = New System.Drawing.Size(329, 20)
        Me.TxtCardDet.TabIndex = 530
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.ForeColor = System.Drawing.Color.Blue
        Me.Label86.Location = New System.Drawing.Point(5, 30)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(60, 13)
        Me.Label86.TabIndex = 56
        Me.Label86.Text = "Card Name"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.ForeColor = System.Drawing.Color.Blue
        Me.Label74.Location = New System.Drawing.Point(990, 514)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(34, 20)
        Me.Label74.TabIndex = 698
        Me.Label74.Text = "Diff"
        '
        'TxtBalance
        '
        Me.TxtBalance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBalance.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtBalance.Location = New System.Drawing.Point(1122, 507)
        Me.TxtBalance.Name = "TxtBalance"
        Me.TxtBalance.Size = New System.Drawing.Size(107, 24)
        Me.TxtBalance.TabIndex = 697
        Me.TxtBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtAdvance
        '
        Me.TxtAdvance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAdvance.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtAdvance.Location = New System.Drawing.Point(1122, 457)
        Me.TxtAdvance.Name = "TxtAdvance"
        Me.TxtAdvance.Size = New System.Drawing.Size(107, 24)
        Me.TxtAdvance.TabIndex = 696
        Me.TxtAdvance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.ForeColor = System.Drawing.Color.Blue
        Me.Label70.Location = New System.Drawing.Point(990, 459)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(71, 20)
        Me.Label70.TabIndex = 695
        Me.Label70.Text = "Advance"
        '
        'TxtToBeBalance
        '
        Me.TxtToBeBalance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtToBeBalance.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtToBeBalance.Location = New System.Drawing.Point(1122, 432)
        Me.TxtToBeBalance.Name = "TxtToBeBalance"
        Me.TxtToBeBalance.Size = New System.Drawing.Size(107, 24)
        Me.TxtToBeBalance.TabIndex = 694
        Me.TxtToBeBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.ForeColor = System.Drawing.Color.Blue
        Me.Label71.Location = New System.Drawing.Point(990, 434)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(109, 20)
        Me.Label71.TabIndex = 693
        Me.Label71.Text = "ToBe Balance"
        '
        'TxtCheque
        '
        Me.TxtCheque.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCheque.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCheque.Location = New System.Drawing.Point(880, 482)
        Me.TxtCheque.Name = "TxtCheque"
        Me.TxtCheque.Size = New System.Drawing.Size(107, 24)
        Me.TxtCheque.TabIndex = 691
        Me.TxtCheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCreditCard
        '
        Me.TxtCreditCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCard.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCreditCard.Location = New System.Drawing.Point(880, 457)
        Me.TxtCreditCard.Name = "TxtCreditCard"
        Me.TxtCreditCard.Size = New System.Drawing.Size(107, 24)
        Me.TxtCreditCard.TabIndex = 690
        Me.TxtCreditCard.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtChitCard
        '
        Me.TxtChitCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChitCard.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtChitCard.Location = New System.Drawing.Point(880, 432)
        Me.TxtChitCard.Name = "TxtChitCard"
        Me.TxtChitCard.Size = New System.Drawing.Size(107, 24)
        Me.TxtChitCard.TabIndex = 689
        Me.TxtChitCard.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCreditBalance
        '
        Me.TxtCreditBalance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditBalance.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCreditBalance.Location = New System.Drawing.Point(1122, 407)
        Me.TxtCreditBalance.Name = "TxtCreditBalance"
        Me.TxtCreditBalance.Size = New System.Drawing.Size(107, 24)
        Me.TxtCreditBalance.TabIndex = 688
        Me.TxtCreditBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.ForeColor = System.Drawing.Color.Blue
        Me.Label72.Location = New System.Drawing.Point(990, 409)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(113, 20)
        Me.Label72.TabIndex = 687
        Me.Label72.Text = "Credit Balance"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.Color.Blue
        Me.Label73.Location = New System.Drawing.Point(776, 409)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(46, 20)
        Me.Label73.TabIndex = 686
        Me.Label73.Text = "Cash"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.ForeColor = System.Drawing.Color.Blue
        Me.Label75.Location = New System.Drawing.Point(776, 484)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(65, 20)
        Me.Label75.TabIndex = 685
        Me.Label75.Text = "Cheque"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.ForeColor = System.Drawing.Color.Blue
        Me.Label76.Location = New System.Drawing.Point(776, 434)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(75, 20)
        Me.Label76.TabIndex = 684
        Me.Label76.Text = "Chit Card"
        '
        'TxtCash
        '
        Me.TxtCash.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCash.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCash.Location = New System.Drawing.Point(880, 407)
        Me.TxtCash.Name = "TxtCash"
        Me.TxtCash.Size = New System.Drawing.Size(107, 24)
        Me.TxtCash.TabIndex = 683
        Me.TxtCash.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.ForeColor = System.Drawing.Color.Blue
        Me.Label77.Location = New System.Drawing.Point(776, 459)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(89, 20)
        Me.Label77.TabIndex = 692
        Me.Label77.Text = "Credit Card"
        '
        'FrameWastage
        '
        Me.FrameWastage.Controls.Add(Me.Button2)
        Me.FrameWastage.Controls.Add(Me.Button6)
        Me.FrameWastage.Controls.Add(Me.LblProduct)
        Me.FrameWastage.Controls.Add(Me.MsfWastage)
        Me.FrameWastage.Location = New System.Drawing.Point(332, 2)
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
        Me.LblProduct.Location = New System.Drawing.Point(6, 4)
        Me.LblProduct.Name = "LblProduct"
        Me.LblProduct.Size = New System.Drawing.Size(397, 24)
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
        Me.TxtStaffName.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtStaffName.Location = New System.Drawing.Point(668, 407)
        Me.TxtStaffName.Name = "TxtStaffName"
        Me.TxtStaffName.Size = New System.Drawing.Size(107, 26)
        Me.TxtStaffName.TabIndex = 665
        '
        'PanelEstimate
        '
        Me.PanelEstimate.BackColor = System.Drawing.Color.Transparent
        Me.PanelEstimate.Controls.Add(Me.Panel1)
        Me.PanelEstimate.Controls.Add(Me.TxtHMValCheck)
        Me.PanelEstimate.Controls.Add(Me.TxtMCValCheck)
        Me.PanelEstimate.Controls.Add(Me.TxtWasValCheck)
        Me.PanelEstimate.Controls.Add(Me.cusflx)
        Me.PanelEstimate.Controls.Add(Me.PanelOrder)
        Me.PanelEstimate.Controls.Add(Me.FrameFinal)
        Me.PanelEstimate.Controls.Add(Me.TxtMaker)
        Me.PanelEstimate.Controls.Add(Me.Label192)
        Me.PanelEstimate.Controls.Add(Me.CboBranch)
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
        Me.PanelEstimate.Location = New System.Drawing.Point(117, -300)
        Me.PanelEstimate.Name = "PanelEstimate"
        Me.PanelEstimate.Size = New System.Drawing.Size(66, 327)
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
        'cusflx
        '
        Me.cusflx.AllowEditing = False
        Me.cusflx.ColumnInfo = "10,0,0,0,0,115,Columns:"
        Me.cusflx.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cusflx.Location = New System.Drawing.Point(-23, 309)
        Me.cusflx.Name = "cusflx"
        Me.cusflx.Rows.DefaultSize = 23
        Me.cusflx.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.cusflx.Size = New System.Drawing.Size(32, 91)
        Me.cusflx.StyleInfo = resources.GetString("cusflx.StyleInfo")
        Me.cusflx.TabIndex = 521
        Me.cusflx.Visible = False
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
    End Sub

End Class
