Partial Class FrmRepairShop
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmRepairShop))
        Me.TxtChitCard.Size = New System.Drawing.Size(107, 26)
        Me.TxtChitCard.TabIndex = 689
        Me.TxtChitCard.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCreditBalance
        '
        Me.TxtCreditBalance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditBalance.Location = New System.Drawing.Point(1108, 407)
        Me.TxtCreditBalance.Name = "TxtCreditBalance"
        Me.TxtCreditBalance.Size = New System.Drawing.Size(107, 26)
        Me.TxtCreditBalance.TabIndex = 688
        Me.TxtCreditBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.ForeColor = System.Drawing.Color.Blue
        Me.Label72.Location = New System.Drawing.Point(990, 410)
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
        Me.Label73.Location = New System.Drawing.Point(776, 410)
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
        Me.Label75.Location = New System.Drawing.Point(776, 491)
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
        Me.Label76.Location = New System.Drawing.Point(776, 437)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(75, 20)
        Me.Label76.TabIndex = 684
        Me.Label76.Text = "Chit Card"
        '
        'TxtCash
        '
        Me.TxtCash.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCash.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCash.Location = New System.Drawing.Point(880, 407)
        Me.TxtCash.Name = "TxtCash"
        Me.TxtCash.Size = New System.Drawing.Size(107, 26)
        Me.TxtCash.TabIndex = 683
        Me.TxtCash.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.ForeColor = System.Drawing.Color.Blue
        Me.Label77.Location = New System.Drawing.Point(776, 464)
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
        Me.PanelEstimate.Controls.Add(Me.PanelFind)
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
        Me.CboOrderNo.Size = New System.Drawing.Size(270, 23)
        Me.CboOrderNo.TabIndex = 416
        '
        'Label180
        '
        Me.Label180.AutoSize = True
        Me.Label180.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label180.ForeColor = System.Drawing.Color.Blue
        Me.Label180.Location = New System.Drawing.Point(18, 21)
        Me.Label180.Name = "Label180"
        Me.Label180.Size = New System.Drawing.Size(54, 15)
        Me.Label180.TabIndex = 417
        Me.Label180.Text = "OrderNo"
        '
        'FrameFinal
        '
        Me.FrameFinal.BackColor = System.Drawing.Color.Transparent
        Me.FrameFinal.Controls.Add(Me.GroupBox1)
        Me.FrameFinal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(8, Byte), Integer))
        Me.FrameFinal.Location = New System.Drawing.Point(0, -6)
        Me.FrameFinal.Name = "FrameFinal"
        Me.FrameFinal.Size = New System.Drawing.Size(42, 80)
        Me.FrameFinal.TabIndex = 572
        Me.FrameFinal.TabStop = False
        Me.FrameFinal.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LstCustomerThings)
        Me.GroupBox1.Controls.Add(Me.CboCusSubProName)
        Me.GroupBox1.Controls.Add(Me.CboCusProName)
        Me.GroupBox1.Controls.Add(Me.TxtCusTotal)
        Me.GroupBox1.Controls.Add(Me.TxtCusRemarks)
        Me.GroupBox1.Controls.Add(Me.Label178)
        Me.GroupBox1.Controls.Add(Me.DtpDueDate)
        Me.GroupBox1.Controls.Add(Me.TxtCusStnPcs)
        Me.GroupBox1.Controls.Add(Me.TxtCusStnWtGm)
        Me.GroupBox1.Controls.Add(Me.Label168)
        Me.GroupBox1.Controls.Add(Me.Label169)
        Me.GroupBox1.Controls.Add(Me.TxtCusPcs)
        Me.GroupBox1.Controls.Add(Me.TxtCusDiaPcs)
        Me.GroupBox1.Controls.Add(Me.TxtCusGWt)
        Me.GroupBox1.Controls.Add(Me.TxtCusDiaWtCt)
        Me.GroupBox1.Controls.Add(Me.TxtCusValuation)
        Me.GroupBox1.Controls.Add(Me.Label170)
        Me.GroupBox1.Controls.Add(Me.Label171)
        Me.GroupBox1.Controls.Add(Me.Label172)
        Me.GroupBox1.Controls.Add(Me.Label173)
        Me.GroupBox1.Controls.Add(Me.Label174)
        Me.GroupBox1.Controls.Add(Me.Label175)
        Me.GroupBox1.Controls.Add(Me.Label177)
        Me.GroupBox1.Controls.Add(Me.Label179)
        Me.GroupBox1.Controls.Add(Me.Label176)
        Me.GroupBox1.Enabled = False
        Me.GroupBox1.Location = New System.Drawing.Point(6, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(772, 415)
        Me.GroupBox1.TabIndex = 517
        Me.GroupBox1.TabStop = False
        '
        'LstCustomerThings
        '
        Me.LstCustomerThings.AllowColumnReorder = True
        Me.LstCustomerThings.AllowDrop = True
        Me.LstCustomerThings.AutoArrange = False
        Me.LstCustomerThings.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LstCustomerThings.BackgroundImageTiled = True
        Me.LstCustomerThings.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstCustomerThings.ForeColor = System.Drawing.Color.Black
        Me.LstCustomerThings.FullRowSelect = True
        Me.LstCustomerThings.GridLines = True
        Me.LstCustomerThings.LabelEdit = True
        Me.LstCustomerThings.Location = New System.Drawing.Point(3, 168)
        Me.LstCustomerThings.MultiSelect = False
        Me.LstCustomerThings.Name = "LstCustomerThings"
        Me.LstCustomerThings.Size = New System.Drawing.Size(764, 240)
        Me.LstCustomerThings.TabIndex = 518
        Me.LstCustomerThings.UseCompatibleStateImageBehavior = False
        Me.LstCustomerThings.View = System.Windows.Forms.View.Details
        '
        'CboCusSubProName
        '
        Me.CboCusSubProName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCusSubProName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCusSubProName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCusSubProName.FormattingEnabled = True
        Me.CboCusSubProName.Location = New System.Drawing.Point(466, 20)
        Me.CboCusSubProName.Name = "CboCusSubProName"
        Me.CboCusSubProName.Size = New System.Drawing.Size(301, 23)
        Me.CboCusSubProName.TabIndex = 407
        '
        'CboCusProName
        '
        Me.CboCusProName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCusProName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCusProName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCusProName.FormattingEnabled = True
        Me.CboCusProName.Location = New System.Drawing.Point(71, 20)
        Me.CboCusProName.Name = "CboCusProName"
        Me.CboCusProName.Size = New System.Drawing.Size(308, 23)
        Me.CboCusProName.TabIndex = 406
        '
        'TxtCusTotal
        '
        Me.TxtCusTotal.AcceptsReturn = True
        Me.TxtCusTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCusTotal.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCusTotal.Enabled = False
        Me.TxtCusTotal.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCusTotal.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCusTotal.Location = New System.Drawing.Point(645, 93)
        Me.TxtCusTotal.MaxLength = 0
        Me.TxtCusTotal.Name = "TxtCusTotal"
        Me.TxtCusTotal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCusTotal.Size = New System.Drawing.Size(122, 26)
        Me.TxtCusTotal.TabIndex = 397
        '
        'TxtCusRemarks
        '
        Me.TxtCusRemarks.AcceptsReturn = True
        Me.TxtCusRemarks.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCusRemarks.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCusRemarks.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCusRemarks.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCusRemarks.Location = New System.Drawing.Point(71, 131)
        Me.TxtCusRemarks.MaxLength = 0
        Me.TxtCusRemarks.Name = "TxtCusRemarks"
        Me.TxtCusRemarks.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCusRemarks.Size = New System.Drawing.Size(308, 26)
        Me.TxtCusRemarks.TabIndex = 396
        '
        'Label178
        '
        Me.Label178.AutoSize = True
        Me.Label178.BackColor = System.Drawing.Color.Transparent
        Me.Label178.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label178.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label178.ForeColor = System.Drawing.Color.Blue
        Me.Label178.Location = New System.Drawing.Point(384, 135)
        Me.Label178.Name = "Label178"
        Me.Label178.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label178.Size = New System.Drawing.Size(56, 15)
        Me.Label178.TabIndex = 395
        Me.Label178.Text = "DueDate"
        '
        'DtpDueDate
        '
        Me.DtpDueDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpDueDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpDueDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDueDate.Location = New System.Drawing.Point(466, 131)
        Me.DtpDueDate.Name = "DtpDueDate"
        Me.DtpDueDate.Size = New System.Drawing.Size(301, 24)
        Me.DtpDueDate.TabIndex = 394
        '
        'TxtCusStnPcs
        '
        Me.TxtCusStnPcs.AcceptsReturn = True
        Me.TxtCusStnPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCusStnPcs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCusStnPcs.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCusStnPcs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCusStnPcs.Location = New System.Drawing.Point(71, 93)
        Me.TxtCusStnPcs.MaxLength = 0
        Me.TxtCusStnPcs.Name = "TxtCusStnPcs"
        Me.TxtCusStnPcs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCusStnPcs.Size = New System.Drawing.Size(122, 26)
        Me.TxtCusStnPcs.TabIndex = 61
        '
        'TxtCusStnWtGm
        '
        Me.TxtCusStnWtGm.AcceptsReturn = True
        Me.TxtCusStnWtGm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCusStnWtGm.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCusStnWtGm.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCusStnWtGm.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCusStnWtGm.Location = New System.Drawing.Point(257, 93)
        Me.TxtCusStnWtGm.MaxLength = 0
        Me.TxtCusStnWtGm.Name = "TxtCusStnWtGm"
        Me.TxtCusStnWtGm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCusStnWtGm.Size = New System.Drawing.Size(122, 26)
        Me.TxtCusStnWtGm.TabIndex = 62
        '
        'Label168
        '
        Me.Label168.AutoSize = True
        Me.Label168.BackColor = System.Drawing.Color.Transparent
        Me.Label168.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label168.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label168.ForeColor = System.Drawing.Color.Blue
        Me.Label168.Location = New System.Drawing.Point(8, 98)
        Me.Label168.Name = "Label168"
        Me.Label168.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label168.Size = New System.Drawing.Size(52, 15)
        Me.Label168.TabIndex = 63
        Me.Label168.Text = "Stn_Pcs"
        '
        'Label169
        '
        Me.Label169.AutoSize = True
        Me.Label169.BackColor = System.Drawing.Color.Transparent
        Me.Label169.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label169.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label169.ForeColor = System.Drawing.Color.Blue
        Me.Label169.Location = New System.Drawing.Point(192, 98)
        Me.Label169.Name = "Label169"
        Me.Label169.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label169.Size = New System.Drawing.Size(66, 15)
        Me.Label169.TabIndex = 64
        Me.Label169.Text = "St_Wt_GM"
        '
        'TxtCusPcs
        '
        Me.TxtCusPcs.AcceptsReturn = True
        Me.TxtCusPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCusPcs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCusPcs.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCusPcs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCusPcs.Location = New System.Drawing.Point(71, 55)
        Me.TxtCusPcs.MaxLength = 0
        Me.TxtCusPcs.Name = "TxtCusPcs"
        Me.TxtCusPcs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCusPcs.Size = New System.Drawing.Size(122, 26)
        Me.TxtCusPcs.TabIndex = 59
        '
        'TxtCusDiaPcs
        '
        Me.TxtCusDiaPcs.AcceptsReturn = True
        Me.TxtCusDiaPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCusDiaPcs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCusDiaPcs.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCusDiaPcs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCusDiaPcs.Location = New System.Drawing.Point(466, 55)
        Me.TxtCusDiaPcs.MaxLength = 0
        Me.TxtCusDiaPcs.Name = "TxtCusDiaPcs"
        Me.TxtCusDiaPcs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCusDiaPcs.Size = New System.Drawing.Size(122, 26)
        Me.TxtCusDiaPcs.TabIndex = 41
        '
        'TxtCusGWt
        '
        Me.TxtCusGWt.AcceptsReturn = True
        Me.TxtCusGWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCusGWt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCusGWt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCusGWt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCusGWt.Location = New System.Drawing.Point(257, 55)
        Me.TxtCusGWt.MaxLength = 0
        Me.TxtCusGWt.Name = "TxtCusGWt"
        Me.TxtCusGWt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCusGWt.Size = New System.Drawing.Size(122, 26)
        Me.TxtCusGWt.TabIndex = 40
        '
        'TxtCusDiaWtCt
        '
        Me.TxtCusDiaWtCt.AcceptsReturn = True
        Me.TxtCusDiaWtCt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCusDiaWtCt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCusDiaWtCt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCusDiaWtCt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCusDiaWtCt.Location = New System.Drawing.Point(645, 55)
        Me.TxtCusDiaWtCt.MaxLength = 0
        Me.TxtCusDiaWtCt.Name = "TxtCusDiaWtCt"
        Me.TxtCusDiaWtCt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCusDiaWtCt.Size = New System.Drawing.Size(122, 26)
        Me.TxtCusDiaWtCt.TabIndex = 45
        '
        'TxtCusValuation
        '
        Me.TxtCusValuation.AcceptsReturn = True
        Me.TxtCusValuation.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCusValuation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCusValuation.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCusValuation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCusValuation.Location = New System.Drawing.Point(466, 93)
        Me.TxtCusValuation.MaxLength = 0
        Me.TxtCusValuation.Name = "TxtCusValuation"
        Me.TxtCusValuation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCusValuation.Size = New System.Drawing.Size(122, 26)
        Me.TxtCusValuation.TabIndex = 42
        '
        'Label170
        '
        Me.Label170.AutoSize = True
        Me.Label170.BackColor = System.Drawing.Color.Transparent
        Me.Label170.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label170.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label170.ForeColor = System.Drawing.Color.Blue
        Me.Label170.Location = New System.Drawing.Point(8, 135)
        Me.Label170.Name = "Label170"
        Me.Label170.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label170.Size = New System.Drawing.Size(57, 15)
        Me.Label170.TabIndex = 55
        Me.Label170.Text = "Remarks"
        '
        'Label171
        '
        Me.Label171.AutoSize = True
        Me.Label171.BackColor = System.Drawing.Color.Transparent
        Me.Label171.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label171.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label171.ForeColor = System.Drawing.Color.Blue
        Me.Label171.Location = New System.Drawing.Point(384, 98)
        Me.Label171.Name = "Label171"
        Me.Label171.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label171.Size = New System.Drawing.Size(58, 15)
        Me.Label171.TabIndex = 54
        Me.Label171.Text = "Valuation"
        '
        'Label172
        '
        Me.Label172.AutoSize = True
        Me.Label172.BackColor = System.Drawing.Color.Transparent
        Me.Label172.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label172.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label172.ForeColor = System.Drawing.Color.Blue
        Me.Label172.Location = New System.Drawing.Point(384, 59)
        Me.Label172.Name = "Label172"
        Me.Label172.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label172.Size = New System.Drawing.Size(53, 15)
        Me.Label172.TabIndex = 52
        Me.Label172.Text = "Dia_Pcs"
        '
        'Label173
        '
        Me.Label173.AutoSize = True
        Me.Label173.BackColor = System.Drawing.Color.Transparent
        Me.Label173.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label173.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label173.ForeColor = System.Drawing.Color.Blue
        Me.Label173.Location = New System.Drawing.Point(8, 22)
        Me.Label173.Name = "Label173"
        Me.Label173.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label173.Size = New System.Drawing.Size(60, 15)
        Me.Label173.TabIndex = 51
        Me.Label173.Text = "ProName"
        '
        'Label174
        '
        Me.Label174.AutoSize = True
        Me.Label174.BackColor = System.Drawing.Color.Transparent
        Me.Label174.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label174.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label174.ForeColor = System.Drawing.Color.Blue
        Me.Label174.Location = New System.Drawing.Point(384, 22)
        Me.Label174.Name = "Label174"
        Me.Label174.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label174.Size = New System.Drawing.Size(82, 15)
        Me.Label174.TabIndex = 48
        Me.Label174.Text = "SubProName"
        '
        'Label175
        '
        Me.Label175.AutoSize = True
        Me.Label175.BackColor = System.Drawing.Color.Transparent
        Me.Label175.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label175.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label175.ForeColor = System.Drawing.Color.Blue
        Me.Label175.Location = New System.Drawing.Point(192, 59)
        Me.Label175.Name = "Label175"
        Me.Label175.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label175.Size = New System.Drawing.Size(64, 15)
        Me.Label175.TabIndex = 56
        Me.Label175.Text = "GrsWeight"
        '
        'Label177
        '
        Me.Label177.AutoSize = True
        Me.Label177.BackColor = System.Drawing.Color.Transparent
        Me.Label177.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label177.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label177.ForeColor = System.Drawing.Color.Blue
        Me.Label177.Location = New System.Drawing.Point(8, 59)
        Me.Label177.Name = "Label177"
        Me.Label177.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label177.Size = New System.Drawing.Size(44, 15)
        Me.Label177.TabIndex = 60
        Me.Label177.Text = "Pieces"
        '
        'Label179
        '
        Me.Label179.AutoSize = True
        Me.Label179.BackColor = System.Drawing.Color.Transparent
        Me.Label179.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label179.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label179.ForeColor = System.Drawing.Color.Blue
        Me.Label179.Location = New System.Drawing.Point(599, 98)
        Me.Label179.Name = "Label179"
        Me.Label179.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label179.Size = New System.Drawing.Size(34, 15)
        Me.Label179.TabIndex = 398
        Me.Label179.Text = "Total"
        '
        'Label176
        '
        Me.Label176.AutoSize = True
        Me.Label176.BackColor = System.Drawing.Color.Transparent
        Me.Label176.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

End Class
