Imports ADODB
Imports System.Data.SqlClient
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSales))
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
        Me.Label84.Location = New System.Drawing.Point(5, 54)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(43, 13)
        Me.Label84.TabIndex = 57
        Me.Label84.Text = "CardNo"
        '
        'TxtCreditCardNo
        '
        Me.TxtCreditCardNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCardNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditCardNo.Location = New System.Drawing.Point(64, 50)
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
        Me.CboCreditCard.Location = New System.Drawing.Point(64, 25)
        Me.CboCreditCard.Name = "CboCreditCard"
        Me.CboCreditCard.Size = New System.Drawing.Size(329, 21)
        Me.CboCreditCard.TabIndex = 49
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.ForeColor = System.Drawing.Color.Blue
        Me.Label85.Location = New System.Drawing.Point(252, 54)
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
        Me.Label86.Location = New System.Drawing.Point(5, 29)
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
        Me.Label87.Location = New System.Drawing.Point(166, 54)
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
        Me.Label243.Location = New System.Drawing.Point(5, 5)
        Me.Label243.Name = "Label243"
        Me.Label243.Size = New System.Drawing.Size(39, 13)
        Me.Label243.TabIndex = 529
        Me.Label243.Text = "Details"
        '
        'TxtCardDet
        '
        Me.TxtCardDet.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCardDet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCardDet.Location = New System.Drawing.Point(64, 1)
        Me.TxtCardDet.Name = "TxtCardDet"
        Me.TxtCardDet.Size = New System.Drawing.Size(329, 20)
        Me.TxtCardDet.TabIndex = 528
        '
        'TxtAdvance
        '
        Me.TxtAdvance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAdvance.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtAdvance.Location = New System.Drawing.Point(1114, 455)
        Me.TxtAdvance.Name = "TxtAdvance"
        Me.TxtAdvance.Size = New System.Drawing.Size(114, 24)
        Me.TxtAdvance.TabIndex = 696
        Me.TxtAdvance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.ForeColor = System.Drawing.Color.Blue
        Me.Label70.Location = New System.Drawing.Point(996, 457)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(71, 20)
        Me.Label70.TabIndex = 695
        Me.Label70.Text = "Advance"
        '
        'TxtToBeBalance
        '
        Me.TxtToBeBalance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtToBeBalance.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtToBeBalance.Location = New System.Drawing.Point(1114, 429)
        Me.TxtToBeBalance.Name = "TxtToBeBalance"
        Me.TxtToBeBalance.Size = New System.Drawing.Size(114, 24)
        Me.TxtToBeBalance.TabIndex = 694
        Me.TxtToBeBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.ForeColor = System.Drawing.Color.Blue
        Me.Label71.Location = New System.Drawing.Point(996, 431)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(109, 20)
        Me.Label71.TabIndex = 693
        Me.Label71.Text = "ToBe Balance"
        '
        'TxtCheque
        '
        Me.TxtCheque.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCheque.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCheque.Location = New System.Drawing.Point(879, 481)
        Me.TxtCheque.Name = "TxtCheque"
        Me.TxtCheque.Size = New System.Drawing.Size(114, 24)
        Me.TxtCheque.TabIndex = 691
        Me.TxtCheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCreditCard
        '
        Me.TxtCreditCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCard.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCreditCard.Location = New System.Drawing.Point(879, 455)
        Me.TxtCreditCard.Name = "TxtCreditCard"
        Me.TxtCreditCard.Size = New System.Drawing.Size(114, 24)
        Me.TxtCreditCard.TabIndex = 690
        Me.TxtCreditCard.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtChitCard
        '
        Me.TxtChitCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChitCard.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtChitCard.Location = New System.Drawing.Point(879, 429)
        Me.TxtChitCard.Name = "TxtChitCard"
        Me.TxtChitCard.Size = New System.Drawing.Size(114, 24)
        Me.TxtChitCard.TabIndex = 689
        Me.TxtChitCard.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCreditBalance
        '
        Me.TxtCreditBalance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditBalance.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCreditBalance.Location = New System.Drawing.Point(1114, 403)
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
        Me.Label72.Location = New System.Drawing.Point(996, 405)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(78, 20)
        Me.Label72.TabIndex = 687
        Me.Label72.Text = "Credit Bal"
        '
        'TxtCash
        '
        Me.TxtCash.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCash.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCash.Location = New System.Drawing.Point(879, 403)
        Me.TxtCash.Name = "TxtCash"
        Me.TxtCash.Size = New System.Drawing.Size(114, 24)
        Me.TxtCash.TabIndex = 683
        Me.TxtCash.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        Me.TxtStaffName.Location = New System.Drawing.Point(668, 403)
        Me.TxtStaffName.Name = "TxtStaffName"
        Me.TxtStaffName.Size = New System.Drawing.Size(44, 24)
        Me.TxtStaffName.TabIndex = 665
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
        Me.Button4.Text = "Another"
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
        Me.TxtPanNo1.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtPanNo1.Location = New System.Drawing.Point(668, 429)
        Me.TxtPanNo1.Name = "TxtPanNo1"
        Me.TxtPanNo1.Size = New System.Drawing.Size(134, 24)
        Me.TxtPanNo1.TabIndex = 56
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(597, 432)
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
        Me.Label22.Location = New System.Drawing.Point(597, 406)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(67, 19)
        Me.Label22.TabIndex = 53
        Me.Label22.Text = "St/Cr/Ref"
        '
        'TxtCrOpeBalance
        '
        Me.TxtCrOpeBalance.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtCrOpeBalance.Location = New System.Drawing.Point(287, 429)
        Me.TxtCrOpeBalance.Name = "TxtCrOpeBalance"
        Me.TxtCrOpeBalance.Size = New System.Drawing.Size(107, 24)
        Me.TxtCrOpeBalance.TabIndex = 52
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(194, 432)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(82, 19)
        Me.Label21.TabIndex = 51
        Me.Label21.Text = "Ope_Credit"
        '
        'TxtSilverRate
        '
        Me.TxtSilverRate.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold)
        Me.TxtSilverRate.Location = New System.Drawing.Point(668, 478)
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
        Me.TxtPayAmount.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtPayAmount.Location = New System.Drawing.Point(490, 481)
        Me.TxtPayAmount.Name = "TxtPayAmount"
        Me.TxtPayAmount.Size = New System.Drawing.Size(107, 24)
        Me.TxtPayAmount.TabIndex = 48
        '
        'TxtRecAmount
        '
        Me.TxtRecAmount.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtRecAmount.Location = New System.Drawing.Point(490, 455)
        Me.TxtRecAmount.Name = "TxtRecAmount"
        Me.TxtRecAmount.Size = New System.Drawing.Size(107, 24)
        Me.TxtRecAmount.TabIndex = 47
        '
        'TxtEstChitAmount
        '
        Me.TxtEstChitAmount.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtEstChitAmount.Location = New System.Drawing.Point(490, 429)
        Me.TxtEstChitAmount.Name = "TxtEstChitAmount"
        Me.TxtEstChitAmount.Size = New System.Drawing.Size(107, 24)
        Me.TxtEstChitAmount.TabIndex = 46
        '
        'TxtSavClosingNo
        '
        Me.TxtSavClosingNo.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtSavClosingNo.Location = New System.Drawing.Point(490, 403)
        Me.TxtSavClosingNo.Name = "TxtSavClosingNo"
        Me.TxtSavClosingNo.Size = New System.Drawing.Size(107, 24)
        Me.TxtSavClosingNo.TabIndex = 45
        '
        'TxtEstPNetAmount
        '
        Me.TxtEstPNetAmount.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtEstPNetAmount.Location = New System.Drawing.Point(287, 481)
        Me.TxtEstPNetAmount.Name = "TxtEstPNetAmount"
        Me.TxtEstPNetAmount.Size = New System.Drawing.Size(107, 24)
        Me.TxtEstPNetAmount.TabIndex = 44
        '
        'TxtEstPDiscount
        '
        Me.TxtEstPDiscount.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtEstPDiscount.Location = New System.Drawing.Point(287, 455)
        Me.TxtEstPDiscount.Name = "TxtEstPDiscount"
        Me.TxtEstPDiscount.Size = New System.Drawing.Size(107, 24)
        Me.TxtEstPDiscount.TabIndex = 43
        '
        'TxtEstPAmount
        '
        Me.TxtEstPAmount.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtEstPAmount.Location = New System.Drawing.Point(287, 403)
        Me.TxtEstPAmount.Name = "TxtEstPAmount"
        Me.TxtEstPAmount.Size = New System.Drawing.Size(107, 24)
        Me.TxtEstPAmount.TabIndex = 42
        '
        'TxtEstSNetAmount
        '
        Me.TxtEstSNetAmount.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtEstSNetAmount.Location = New System.Drawing.Point(87, 481)
        Me.TxtEstSNetAmount.Name = "TxtEstSNetAmount"
        Me.TxtEstSNetAmount.Size = New System.Drawing.Size(107, 24)
        Me.TxtEstSNetAmount.TabIndex = 41
        '
        'TxtDiscount
        '
        Me.TxtDiscount.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtDiscount.Location = New System.Drawing.Point(87, 455)
        Me.TxtDiscount.Name = "TxtDiscount"
        Me.TxtDiscount.Size = New System.Drawing.Size(107, 24)
        Me.TxtDiscount.TabIndex = 40
        '
        'TxtEstSRAmount
        '
        Me.TxtEstSRAmount.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtEstSRAmount.Location = New System.Drawing.Point(87, 429)
        Me.TxtEstSRAmount.Name = "TxtEstSRAmount"
        Me.TxtEstSRAmount.Size = New System.Drawing.Size(107, 24)
        Me.TxtEstSRAmount.TabIndex = 39
        '
        'TxtEstSAmount
        '
        Me.TxtEstSAmount.Font = New System.Drawing.Font("Times New Roman", 11.0!, System.Drawing.FontStyle.Bold)
        Me.TxtEstSAmount.Location = New System.Drawing.Point(87, 403)
        Me.TxtEstSAmount.Name = "TxtEstSAmount"
        Me.TxtEstSAmount.Size = New System.Drawing.Size(107, 24)
        Me.TxtEstSAmount.TabIndex = 38
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(597, 484)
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
        Me.Label19.Location = New System.Drawing.Point(597, 458)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(74, 19)
        Me.Label19.TabIndex = 36
        Me.Label19.Text = "AadharNo"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(394, 484)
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
        Me.Label17.Location = New System.Drawing.Point(394, 458)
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
        Me.Label16.Location = New System.Drawing.Point(394, 432)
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
        Me.Label15.Location = New System.Drawing.Point(394, 406)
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
        Me.Label14.Location = New System.Drawing.Point(194, 484)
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
        Me.Label13.Location = New System.Drawing.Point(194, 458)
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
        Me.Label12.Location = New System.Drawing.Point(2, 484)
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
        Me.Label11.Location = New System.Drawing.Point(2, 458)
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
        Me.Label10.Location = New System.Drawing.Point(2, 432)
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
        Me.Label9.Location = New System.Drawing.Point(194, 406)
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
        Me.Label8.Location = New System.Drawing.Point(2, 406)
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
        Me.LstAddress.Size = New System.Drawing.Size(319, 64)
        Me.LstAddress.TabIndex = 23
        '
        'TabEstimate
        '
        Me.TabEstimate.Controls.Add(Me.TabSA)
        Me.TabEstimate.Controls.Add(Me.TabPU)
        Me.TabEstimate.Controls.Add(Me.TabSR)
        Me.TabEstimate.Controls.Add(Me.TabPage1)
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
        Me.TabSA.Text = "Sales                             "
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
    End Sub
End Class
