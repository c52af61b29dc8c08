Partial Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSavNewSavings))
        cmdphotoprint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        cmdphotoprint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmdphotoprint.ForeColor = System.Drawing.Color.Blue
        cmdphotoprint.Location = New System.Drawing.Point(111, 20)
        cmdphotoprint.Name = "cmdphotoprint"
        cmdphotoprint.Size = New System.Drawing.Size(14, 79)
        cmdphotoprint.TabIndex = 251
        cmdphotoprint.Text = "PRINT"
        cmdphotoprint.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Label30.AutoSize = True
        Label30.BackColor = System.Drawing.Color.Transparent
        Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label30.ForeColor = System.Drawing.Color.Blue
        Label30.Location = New System.Drawing.Point(5, 83)
        Label30.Name = "Label30"
        Label30.Size = New System.Drawing.Size(38, 13)
        Label30.TabIndex = 250
        Label30.Text = "Height"
        '
        'Label29
        '
        Label29.AutoSize = True
        Label29.BackColor = System.Drawing.Color.Transparent
        Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label29.ForeColor = System.Drawing.Color.Blue
        Label29.Location = New System.Drawing.Point(5, 63)
        Label29.Name = "Label29"
        Label29.Size = New System.Drawing.Size(35, 13)
        Label29.TabIndex = 249
        Label29.Text = "Width"
        '
        'Label28
        '
        Label28.AutoSize = True
        Label28.BackColor = System.Drawing.Color.Transparent
        Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label28.ForeColor = System.Drawing.Color.Blue
        Label28.Location = New System.Drawing.Point(5, 43)
        Label28.Name = "Label28"
        Label28.Size = New System.Drawing.Size(25, 13)
        Label28.TabIndex = 248
        Label28.Text = "Left"
        '
        'Label27
        '
        Label27.AutoSize = True
        Label27.BackColor = System.Drawing.Color.Transparent
        Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label27.ForeColor = System.Drawing.Color.Blue
        Label27.Location = New System.Drawing.Point(5, 21)
        Label27.Name = "Label27"
        Label27.Size = New System.Drawing.Size(26, 13)
        Label27.TabIndex = 247
        Label27.Text = "Top"
        '
        'Label25
        '
        Label25.AutoSize = True
        Label25.BackColor = System.Drawing.Color.Transparent
        Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label25.ForeColor = System.Drawing.Color.Blue
        Label25.Location = New System.Drawing.Point(8, 1)
        Label25.Name = "Label25"
        Label25.Size = New System.Drawing.Size(114, 13)
        Label25.TabIndex = 246
        Label25.Text = "Picture Printer Settings"
        '
        'RadioOnline
        '
        RadioOnline.AutoSize = True
        RadioOnline.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        RadioOnline.ForeColor = System.Drawing.Color.Blue
        RadioOnline.Location = New System.Drawing.Point(149, 32)
        RadioOnline.Name = "RadioOnline"
        RadioOnline.Size = New System.Drawing.Size(55, 17)
        RadioOnline.TabIndex = 64
        RadioOnline.Text = "Online"
        RadioOnline.UseVisualStyleBackColor = True
        '
        'RadioCredit
        '
        RadioCredit.AutoSize = True
        RadioCredit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        RadioCredit.ForeColor = System.Drawing.Color.Blue
        RadioCredit.Location = New System.Drawing.Point(149, 5)
        RadioCredit.Name = "RadioCredit"
        RadioCredit.Size = New System.Drawing.Size(74, 17)
        RadioCredit.TabIndex = 63
        RadioCredit.Text = "CreditCard"
        RadioCredit.UseVisualStyleBackColor = True
        '
        'RadioMO
        '
        RadioMO.AutoSize = True
        RadioMO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        RadioMO.ForeColor = System.Drawing.Color.Blue
        RadioMO.Location = New System.Drawing.Point(81, 5)
        RadioMO.Name = "RadioMO"
        RadioMO.Size = New System.Drawing.Size(42, 17)
        RadioMO.TabIndex = 62
        RadioMO.Text = "MO"
        RadioMO.UseVisualStyleBackColor = True
        '
        'RadioDD
        '
        RadioDD.AutoSize = True
        RadioDD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        RadioDD.ForeColor = System.Drawing.Color.Blue
        RadioDD.Location = New System.Drawing.Point(81, 32)
        RadioDD.Name = "RadioDD"
        RadioDD.Size = New System.Drawing.Size(41, 17)
        RadioDD.TabIndex = 61
        RadioDD.Text = "DD"
        RadioDD.UseVisualStyleBackColor = True
        '
        'DtpMaturity
        '
        DtpMaturity.CustomFormat = "dd/MMM/yyyy"
        DtpMaturity.Enabled = False
        DtpMaturity.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DtpMaturity.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        DtpMaturity.Location = New System.Drawing.Point(262, 367)
        DtpMaturity.Name = "DtpMaturity"
        DtpMaturity.Size = New System.Drawing.Size(53, 21)
        DtpMaturity.TabIndex = 252
        DtpMaturity.Visible = False
        '
        'FrameColl
        '
        FrameColl.Controls.Add(CboIntroducerSavNo)
        FrameColl.Controls.Add(Label89)
        FrameColl.Controls.Add(ChkNewCustomer)
        FrameColl.Controls.Add(TxtCloseSavNo)
        FrameColl.Controls.Add(Label55)
        FrameColl.Controls.Add(CboRemain)
        FrameColl.Controls.Add(Label54)
        FrameColl.Controls.Add(Label45)
        FrameColl.Controls.Add(CboRecdType)
        FrameColl.Controls.Add(ChkGift)
        FrameColl.Controls.Add(TxtToDay)
        FrameColl.Controls.Add(Label34)
        FrameColl.Controls.Add(TxtFromDay)
        FrameColl.Controls.Add(Label33)
        FrameColl.Controls.Add(CboCollDay)
        FrameColl.Controls.Add(Label32)
        FrameColl.Location = New System.Drawing.Point(111, 221)
        FrameColl.Name = "FrameColl"
        FrameColl.Size = New System.Drawing.Size(235, 183)
        FrameColl.TabIndex = 251
        FrameColl.Visible = False
        '
        'CboIntroducerSavNo
        '
        CboIntroducerSavNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboIntroducerSavNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        CboIntroducerSavNo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboIntroducerSavNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        CboIntroducerSavNo.FormattingEnabled = True
        CboIntroducerSavNo.Location = New System.Drawing.Point(64, 123)
        CboIntroducerSavNo.Name = "CboIntroducerSavNo"
        CboIntroducerSavNo.Size = New System.Drawing.Size(164, 21)
        CboIntroducerSavNo.TabIndex = 505
        '
        'Label89
        '
        Label89.AutoSize = True
        Label89.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label89.ForeColor = System.Drawing.Color.Blue
        Label89.Location = New System.Drawing.Point(3, 127)
        Label89.Name = "Label89"
        Label89.Size = New System.Drawing.Size(55, 13)
        Label89.TabIndex = 504
        Label89.Text = "Int.SavNo"
        '
        'ChkNewCustomer
        '
        ChkNewCustomer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChkNewCustomer.ForeColor = System.Drawing.Color.Blue
        ChkNewCustomer.Location = New System.Drawing.Point(137, 9)
        ChkNewCustomer.Name = "ChkNewCustomer"
        ChkNewCustomer.Size = New System.Drawing.Size(93, 18)
        ChkNewCustomer.TabIndex = 503
        ChkNewCustomer.Text = "NewCustomer"
        ChkNewCustomer.TextAlign = System.Drawing.ContentAlignment.TopCenter
        ChkNewCustomer.UseVisualStyleBackColor = True
        '
        'TxtCloseSavNo
        '
        TxtCloseSavNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtCloseSavNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtCloseSavNo.Location = New System.Drawing.Point(65, 7)
        TxtCloseSavNo.Name = "TxtCloseSavNo"
        TxtCloseSavNo.Size = New System.Drawing.Size(70, 22)
        TxtCloseSavNo.TabIndex = 502
        TxtCloseSavNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label55
        '
        Label55.AutoSize = True
        Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label55.ForeColor = System.Drawing.Color.Blue
        Label55.Location = New System.Drawing.Point(3, 12)
        Label55.Name = "Label55"
        Label55.Size = New System.Drawing.Size(66, 13)
        Label55.TabIndex = 501
        Label55.Text = "CloseSavNo"
        '
        'CboRemain
        '
        CboRemain.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboRemain.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboRemain.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboRemain.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboRemain.FormattingEnabled = True
        CboRemain.Location = New System.Drawing.Point(64, 153)
        CboRemain.Name = "CboRemain"
        CboRemain.Size = New System.Drawing.Size(70, 21)
        CboRemain.TabIndex = 500
        '
        'Label54
        '
        Label54.AutoSize = True
        Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label54.ForeColor = System.Drawing.Color.Blue
        Label54.Location = New System.Drawing.Point(3, 157)
        Label54.Name = "Label54"
        Label54.Size = New System.Drawing.Size(43, 13)
        Label54.TabIndex = 499
        Label54.Text = "Remain"
        '
        'Label45
        '
        Label45.AutoSize = True
        Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label45.ForeColor = System.Drawing.Color.Blue
        Label45.Location = New System.Drawing.Point(3, 99)
        Label45.Name = "Label45"
        Label45.Size = New System.Drawing.Size(57, 13)
        Label45.TabIndex = 498
        Label45.Text = "RecdType"
        '
        'CboRecdType
        '
        CboRecdType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboRecdType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboRecdType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboRecdType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboRecdType.FormattingEnabled = True
        CboRecdType.Location = New System.Drawing.Point(64, 95)
        CboRecdType.Name = "CboRecdType"
        CboRecdType.Size = New System.Drawing.Size(164, 21)
        CboRecdType.TabIndex = 497
        '
        'ChkGift
        '
        ChkGift.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChkGift.ForeColor = System.Drawing.Color.Blue
        ChkGift.Location = New System.Drawing.Point(137, 155)
        ChkGift.Name = "ChkGift"
        ChkGift.Size = New System.Drawing.Size(93, 18)
        ChkGift.TabIndex = 270
        ChkGift.Text = "GIFT ISSUED"
        ChkGift.TextAlign = System.Drawing.ContentAlignment.TopCenter
        ChkGift.UseVisualStyleBackColor = True
        '
        'TxtToDay
        '
        TxtToDay.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtToDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtToDay.Location = New System.Drawing.Point(177, 66)
        TxtToDay.Name = "TxtToDay"
        TxtToDay.Size = New System.Drawing.Size(52, 22)
        TxtToDay.TabIndex = 197
        TxtToDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label34
        '
        Label34.AutoSize = True
        Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label34.ForeColor = System.Drawing.Color.Blue
        Label34.Location = New System.Drawing.Point(134, 71)
        Label34.Name = "Label34"
        Label34.Size = New System.Drawing.Size(42, 13)
        Label34.TabIndex = 196
        Label34.Text = "To Day"
        '
        'TxtFromDay
        '
        TxtFromDay.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtFromDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtFromDay.Location = New System.Drawing.Point(65, 66)
        TxtFromDay.Name = "TxtFromDay"
        TxtFromDay.Size = New System.Drawing.Size(70, 22)
        TxtFromDay.TabIndex = 195
        TxtFromDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label33
        '
        Label33.AutoSize = True
        Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label33.ForeColor = System.Drawing.Color.Blue
        Label33.Location = New System.Drawing.Point(3, 71)
        Label33.Name = "Label33"
        Label33.Size = New System.Drawing.Size(52, 13)
        Label33.TabIndex = 194
        Label33.Text = "From Day"
        '
        'CboCollDay
        '
        CboCollDay.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboCollDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboCollDay.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboCollDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboCollDay.FormattingEnabled = True
        CboCollDay.Location = New System.Drawing.Point(65, 37)
        CboCollDay.Name = "CboCollDay"
        CboCollDay.Size = New System.Drawing.Size(164, 23)
        CboCollDay.TabIndex = 193
        '
        'Label32
        '
        Label32.AutoSize = True
        Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label32.ForeColor = System.Drawing.Color.Blue
        Label32.Location = New System.Drawing.Point(3, 42)
        Label32.Name = "Label32"
        Label32.Size = New System.Drawing.Size(55, 13)
        Label32.TabIndex = 192
        Label32.Text = "WeekDay"
        '
        'Label50
        '
        Label50.AutoSize = True
        Label50.BackColor = System.Drawing.Color.Transparent
        Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label50.ForeColor = System.Drawing.Color.Blue
        Label50.Location = New System.Drawing.Point(141, 39)
        Label50.Name = "Label50"
        Label50.Size = New System.Drawing.Size(47, 13)
        Label50.TabIndex = 188
        Label50.Text = "Rec_No"
        '
        'RadioCheque
        '
        RadioCheque.AutoSize = True
        RadioCheque.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        RadioCheque.ForeColor = System.Drawing.Color.Blue
        RadioCheque.Location = New System.Drawing.Point(3, 32)
        RadioCheque.Name = "RadioCheque"
        RadioCheque.Size = New System.Drawing.Size(62, 17)
        RadioCheque.TabIndex = 60
        RadioCheque.Text = "Cheque"
        RadioCheque.UseVisualStyleBackColor = True
        '
        'RadioCash
        '
        RadioCash.AutoSize = True
        RadioCash.Checked = True
        RadioCash.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        RadioCash.ForeColor = System.Drawing.Color.Blue
        RadioCash.Location = New System.Drawing.Point(3, 5)
        RadioCash.Name = "RadioCash"
        RadioCash.Size = New System.Drawing.Size(49, 17)
        RadioCash.TabIndex = 59
        RadioCash.TabStop = True
        RadioCash.Text = "Cash"
        RadioCash.UseVisualStyleBackColor = True
        '
        'lblUserName
        '
        lblUserName.BackColor = System.Drawing.Color.Transparent
        lblUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblUserName.ForeColor = System.Drawing.Color.Blue
        lblUserName.Location = New System.Drawing.Point(351, 409)
        lblUserName.Name = "lblUserName"
        lblUserName.Size = New System.Drawing.Size(19, 21)
        lblUserName.TabIndex = 131
        lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        lblUserName.Visible = False
        '
        'TxtNo_Ins
        '
        TxtNo_Ins.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtNo_Ins.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtNo_Ins.Location = New System.Drawing.Point(166, 488)
        TxtNo_Ins.Name = "TxtNo_Ins"
        TxtNo_Ins.Size = New System.Drawing.Size(28, 20)
        TxtNo_Ins.TabIndex = 122
        TxtNo_Ins.Text = "1"
        TxtNo_Ins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Label11.AutoSize = True
        Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label11.ForeColor = System.Drawing.Color.Blue
        Label11.Location = New System.Drawing.Point(147, 491)
        Label11.Name = "Label11"
        Label11.Size = New System.Drawing.Size(21, 13)
        Label11.TabIndex = 121
        Label11.Text = "Ins"
        '
        'CboSavNo
        '
        CboSavNo.BackColor = System.Drawing.Color.WhiteSmoke
        CboSavNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        CboSavNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboSavNo.FormattingEnabled = True
        CboSavNo.Location = New System.Drawing.Point(68, 373)
        CboSavNo.Name = "CboSavNo"
        CboSavNo.Size = New System.Drawing.Size(11, 21)
        CboSavNo.TabIndex = 119
        CboSavNo.Visible = False
        '
        'TxtWeight
        '
        TxtWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtWeight.Location = New System.Drawing.Point(68, 488)
        TxtWeight.Name = "TxtWeight"
        TxtWeight.Size = New System.Drawing.Size(81, 20)
        TxtWeight.TabIndex = 120
        TxtWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Label6.AutoSize = True
        Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label6.ForeColor = System.Drawing.Color.Blue
        Label6.Location = New System.Drawing.Point(4, 490)
        Label6.Name = "Label6"
        Label6.Size = New System.Drawing.Size(41, 13)
        Label6.TabIndex = 117
        Label6.Text = "Weight"
        '
        'TxtRemarks
        '
        TxtRemarks.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtRemarks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtRemarks.Location = New System.Drawing.Point(68, 462)
        TxtRemarks.Name = "TxtRemarks"
        TxtRemarks.Size = New System.Drawing.Size(126, 20)
        TxtRemarks.TabIndex = 116
        '
        'Label4
        '
        Label4.AutoSize = True
        Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label4.ForeColor = System.Drawing.Color.Blue
        Label4.Location = New System.Drawing.Point(4, 466)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(49, 13)
        Label4.TabIndex = 115
        Label4.Text = "Remarks"
        '
        'Label3
        '
        Label3.AutoSize = True
        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label3.ForeColor = System.Drawing.Color.Blue
        Label3.Location = New System.Drawing.Point(193, 376)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(43, 13)
        Label3.TabIndex = 113
        Label3.Text = "Amount"
        '
        'PanelSavMaster
        '
        PanelSavMaster.BackColor = System.Drawing.Color.Transparent
        PanelSavMaster.Controls.Add(MsfAdvance)
        PanelSavMaster.Controls.Add(FrameCreditCard)
        PanelSavMaster.Controls.Add(cmdPwdClear)
        PanelSavMaster.Controls.Add(FrameBank)
        PanelSavMaster.Controls.Add(FrameView)
        PanelSavMaster.Controls.Add(DataProduct)
        PanelSavMaster.Controls.Add(FrameSelfClose)
        PanelSavMaster.Controls.Add(PhotoPictureLogo)
        PanelSavMaster.Controls.Add(PhotoPicture1)
        PanelSavMaster.Controls.Add(PhotoSignature1)
        PanelSavMaster.Controls.Add(PhotoSignature)
        PanelSavMaster.Controls.Add(cmdSignclear)
        PanelSavMaster.Controls.Add(cmdSignSnap)
        PanelSavMaster.Controls.Add(cmdSignCamara)
        PanelSavMaster.Controls.Add(cmdSignFile)
        PanelSavMaster.Controls.Add(FrameColl)
        PanelSavMaster.Controls.Add(cboAgent)
        PanelSavMaster.Controls.Add(Panel1)
        PanelSavMaster.Controls.Add(cmdPictureUpdate)
        PanelSavMaster.Controls.Add(Label22)
        PanelSavMaster.Controls.Add(cboDubSavNo)
        PanelSavMaster.Controls.Add(cmdPictSet)
        PanelSavMaster.Controls.Add(cmdphotoclear)
        PanelSavMaster.Controls.Add(cmdSnap)
        PanelSavMaster.Controls.Add(cmdCamara)
        PanelSavMaster.Controls.Add(cmdFile)
        PanelSavMaster.Controls.Add(PhotoPicture)
        PanelSavMaster.Controls.Add(CboIntroducer)
        PanelSavMaster.Controls.Add(CmdName)
        PanelSavMaster.Controls.Add(Label16)
        PanelSavMaster.Controls.Add(Label17)
        PanelSavMaster.Controls.Add(TxtPortNo)
        PanelSavMaster.Controls.Add(TxtNodeNo)
        PanelSavMaster.Controls.Add(cbohome)
        PanelSavMaster.Controls.Add(TxtInterestPer)
        PanelSavMaster.Controls.Add(TxtIntAmount)
        PanelSavMaster.Controls.Add(Label15)
        PanelSavMaster.Controls.Add(Label12)
        PanelSavMaster.Controls.Add(CboScheme)
        PanelSavMaster.Controls.Add(CboBranch)
        PanelSavMaster.Controls.Add(PanelColMode)
        PanelSavMaster.Controls.Add(Label26)
        PanelSavMaster.Controls.Add(TxtNo_Ins)
        PanelSavMaster.Controls.Add(TxtWeight)
        PanelSavMaster.Controls.Add(Label6)
        PanelSavMaster.Controls.Add(TxtRemarks)
        PanelSavMaster.Controls.Add(Label2)
        PanelSavMaster.Controls.Add(Label1)
        PanelSavMaster.Controls.Add(CboCashCounter)
        PanelSavMaster.Controls.Add(LstAdd)
        PanelSavMaster.Controls.Add(cusflx)
        PanelSavMaster.Controls.Add(LstAll)
        PanelSavMaster.Controls.Add(Label13)
        PanelSavMaster.Controls.Add(Txtmonths)
        PanelSavMaster.Controls.Add(cmdNew)
        PanelSavMaster.Controls.Add(Label18)
        PanelSavMaster.Controls.Add(cmdfocus)
        PanelSavMaster.Controls.Add(cmdlostfocus)
        PanelSavMaster.Controls.Add(cmdCloseCamara)
        PanelSavMaster.Controls.Add(Label14)
        PanelSavMaster.Controls.Add(ChkRestrict)
        PanelSavMaster.Controls.Add(CboMacSavNo)
        PanelSavMaster.Controls.Add(Label35)
        PanelSavMaster.Controls.Add(ChkBalance)
        PanelSavMaster.Controls.Add(cmdNewAddress)
        PanelSavMaster.Controls.Add(Label36)
        PanelSavMaster.Controls.Add(cmdCell)
        PanelSavMaster.Controls.Add(TxtCellSearch)
        PanelSavMaster.Controls.Add(Label37)
        PanelSavMaster.Controls.Add(cmdSignCloseCamara)
        PanelSavMaster.Controls.Add(Label20)
        PanelSavMaster.Controls.Add(CmdPrint)
        PanelSavMaster.Controls.Add(Label40)
        PanelSavMaster.Controls.Add(CboStaff)
        PanelSavMaster.Controls.Add(Label11)
        PanelSavMaster.Controls.Add(lblMaturityDates)
        PanelSavMaster.Controls.Add(TxtIDProof)
        PanelSavMaster.Controls.Add(Label4)
        PanelSavMaster.Controls.Add(Label58)
        PanelSavMaster.Controls.Add(ChkBranch)
        PanelSavMaster.Controls.Add(Label19)
        PanelSavMaster.Controls.Add(TxtIDDetails)
        PanelSavMaster.Controls.Add(cbocollectiontype)
        PanelSavMaster.Controls.Add(TxtAmount)
        PanelSavMaster.Controls.Add(DtpMaturity)
        PanelSavMaster.Controls.Add(FrameCollection)
        PanelSavMaster.Controls.Add(LblLineName)
        PanelSavMaster.Controls.Add(lblUserCode)
        PanelSavMaster.Controls.Add(lblUserName)
        PanelSavMaster.Controls.Add(CboSavNo)
        PanelSavMaster.Controls.Add(TxtNominee)
        PanelSavMaster.Controls.Add(Label76)
        PanelSavMaster.Controls.Add(CboNomineeType)
        PanelSavMaster.Controls.Add(Label3)
        PanelSavMaster.Controls.Add(Label59)
        PanelSavMaster.Controls.Add(Label78)
        PanelSavMaster.Controls.Add(TxtIFSCCode)
        PanelSavMaster.Controls.Add(TxtBankAcNo)
        PanelSavMaster.Controls.Add(CboBankName)
        PanelSavMaster.Controls.Add(Label79)
        PanelSavMaster.Controls.Add(Label80)
        PanelSavMaster.Controls.Add(Label88)
        PanelSavMaster.Controls.Add(TxtMaturityDays)
        PanelSavMaster.Enabled = False
        PanelSavMaster.Location = New System.Drawing.Point(0, 62)
        PanelSavMaster.Name = "PanelSavMaster"
        PanelSavMaster.Size = New System.Drawing.Size(1020, 685)
        PanelSavMaster.TabIndex = 196
        '
        'MsfAdvance
        '
        MsfAdvance.BackColor = System.Drawing.Color.PowderBlue
        MsfAdvance.ColumnInfo = "7,1,0,0,0,100,Columns:"
        MsfAdvance.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        MsfAdvance.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        MsfAdvance.Location = New System.Drawing.Point(2, 67)
        MsfAdvance.Name = "MsfAdvance"
        MsfAdvance.Rows.DefaultSize = 20
        MsfAdvance.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        MsfAdvance.Size = New System.Drawing.Size(79, 24)
        MsfAdvance.StyleInfo = resources.GetString("MsfAdvance.StyleInfo")
        MsfAdvance.TabIndex = 720
        MsfAdvance.Visible = False
        '
        'FrameCreditCard
        '
        FrameCreditCard.Controls.Add(Label243)
        FrameCreditCard.Controls.Add(TxtCardDet)
        FrameCreditCard.Controls.Add(TxtCreditCardCharge)
        FrameCreditCard.Controls.Add(TxtCreditCardCharges)
        FrameCreditCard.Controls.Add(TxtCreditCardTotNos)
        FrameCreditCard.Controls.Add(Label81)
        FrameCreditCard.Controls.Add(TxtCreditCardTotAmt)
        FrameCreditCard.Controls.Add(Label82)
        FrameCreditCard.Controls.Add(Label83)
        FrameCreditCard.Controls.Add(TxtRoundOff)
        FrameCreditCard.Controls.Add(ListView3)
        FrameCreditCard.Controls.Add(LstCreditCard)
        FrameCreditCard.Controls.Add(Label84)
        FrameCreditCard.Controls.Add(TxtCreditCardNo)
        FrameCreditCard.Controls.Add(TxtCreditCardAmt)
        FrameCreditCard.Controls.Add(CboCreditCard)
        FrameCreditCard.Controls.Add(Label85)
        FrameCreditCard.Controls.Add(Label87)
        FrameCreditCard.Controls.Add(Label86)
        FrameCreditCard.Location = New System.Drawing.Point(34, 102)
        FrameCreditCard.Name = "FrameCreditCard"
        FrameCreditCard.Size = New System.Drawing.Size(397, 210)
        FrameCreditCard.TabIndex = 700
        FrameCreditCard.TabStop = False
        FrameCreditCard.Visible = False
        '
        'Label243
        '
        Label243.AutoSize = True
        Label243.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label243.ForeColor = System.Drawing.Color.Blue
        Label243.Location = New System.Drawing.Point(4, 7)
        Label243.Name = "Label243"
        Label243.Size = New System.Drawing.Size(39, 13)
        Label243.TabIndex = 531
        Label243.Text = "Details"
        '
        'TxtCardDet
        '
        TxtCardDet.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtCardDet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtCardDet.Location = New System.Drawing.Point(64, 3)
        TxtCardDet.Name = "TxtCardDet"
        TxtCardDet.Size = New System.Drawing.Size(328, 20)
        TxtCardDet.TabIndex = 530
        '
        'TxtCreditCardCharge
        '
        TxtCreditCardCharge.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtCreditCardCharge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtCreditCardCharge.Location = New System.Drawing.Point(198, 54)
        TxtCreditCardCharge.Name = "TxtCreditCardCharge"
        TxtCreditCardCharge.Size = New System.Drawing.Size(56, 20)
        TxtCreditCardCharge.TabIndex = 526
        TxtCreditCardCharge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCreditCardCharges
        '
        TxtCreditCardCharges.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtCreditCardCharges.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtCreditCardCharges.Location = New System.Drawing.Point(154, 185)
        TxtCreditCardCharges.Name = "TxtCreditCardCharges"
        TxtCreditCardCharges.Size = New System.Drawing.Size(99, 20)
        TxtCreditCardCharges.TabIndex = 524
        TxtCreditCardCharges.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCreditCardTotNos
        '
        TxtCreditCardTotNos.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtCreditCardTotNos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtCreditCardTotNos.Location = New System.Drawing.Point(64, 185)
        TxtCreditCardTotNos.Name = "TxtCreditCardTotNos"
        TxtCreditCardTotNos.Size = New System.Drawing.Size(50, 20)
        TxtCreditCardTotNos.TabIndex = 522
        TxtCreditCardTotNos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label81
        '
        Label81.AutoSize = True
        Label81.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label81.ForeColor = System.Drawing.Color.Blue
        Label81.Location = New System.Drawing.Point(5, 188)
        Label81.Name = "Label81"
        Label81.Size = New System.Drawing.Size(53, 13)
        Label81.TabIndex = 523
        Label81.Text = "Total Nos"
        '
        'TxtCreditCardTotAmt
        '
        TxtCreditCardTotAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtCreditCardTotAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtCreditCardTotAmt.Location = New System.Drawing.Point(292, 185)
        TxtCreditCardTotAmt.Name = "TxtCreditCardTotAmt"
        TxtCreditCardTotAmt.Size = New System.Drawing.Size(101, 20)
        TxtCreditCardTotAmt.TabIndex = 520
        TxtCreditCardTotAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label82
        '
        Label82.AutoSize = True
        Label82.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label82.ForeColor = System.Drawing.Color.Blue
        Label82.Location = New System.Drawing.Point(252, 188)
        Label82.Name = "Label82"
        Label82.Size = New System.Drawing.Size(43, 13)
        Label82.TabIndex = 521
        Label82.Text = "Amount"
        '
        'Label83
        '
        Label83.AutoSize = True
        Label83.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label83.ForeColor = System.Drawing.Color.Blue
        Label83.Location = New System.Drawing.Point(111, 188)
        Label83.Name = "Label83"
        Label83.Size = New System.Drawing.Size(46, 13)
        Label83.TabIndex = 525
        Label83.Text = "Charges"
        '
        'TxtRoundOff
        '
        TxtRoundOff.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtRoundOff.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        TxtRoundOff.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtRoundOff.Location = New System.Drawing.Point(116, 150)
        TxtRoundOff.Name = "TxtRoundOff"
        TxtRoundOff.Size = New System.Drawing.Size(138, 29)
        TxtRoundOff.TabIndex = 519
        TxtRoundOff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        TxtRoundOff.Visible = False
        '
        'ListView3
        '
        ListView3.AllowColumnReorder = True
        ListView3.AllowDrop = True
        ListView3.AutoArrange = False
        ListView3.BackColor = System.Drawing.Color.White
        ListView3.BackgroundImageTiled = True
        ListView3.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ListView3.ForeColor = System.Drawing.Color.Black
        ListView3.FullRowSelect = True
        ListView3.GridLines = True
        ListView3.LabelEdit = True
        ListView3.Location = New System.Drawing.Point(-187, 20)
        ListView3.MultiSelect = False
        ListView3.Name = "ListView3"
        ListView3.Size = New System.Drawing.Size(96, 105)
        ListView3.TabIndex = 63
        ListView3.UseCompatibleStateImageBehavior = False
        ListView3.View = System.Windows.Forms.View.Details
        ListView3.Visible = False
        '
        'LstCreditCard
        '
        LstCreditCard.AllowColumnReorder = True
        LstCreditCard.AllowDrop = True
        LstCreditCard.AutoArrange = False
        LstCreditCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        LstCreditCard.BackgroundImageTiled = True
        LstCreditCard.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LstCreditCard.ForeColor = System.Drawing.Color.Black
        LstCreditCard.FullRowSelect = True
        LstCreditCard.GridLines = True
        LstCreditCard.LabelEdit = True
        LstCreditCard.Location = New System.Drawing.Point(5, 75)
        LstCreditCard.MultiSelect = False
        LstCreditCard.Name = "LstCreditCard"
        LstCreditCard.Size = New System.Drawing.Size(388, 109)
        LstCreditCard.TabIndex = 58
        LstCreditCard.UseCompatibleStateImageBehavior = False
        LstCreditCard.View = System.Windows.Forms.View.Details
        '
        'Label84
        '
        Label84.AutoSize = True
        Label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label84.ForeColor = System.Drawing.Color.Blue
        Label84.Location = New System.Drawing.Point(5, 58)
        Label84.Name = "Label84"
        Label84.Size = New System.Drawing.Size(43, 13)
        Label84.TabIndex = 57
        Label84.Text = "CardNo"
        '
        'TxtCreditCardNo
        '
        TxtCreditCardNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtCreditCardNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtCreditCardNo.Location = New System.Drawing.Point(64, 54)
        TxtCreditCardNo.Name = "TxtCreditCardNo"
        TxtCreditCardNo.Size = New System.Drawing.Size(103, 20)
        TxtCreditCardNo.TabIndex = 54
        TxtCreditCardNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCreditCardAmt
        '
        TxtCreditCardAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        TxtCreditCardAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TxtCreditCardAmt.Location = New System.Drawing.Point(292, 54)
        TxtCreditCardAmt.Name = "TxtCreditCardAmt"
        TxtCreditCardAmt.Size = New System.Drawing.Size(101, 20)
        TxtCreditCardAmt.TabIndex = 51
        TxtCreditCardAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CboCreditCard
        '
        CboCreditCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboCreditCard.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        CboCreditCard.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboCreditCard.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboCreditCard.FormattingEnabled = True
        CboCreditCard.Location = New System.Drawing.Point(64, 28)
        CboCreditCard.Name = "CboCreditCard"
        CboCreditCard.Size = New System.Drawing.Size(328, 21)
        CboCreditCard.TabIndex = 49
        '
        'Label85
        '
        Label85.AutoSize = True
        Label85.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label85.ForeColor = System.Drawing.Color.Blue
        Label85.Location = New System.Drawing.Point(252, 58)
        Label85.Name = "Label85"
        Label85.Size = New System.Drawing.Size(43, 13)
        Label85.TabIndex = 55
        Label85.Text = "Amount"
        '
        'Label87
        '
        Label87.AutoSize = True
        Label87.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label87.ForeColor = System.Drawing.Color.Blue
        Label87.Location = New System.Drawing.Point(166, 58)
        Label87.Name = "Label87"
        Label87.Size = New System.Drawing.Size(36, 13)
        Label87.TabIndex = 527
        Label87.Text = "Comm"
        '
        'Label86
        '
        Label86.AutoSize = True
        Label86.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label86.ForeColor = System.Drawing.Color.Blue
        Label86.Location = New System.Drawing.Point(5, 32)
        Label86.Name = "Label86"
        Label86.Size = New System.Drawing.Size(60, 13)
        Label86.TabIndex = 56
        Label86.Text = "Card Name"
        '
        'FrameBank
        '
        FrameBank.Controls.Add(TxtBankcharges)
        FrameBank.Controls.Add(CboChequeBank)
        FrameBank.Controls.Add(LstSales)
        FrameBank.Controls.Add(LstPurStone)
        FrameBank.Controls.Add(LstPurchase)
        FrameBank.Controls.Add(LstCollection)
        FrameBank.Controls.Add(DtpChqDate)
        FrameBank.Controls.Add(TxtBankTotNos)
        FrameBank.Controls.Add(Label109)
        FrameBank.Controls.Add(TxtBankTotAmt)
        FrameBank.Controls.Add(Label110)
        FrameBank.Controls.Add(LstBank)
        FrameBank.Controls.Add(Label111)
        FrameBank.Controls.Add(CboBank)
        FrameBank.Controls.Add(TxtChqNo)
        FrameBank.Controls.Add(TxtChqAmt)
        FrameBank.Controls.Add(Label112)
        FrameBank.Controls.Add(Label113)
        FrameBank.Controls.Add(TxtBankCharge)
        FrameBank.Controls.Add(Label114)
        FrameBank.Controls.Add(Label115)
        FrameBank.Controls.Add(Label217)
        FrameBank.Location = New System.Drawing.Point(34, 104)
        FrameBank.Name = "FrameBank"
        FrameBank.Size = New System.Drawing.Size(397, 206)
        FrameBank.TabIndex = 497
        FrameBank.TabStop = False
        FrameBank.Visible = False
        '
        'CboChequeBank
        '
        CboChequeBank.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        CboChequeBank.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        CboChequeBank.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CboChequeBank.FormattingEnabled = True
        CboChequeBank.Location = New System.Drawing.Point(71, 11)
        CboChequeBank.Name = "CboChequeBank"
        CboChequeBank.Size = New System.Drawing.Size(324, 21)
        CboChequeBank.TabIndex = 692
        '
        'LstSales
        '
        LstSales.AllowColumnReorder = True
        LstSales.AllowDrop = True
        LstSales.AutoArrange = False
        LstSales.BackColor = System.Drawing.Color.WhiteSmoke
        LstSales.BackgroundImageTiled = True
        LstSales.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LstSales.ForeColor = System.Drawing.Color.Black
        LstSales.FullRowSelect = True
        LstSales.GridLines = True
        LstSales.LabelEdit = True
        LstSales.Location = New System.Drawing.Point(204, 109)
        LstSales.MultiSelect = False
        LstSales.Name = "LstSales"
        LstSales.Size = New System.Drawing.Size(20, 20)
        LstSales.TabIndex = 691
        LstSales.UseCompatibleStateImageBehavior = False
        LstSales.View = System.Windows.Forms.View.Details
        LstSales.Visible = False
        '
        'LstPurStone
        '
        LstPurStone.AllowColumnReorder = True
        LstPurStone.AllowDrop = True
        LstPurStone.AutoArrange = False
        LstPurStone.BackColor = System.Drawing.Color.WhiteSmoke
        LstPurStone.BackgroundImageTiled = True
        LstPurStone.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LstPurStone.ForeColor = System.Drawing.Color.Black
        LstPurStone.FullRowSelect = True
        LstPurStone.GridLines = True
        LstPurStone.LabelEdit = True
        LstPurStone.Location = New System.Drawing.Point(196, 101)
        LstPurStone.MultiSelect = False
        LstPurStone.Name = "LstPurStone"
        LstPurStone.Size = New System.Drawing.Size(20, 20)
        LstPurStone.TabIndex = 690
        LstPurStone.UseCompatibleStateImageBehavior = False
        LstPurStone.View = System.Windows.Forms.View.Details
        LstPurStone.Visible = False
        '
        'LstPurchase
        '
        LstPurchase.AllowColumnReorder = True
        LstPurchase.AllowDrop = True
        LstPurchase.AutoArrange = False
        LstPurchase.BackColor = System.Drawing.Color.WhiteSmoke
        LstPurchase.BackgroundImageTiled = True
        LstPurchase.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LstPurchase.ForeColor = System.Drawing.Color.Black
        LstPurchase.FullRowSelect = True
        LstPurchase.GridLines = True
        LstPurchase.LabelEdit = True
        LstPurchase.Location = New System.Drawing.Point(188, 93)
        LstPurchase.MultiSelect = False
        LstPurchase.Name = "LstPurchase"
        LstPurchase.Size = New System.Drawing.Size(20, 20)
        LstPurchase.TabIndex = 688
        LstPurchase.UseCompatibleStateImageBehavior = False
        LstPurchase.View = System.Windows.Forms.View.Details
        LstPurchase.Visible = False
        '
        'LstCollection
        '
        LstCollection.AllowColumnReorder = True
        LstCollection.AllowDrop = True
        LstCollection.AutoArrange = False
        LstCollection.BackColor = System.Drawing.Color.White
        LstCollection.BackgroundImageTiled = True
        LstCollection.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        LstCollection.ForeColor = System.Drawing.Color.Black
        LstCollection.FullRowSelect = True
        LstCollection.GridLines = True
        LstCollection.LabelEdit = True
        LstCollection.Location = New System.Drawing.Point(214, 121)

    End Sub

End Class
