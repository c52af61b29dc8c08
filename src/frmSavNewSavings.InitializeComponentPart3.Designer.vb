Partial Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSavNewSavings))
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
        Me.DtpChqDate.Size = New System.Drawing.Size(103, 21)
        Me.DtpChqDate.TabIndex = 530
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
        Me.Label111.Location = New System.Drawing.Point(2, 73)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(40, 13)
        Me.Label111.TabIndex = 57
        Me.Label111.Text = "ChqNo"
        '
        'CboBank
        '
        Me.CboBank.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CboBank.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBank.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBank.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBank.FormattingEnabled = True
        Me.CboBank.Location = New System.Drawing.Point(71, 40)
        Me.CboBank.MaxDropDownItems = 14
        Me.CboBank.Name = "CboBank"
        Me.CboBank.Size = New System.Drawing.Size(218, 21)
        Me.CboBank.TabIndex = 163
        '
        'TxtChqNo
        '
        Me.TxtChqNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChqNo.Location = New System.Drawing.Point(71, 69)
        Me.TxtChqNo.Name = "TxtChqNo"
        Me.TxtChqNo.Size = New System.Drawing.Size(96, 20)
        Me.TxtChqNo.TabIndex = 54
        Me.TxtChqNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtChqAmt
        '
        Me.TxtChqAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChqAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChqAmt.Location = New System.Drawing.Point(292, 69)
        Me.TxtChqAmt.Name = "TxtChqAmt"
        Me.TxtChqAmt.Size = New System.Drawing.Size(103, 20)
        Me.TxtChqAmt.TabIndex = 51
        Me.TxtChqAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label112.ForeColor = System.Drawing.Color.Blue
        Me.Label112.Location = New System.Drawing.Point(2, 44)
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
        Me.Label114.Location = New System.Drawing.Point(166, 73)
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
        'Label217
        '
        Me.Label217.AutoSize = True
        Me.Label217.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label217.ForeColor = System.Drawing.Color.Blue
        Me.Label217.Location = New System.Drawing.Point(2, 15)
        Me.Label217.Name = "Label217"
        Me.Label217.Size = New System.Drawing.Size(72, 13)
        Me.Label217.TabIndex = 693
        Me.Label217.Text = "Cheque Bank"
        '
        'FrameView
        '
        Me.FrameView.BackColor = System.Drawing.Color.Transparent
        Me.FrameView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.FrameView.Controls.Add(Me.Label72)
        Me.FrameView.Controls.Add(Me.CmdUpDate)
        Me.FrameView.Controls.Add(Me.TxtNoInsTmpTot)
        Me.FrameView.Controls.Add(Me.TxtWeightTmpTot)
        Me.FrameView.Controls.Add(Me.TxtRateTmpTot)
        Me.FrameView.Controls.Add(Me.TxtAmountTmpTot)
        Me.FrameView.Controls.Add(Me.TxtSavNoLive)
        Me.FrameView.Controls.Add(Me.Label71)
        Me.FrameView.Controls.Add(Me.TxtSavNoTmp)
        Me.FrameView.Controls.Add(Me.TxtGroupTmp)
        Me.FrameView.Controls.Add(Me.Label69)
        Me.FrameView.Controls.Add(Me.TxtNoInsTmp)
        Me.FrameView.Controls.Add(Me.Label68)
        Me.FrameView.Controls.Add(Me.TxtWeightTmp)
        Me.FrameView.Controls.Add(Me.Label67)
        Me.FrameView.Controls.Add(Me.TxtRateTmp)
        Me.FrameView.Controls.Add(Me.Label66)
        Me.FrameView.Controls.Add(Me.TxtAmountTmp)
        Me.FrameView.Controls.Add(Me.Label65)
        Me.FrameView.Controls.Add(Me.DtpRecDateTmp)
        Me.FrameView.Controls.Add(Me.TxtRecIssNoTmp)
        Me.FrameView.Controls.Add(Me.Label64)
        Me.FrameView.Controls.Add(Me.Msf)
        Me.FrameView.Controls.Add(Me.LblHelp)
        Me.FrameView.Controls.Add(Me.TextBox1)
        Me.FrameView.Controls.Add(Me.PictureBox1)
        Me.FrameView.Controls.Add(Me.Label63)
        Me.FrameView.Controls.Add(Me.Label70)
        Me.FrameView.Location = New System.Drawing.Point(2, 70)
        Me.FrameView.Name = "FrameView"
        Me.FrameView.Size = New System.Drawing.Size(79, 44)
        Me.FrameView.TabIndex = 496
        '
        'Label72
        '
        Me.Label72.BackColor = System.Drawing.Color.Transparent
        Me.Label72.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.ForeColor = System.Drawing.Color.Blue
        Me.Label72.Location = New System.Drawing.Point(3, 417)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(289, 20)
        Me.Label72.TabIndex = 650
        Me.Label72.Text = "Total"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmdUpDate
        '
        Me.CmdUpDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CmdUpDate.AutoEllipsis = True
        Me.CmdUpDate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdUpDate.BackColor = System.Drawing.Color.Transparent
        Me.CmdUpDate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdUpDate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdUpDate.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdUpDate.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdUpDate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdUpDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdUpDate.ForeColor = System.Drawing.Color.Blue
        Me.CmdUpDate.Image = CType(resources.GetObject("CmdUpDate.Image"), System.Drawing.Image)
        Me.CmdUpDate.Location = New System.Drawing.Point(727, 413)
        Me.CmdUpDate.Name = "CmdUpDate"
        Me.CmdUpDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdUpDate.Size = New System.Drawing.Size(0, 0)
        Me.CmdUpDate.TabIndex = 649
        Me.CmdUpDate.Text = "UpDate"
        Me.CmdUpDate.UseVisualStyleBackColor = False
        '
        'TxtNoInsTmpTot
        '
        Me.TxtNoInsTmpTot.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNoInsTmpTot.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtNoInsTmpTot.Location = New System.Drawing.Point(647, 414)
        Me.TxtNoInsTmpTot.Name = "TxtNoInsTmpTot"
        Me.TxtNoInsTmpTot.Size = New System.Drawing.Size(80, 26)
        Me.TxtNoInsTmpTot.TabIndex = 648
        Me.TxtNoInsTmpTot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtWeightTmpTot
        '
        Me.TxtWeightTmpTot.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWeightTmpTot.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtWeightTmpTot.Location = New System.Drawing.Point(522, 414)
        Me.TxtWeightTmpTot.Name = "TxtWeightTmpTot"
        Me.TxtWeightTmpTot.Size = New System.Drawing.Size(125, 26)
        Me.TxtWeightTmpTot.TabIndex = 646
        Me.TxtWeightTmpTot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtRateTmpTot
        '
        Me.TxtRateTmpTot.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRateTmpTot.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtRateTmpTot.Location = New System.Drawing.Point(422, 414)
        Me.TxtRateTmpTot.Name = "TxtRateTmpTot"
        Me.TxtRateTmpTot.Size = New System.Drawing.Size(100, 26)
        Me.TxtRateTmpTot.TabIndex = 644
        Me.TxtRateTmpTot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtAmountTmpTot
        '
        Me.TxtAmountTmpTot.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAmountTmpTot.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.TxtAmountTmpTot.Location = New System.Drawing.Point(297, 414)
        Me.TxtAmountTmpTot.Name = "TxtAmountTmpTot"
        Me.TxtAmountTmpTot.Size = New System.Drawing.Size(125, 26)
        Me.TxtAmountTmpTot.TabIndex = 642
        Me.TxtAmountTmpTot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtSavNoLive
        '
        Me.TxtSavNoLive.BackColor = System.Drawing.Color.Navy
        Me.TxtSavNoLive.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSavNoLive.ForeColor = System.Drawing.Color.White
        Me.TxtSavNoLive.Location = New System.Drawing.Point(556, 5)
        Me.TxtSavNoLive.Name = "TxtSavNoLive"
        Me.TxtSavNoLive.Size = New System.Drawing.Size(233, 26)
        Me.TxtSavNoLive.TabIndex = 640
        Me.TxtSavNoLive.Text = " "
        Me.TxtSavNoLive.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.BackColor = System.Drawing.Color.Transparent
        Me.Label71.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.ForeColor = System.Drawing.Color.Blue
        Me.Label71.Location = New System.Drawing.Point(437, 8)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(121, 20)
        Me.Label71.TabIndex = 639
        Me.Label71.Text = "Live Savings No"
        '
        'TxtSavNoTmp
        '
        Me.TxtSavNoTmp.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSavNoTmp.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSavNoTmp.Location = New System.Drawing.Point(238, 5)
        Me.TxtSavNoTmp.Name = "TxtSavNoTmp"
        Me.TxtSavNoTmp.Size = New System.Drawing.Size(196, 26)
        Me.TxtSavNoTmp.TabIndex = 638
        Me.TxtSavNoTmp.Text = " "
        Me.TxtSavNoTmp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtGroupTmp
        '
        Me.TxtGroupTmp.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtGroupTmp.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGroupTmp.Location = New System.Drawing.Point(66, 5)
        Me.TxtGroupTmp.Name = "TxtGroupTmp"
        Me.TxtGroupTmp.Size = New System.Drawing.Size(113, 26)
        Me.TxtGroupTmp.TabIndex = 636
        Me.TxtGroupTmp.Text = " "
        Me.TxtGroupTmp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.BackColor = System.Drawing.Color.Transparent
        Me.Label69.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.ForeColor = System.Drawing.Color.Blue
        Me.Label69.Location = New System.Drawing.Point(7, 8)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(54, 20)
        Me.Label69.TabIndex = 635
        Me.Label69.Text = "Group"
        '
        'TxtNoInsTmp
        '
        Me.TxtNoInsTmp.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNoInsTmp.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNoInsTmp.Location = New System.Drawing.Point(739, 39)
        Me.TxtNoInsTmp.Name = "TxtNoInsTmp"
        Me.TxtNoInsTmp.Size = New System.Drawing.Size(49, 23)
        Me.TxtNoInsTmp.TabIndex = 634
        Me.TxtNoInsTmp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.BackColor = System.Drawing.Color.Transparent
        Me.Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.ForeColor = System.Drawing.Color.Blue
        Me.Label68.Location = New System.Drawing.Point(680, 42)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(52, 17)
        Me.Label68.TabIndex = 633
        Me.Label68.Text = "No_Ins"
        '
        'TxtWeightTmp
        '
        Me.TxtWeightTmp.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtWeightTmp.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtWeightTmp.Location = New System.Drawing.Point(608, 39)
        Me.TxtWeightTmp.Name = "TxtWeightTmp"
        Me.TxtWeightTmp.Size = New System.Drawing.Size(69, 23)
        Me.TxtWeightTmp.TabIndex = 632
        Me.TxtWeightTmp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.BackColor = System.Drawing.Color.Transparent
        Me.Label67.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.Color.Blue
        Me.Label67.Location = New System.Drawing.Point(553, 42)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(52, 17)
        Me.Label67.TabIndex = 631
        Me.Label67.Text = "Weight"
        '
        'TxtRateTmp
        '
        Me.TxtRateTmp.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRateTmp.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRateTmp.Location = New System.Drawing.Point(478, 39)
        Me.TxtRateTmp.Name = "TxtRateTmp"
        Me.TxtRateTmp.Size = New System.Drawing.Size(72, 23)
        Me.TxtRateTmp.TabIndex = 630
        Me.TxtRateTmp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.BackColor = System.Drawing.Color.Transparent
        Me.Label66.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.ForeColor = System.Drawing.Color.Blue
        Me.Label66.Location = New System.Drawing.Point(437, 42)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(38, 17)
        Me.Label66.TabIndex = 629
        Me.Label66.Text = "Rate"
        '
        'TxtAmountTmp
        '
        Me.TxtAmountTmp.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAmountTmp.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmountTmp.Location = New System.Drawing.Point(362, 39)
        Me.TxtAmountTmp.Name = "TxtAmountTmp"
        Me.TxtAmountTmp.Size = New System.Drawing.Size(72, 23)
        Me.TxtAmountTmp.TabIndex = 628
        Me.TxtAmountTmp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.ForeColor = System.Drawing.Color.Blue
        Me.Label65.Location = New System.Drawing.Point(303, 42)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(56, 17)
        Me.Label65.TabIndex = 627
        Me.Label65.Text = "Amount"
        '
        'DtpRecDateTmp
        '
        Me.DtpRecDateTmp.CustomFormat = "dd/MMM/yyyy"
        Me.DtpRecDateTmp.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpRecDateTmp.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpRecDateTmp.Location = New System.Drawing.Point(66, 39)
        Me.DtpRecDateTmp.Name = "DtpRecDateTmp"
        Me.DtpRecDateTmp.Size = New System.Drawing.Size(113, 23)
        Me.DtpRecDateTmp.TabIndex = 625
        '
        'TxtRecIssNoTmp
        '
        Me.TxtRecIssNoTmp.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtRecIssNoTmp.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRecIssNoTmp.Location = New System.Drawing.Point(238, 39)
        Me.TxtRecIssNoTmp.Name = "TxtRecIssNoTmp"
        Me.TxtRecIssNoTmp.Size = New System.Drawing.Size(62, 23)
        Me.TxtRecIssNoTmp.TabIndex = 624
        Me.TxtRecIssNoTmp.Text = " "
        Me.TxtRecIssNoTmp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.BackColor = System.Drawing.Color.Transparent
        Me.Label64.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.ForeColor = System.Drawing.Color.Blue
        Me.Label64.Location = New System.Drawing.Point(7, 42)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(38, 17)
        Me.Label64.TabIndex = 626
        Me.Label64.Text = "Date"
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.ColumnInfo = "10,0,0,0,0,115,Columns:"
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.Msf.ForeColor = System.Drawing.Color.Black
        Me.Msf.Location = New System.Drawing.Point(6, 67)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 23
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.Msf.Size = New System.Drawing.Size(783, 342)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 622
        '
        'LblHelp
        '
        Me.LblHelp.BackColor = System.Drawing.Color.Transparent
        Me.LblHelp.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblHelp.ForeColor = System.Drawing.Color.Blue
        Me.LblHelp.Location = New System.Drawing.Point(3, 440)
        Me.LblHelp.Name = "LblHelp"
        Me.LblHelp.Size = New System.Drawing.Size(1003, 23)
        Me.LblHelp.TabIndex = 621
        Me.LblHelp.Text = " "
        Me.LblHelp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(436, 324)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(135, 20)
        Me.TextBox1.TabIndex = 283
        Me.TextBox1.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(872, 542)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(132, 148)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 269
        Me.PictureBox1.TabStop = False
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.BackColor = System.Drawing.Color.Transparent
        Me.Label63.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.ForeColor = System.Drawing.Color.Blue
        Me.Label63.Location = New System.Drawing.Point(179, 42)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(59, 17)
        Me.Label63.TabIndex = 623
        Me.Label63.Text = "Rec_No"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.BackColor = System.Drawing.Color.Transparent
        Me.Label70.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.ForeColor = System.Drawing.Color.Blue
        Me.Label70.Location = New System.Drawing.Point(176, 8)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(65, 20)
        Me.Label70.TabIndex = 637
        Me.Label70.Text = "Sav_No"
        '
        'DataProduct
        '
        Me.DataProduct.AllowUserToDeleteRows = False
        Me.DataProduct.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataProduct.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataProduct.Location = New System.Drawing.Point(304, 234)
        Me.DataProduct.Name = "DataProduct"
        Me.DataProduct.ReadOnly = True
        Me.DataProduct.RowHeadersVisible = False
        Me.DataProduct.Size = New System.Drawing.Size(42, 18)
        Me.DataProduct.TabIndex = 490
        Me.DataProduct.Visible = False
        '
        'FrameSelfClose
        '
        Me.FrameSelfClose.BackColor = System.Drawing.Color.Transparent
        Me.FrameSelfClose.Controls.Add(Me.TxtBillNo)
        Me.FrameSelfClose.Controls.Add(Me.Label62)
        Me.FrameSelfClose.Controls.Add(Me.TxtCopper)
        Me.FrameSelfClose.Controls.Add(Me.TxtTouch)
        Me.FrameSelfClose.Controls.Add(Me.Label60)
        Me.FrameSelfClose.Controls.Add(Me.TxtAmountPrint)
        Me.FrameSelfClose.Controls.Add(Me.TxtGPureWt)
        Me.FrameSelfClose.Controls.Add(Me.Label38)
        Me.FrameSelfClose.Controls.Add(Me.TxtGTotal)
        Me.FrameSelfClose.Controls.Add(Me.TxtGNetWt)
        Me.FrameSelfClose.Controls.Add(Me.Label41)
        Me.FrameSelfClose.Controls.Add(Me.TxtGGrsWt)
        Me.FrameSelfClose.Controls.Add(Me.Label42)
        Me.FrameSelfClose.Controls.Add(Me.TxtGPcs)
        Me.FrameSelfClose.Controls.Add(Me.Label43)
        Me.FrameSelfClose.Controls.Add(Me.Label44)
        Me.FrameSelfClose.Controls.Add(Me.TxtAmt)
        Me.FrameSelfClose.Controls.Add(Me.TxtRate)
        Me.FrameSelfClose.Controls.Add(Me.Label46)
        Me.FrameSelfClose.Controls.Add(Me.TxtPureWt)
        Me.FrameSelfClose.Controls.Add(Me.TxtPurity)
        Me.FrameSelfClose.Controls.Add(Me.Label47)
        Me.FrameSelfClose.Controls.Add(Me.TxtNetWt)
        Me.FrameSelfClose.Controls.Add(Me.Label48)
        Me.FrameSelfClose.Controls.Add(Me.TxtLessWt)
        Me.FrameSelfClose.Controls.Add(Me.Label49)
        Me.FrameSelfClose.Controls.Add(Me.TxtGrosswt)
        Me.FrameSelfClose.Controls.Add(Me.Label51)
        Me.FrameSelfClose.Controls.Add(Me.TxtDetails)
        Me.FrameSelfClose.Controls.Add(Me.Label52)
        Me.FrameSelfClose.Controls.Add(Me.TxtPieces)
        Me.FrameSelfClose.Controls.Add(Me.Label53)
        Me.FrameSelfClose.Controls.Add(Me.C1FlexGrid3)
        Me.FrameSelfClose.Controls.Add(Me.Label56)
        Me.FrameSelfClose.Controls.Add(Me.Label57)
        Me.FrameSelfClose.Controls.Add(Me.Label61)
        Me.FrameSelfClose.Location = New System.Drawing.Point(5, 83)
        Me.FrameSelfClose.Name = "FrameSelfClose"
        Me.FrameSelfClose.Size = New System.Drawing.Size(788, 129)
        Me.FrameSelfClose.TabIndex = 277
        Me.FrameSelfClose.Visible = False
        '
        'TxtBillNo
        '
        Me.TxtBillNo.Location = New System.Drawing.Point(56, 10)
        Me.TxtBillNo.Name = "TxtBillNo"
        Me.TxtBillNo.Size = New System.Drawing.Size(94, 20)
        Me.TxtBillNo.TabIndex = 499
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.ForeColor = System.Drawing.Color.Blue
        Me.Label62.Location = New System.Drawing.Point(6, 14)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(37, 13)
        Me.Label62.TabIndex = 498
        Me.Label62.Text = "Bill No"
        '
        'TxtCopper
        '
        Me.TxtCopper.Location = New System.Drawing.Point(192, 68)
        Me.TxtCopper.Name = "TxtCopper"
        Me.TxtCopper.Size = New System.Drawing.Size(94, 20)
        Me.TxtCopper.TabIndex = 497
        '
        'TxtTouch
        '
        Me.TxtTouch.Location = New System.Drawing.Point(56, 68)
        Me.TxtTouch.Name = "TxtTouch"
        Me.TxtTouch.Size = New System.Drawing.Size(94, 20)
        Me.TxtTouch.TabIndex = 495
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.ForeColor = System.Drawing.Color.Blue
        Me.Label60.Location = New System.Drawing.Point(6, 72)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(38, 13)
        Me.Label60.TabIndex = 494
        Me.Label60.Text = "Touch"
        '
        'TxtAmountPrint
        '
        Me.TxtAmountPrint.BackColor = System.Drawing.Color.White
        Me.TxtAmountPrint.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmountPrint.Location = New System.Drawing.Point(333, 127)
        Me.TxtAmountPrint.Name = "TxtAmountPrint"
        Me.TxtAmountPrint.Size = New System.Drawing.Size(125, 18)
        Me.TxtAmountPrint.TabIndex = 493
        Me.TxtAmountPrint.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtAmountPrint.Visible = False
        '
        'TxtGPureWt
        '
        Me.TxtGPureWt.Enabled = False
        Me.TxtGPureWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGPureWt.Location = New System.Drawing.Point(501, 250)
        Me.TxtGPureWt.Name = "TxtGPureWt"
        Me.TxtGPureWt.Size = New System.Drawing.Size(103, 20)
        Me.TxtGPureWt.TabIndex = 231
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Blue
        Me.Label38.Location = New System.Drawing.Point(436, 254)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(65, 13)
        Me.Label38.TabIndex = 230
        Me.Label38.Text = "Tot_PureWt"
        '
        'TxtGTotal
        '
        Me.TxtGTotal.Enabled = False
        Me.TxtGTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGTotal.Location = New System.Drawing.Point(666, 250)
        Me.TxtGTotal.Name = "TxtGTotal"
        Me.TxtGTotal.Size = New System.Drawing.Size(108, 20)
        Me.TxtGTotal.TabIndex = 229
        '
        'TxtGNetWt
        '
        Me.TxtGNetWt.Enabled = False
        Me.TxtGNetWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGNetWt.Location = New System.Drawing.Point(333, 250)
        Me.TxtGNetWt.Name = "TxtGNetWt"
        Me.TxtGNetWt.Size = New System.Drawing.Size(103, 20)
        Me.TxtGNetWt.TabIndex = 227
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.Blue
        Me.Label41.Location = New System.Drawing.Point(273, 254)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(60, 13)
        Me.Label41.TabIndex = 226
        Me.Label41.Text = "Tot_NetWt"
        '
        'TxtGGrsWt
        '
        Me.TxtGGrsWt.Enabled = False
        Me.TxtGGrsWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGGrsWt.Location = New System.Drawing.Point(170, 250)
        Me.TxtGGrsWt.Name = "TxtGGrsWt"
        Me.TxtGGrsWt.Size = New System.Drawing.Size(103, 20)
        Me.TxtGGrsWt.TabIndex = 225
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Blue
        Me.Label42.Location = New System.Drawing.Point(111, 254)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(59, 13)
        Me.Label42.TabIndex = 224
        Me.Label42.Text = "Tot_GrsWt"
        '
        'TxtGPcs
        '
        Me.TxtGPcs.Enabled = False
        Me.TxtGPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtGPcs.Location = New System.Drawing.Point(53, 250)
        Me.TxtGPcs.Name = "TxtGPcs"
        Me.TxtGPcs.Size = New System.Drawing.Size(58, 20)
        Me.TxtGPcs.TabIndex = 223
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Blue
        Me.Label43.Location = New System.Drawing.Point(6, 254)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(47, 13)
        Me.Label43.TabIndex = 222
        Me.Label43.Text = "Tot_Pcs"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.Blue
        Me.Label44.Location = New System.Drawing.Point(604, 254)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(64, 13)
        Me.Label44.TabIndex = 228
        Me.Label44.Text = "Tot_amount"
        '
        'TxtAmt
        '
        Me.TxtAmt.Location = New System.Drawing.Point(616, 68)
        Me.TxtAmt.Name = "TxtAmt"
        Me.TxtAmt.Size = New System.Drawing.Size(156, 20)
        Me.TxtAmt.TabIndex = 213
        '
        'TxtRate
        '
        Me.TxtRate.Location = New System.Drawing.Point(475, 68)
        Me.TxtRate.Name = "TxtRate"
        Me.TxtRate.Size = New System.Drawing.Size(94, 20)
        Me.TxtRate.TabIndex = 211
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(435, 72)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(30, 13)
        Me.Label46.TabIndex = 210
        Me.Label46.Text = "Rate"
        '
        'TxtPureWt
        '
        Me.TxtPureWt.Location = New System.Drawing.Point(336, 68)
        Me.TxtPureWt.Name = "TxtPureWt"
        Me.TxtPureWt.Size = New System.Drawing.Size(94, 20)
        Me.TxtPureWt.TabIndex = 209
        '
        'TxtPurity
        '
        Me.TxtPurity.Location = New System.Drawing.Point(616, 37)
        Me.TxtPurity.Name = "TxtPurity"
        Me.TxtPurity.Size = New System.Drawing.Size(156, 20)
        Me.TxtPurity.TabIndex = 207
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.Blue
        Me.Label47.Location = New System.Drawing.Point(574, 41)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(33, 13)
        Me.Label47.TabIndex = 206
        Me.Label47.Text = "Purity"
        '
        'TxtNetWt
        '
        Me.TxtNetWt.Location = New System.Drawing.Point(475, 37)
        Me.TxtNetWt.Name = "TxtNetWt"
        Me.TxtNetWt.Size = New System.Drawing.Size(94, 20)
        Me.TxtNetWt.TabIndex = 205
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.Color.Blue
        Me.Label48.Location = New System.Drawing.Point(435, 41)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(38, 13)
        Me.Label48.TabIndex = 204
        Me.Label48.Text = "NetWt"
        '
        'TxtLessWt
        '
        Me.TxtLessWt.Location = New System.Drawing.Point(336, 37)
        Me.TxtLessWt.Name = "TxtLessWt"
        Me.TxtLessWt.Size = New System.Drawing.Size(94, 20)
        Me.TxtLessWt.TabIndex = 203
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.Blue
        Me.Label49.Location = New System.Drawing.Point(291, 41)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(43, 13)
        Me.Label49.TabIndex = 202
        Me.Label49.Text = "LessWt"
        '
        'TxtGrosswt
        '
        Me.TxtGrosswt.Location = New System.Drawing.Point(192, 37)
        Me.TxtGrosswt.Name = "TxtGrosswt"
        Me.TxtGrosswt.Size = New System.Drawing.Size(94, 20)
        Me.TxtGrosswt.TabIndex = 201
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Blue
        Me.Label51.Location = New System.Drawing.Point(152, 41)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(45, 13)
        Me.Label51.TabIndex = 200
        Me.Label51.Text = "Grosswt"
        '
        'TxtDetails
        '
        Me.TxtDetails.Location = New System.Drawing.Point(192, 10)
        Me.TxtDetails.Name = "TxtDetails"
        Me.TxtDetails.Size = New System.Drawing.Size(582, 20)
        Me.TxtDetails.TabIndex = 199
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.Blue
        Me.Label52.Location = New System.Drawing.Point(152, 12)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(39, 13)
        Me.Label52.TabIndex = 198
        Me.Label52.Text = "Details"
        '
        'TxtPieces
        '
        Me.TxtPieces.Location = New System.Drawing.Point(56, 37)
        Me.TxtPieces.Name = "TxtPieces"
        Me.TxtPieces.Size = New System.Drawing.Size(94, 20)
        Me.TxtPieces.TabIndex = 197
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.Color.Blue
        Me.Label53.Location = New System.Drawing.Point(6, 41)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(39, 13)
        Me.Label53.TabIndex = 196
        Me.Label53.Text = "Pieces"
        '
        'C1FlexGrid3
        '
        Me.C1FlexGrid3.AllowEditing = False
        Me.C1FlexGrid3.ColumnInfo = "10,1,0,0,0,85,Columns:"
        Me.C1FlexGrid3.Location = New System.Drawing.Point(6, 93)
        Me.C1FlexGrid3.Name = "C1FlexGrid3"
        Me.C1FlexGrid3.Rows.DefaultSize = 17
        Me.C1FlexGrid3.Size = New System.Drawing.Size(768, 153)
        Me.C1FlexGrid3.TabIndex = 193
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.Color.Blue
        Me.Label56.Location = New System.Drawing.Point(291, 72)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(43, 13)
        Me.Label56.TabIndex = 208
        Me.Label56.Text = "PureWt"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.Color.Blue
        Me.Label57.Location = New System.Drawing.Point(574, 72)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(43, 13)
        Me.Label57.TabIndex = 212
        Me.Label57.Text = "Amount"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.ForeColor = System.Drawing.Color.Blue
        Me.Label61.Location = New System.Drawing.Point(152, 72)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(41, 13)
        Me.Label61.TabIndex = 496
        Me.Label61.Text = "Copper"
        '
        'PhotoPictureLogo
        '
        Me.PhotoPictureLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPictureLogo.Image = CType(resources.GetObject("PhotoPictureLogo.Image"), System.Drawing.Image)
        Me.PhotoPictureLogo.Location = New System.Drawing.Point(664, 202)
        Me.PhotoPictureLogo.Name = "PhotoPictureLogo"
        Me.PhotoPictureLogo.Size = New System.Drawing.Size(132, 131)
        Me.PhotoPictureLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPictureLogo.TabIndex = 269
        Me.PhotoPictureLogo.TabStop = False
        Me.PhotoPictureLogo.Visible = False
        '
        'PhotoSignature1
        '
        Me.PhotoSignature1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoSignature1.Image = CType(resources.GetObject("PhotoSignature1.Image"), System.Drawing.Image)
        Me.PhotoSignature1.Location = New System.Drawing.Point(595, 218)
        Me.PhotoSignature1.Name = "PhotoSignature1"
        Me.PhotoSignature1.Size = New System.Drawing.Size(132, 131)
        Me.PhotoSignature1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoSignature1.TabIndex = 266
        Me.PhotoSignature1.TabStop = False
        Me.PhotoSignature1.Visible = False
        '
        'PhotoSignature
        '
        Me.PhotoSignature.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoSignature.Image = CType(resources.GetObject("PhotoSignature.Image"), System.Drawing.Image)
        Me.PhotoSignature.Location = New System.Drawing.Point(595, 218)
        Me.PhotoSignature.Name = "PhotoSignature"
        Me.PhotoSignature.Size = New System.Drawing.Size(132, 131)
        Me.PhotoSignature.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoSignature.TabIndex = 264
        Me.PhotoSignature.TabStop = False
        '
        'cmdSignclear
        '
        Me.cmdSignclear.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdSignclear.AutoEllipsis = True
        Me.cmdSignclear.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdSignclear.BackColor = System.Drawing.Color.LightGray
        Me.cmdSignclear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSignclear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSignclear.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdSignclear.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdSignclear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSignclear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSignclear.ForeColor = System.Drawing.Color.Blue
        Me.cmdSignclear.Image = CType(resources.GetObject("cmdSignclear.Image"), System.Drawing.Image)
        Me.cmdSignclear.Location = New System.Drawing.Point(729, 320)
        Me.cmdSignclear.Name = "cmdSignclear"
        Me.cmdSignclear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSignclear.Size = New System.Drawing.Size(53, 29)
        Me.cmdSignclear.TabIndex = 263
        Me.cmdSignclear.Text = "Clear"
        Me.cmdSignclear.UseVisualStyleBackColor = False
        '
        'cmdSignSnap
        '
        Me.cmdSignSnap.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdSignSnap.AutoEllipsis = True
        Me.cmdSignSnap.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdSignSnap.BackColor = System.Drawing.Color.LightGray
        Me.cmdSignSnap.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSignSnap.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSignSnap.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdSignSnap.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.cmdSignSnap.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    End Sub
End Class
