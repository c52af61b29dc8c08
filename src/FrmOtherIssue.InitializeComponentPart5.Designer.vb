Partial Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOtherIssue))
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
        Me.Label176.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label176.ForeColor = System.Drawing.Color.Blue
        Me.Label176.Location = New System.Drawing.Point(585, 59)
        Me.Label176.Name = "Label176"
        Me.Label176.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label176.Size = New System.Drawing.Size(62, 15)
        Me.Label176.TabIndex = 57
        Me.Label176.Text = "DiaWt_CT"
        '
        'TxtMaker
        '
        Me.TxtMaker.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMaker.Enabled = False
        Me.TxtMaker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMaker.Location = New System.Drawing.Point(673, 285)
        Me.TxtMaker.Name = "TxtMaker"
        Me.TxtMaker.Size = New System.Drawing.Size(104, 20)
        Me.TxtMaker.TabIndex = 588
        Me.TxtMaker.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label192
        '
        Me.Label192.AutoSize = True
        Me.Label192.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label192.ForeColor = System.Drawing.Color.Blue
        Me.Label192.Location = New System.Drawing.Point(635, 287)
        Me.Label192.Name = "Label192"
        Me.Label192.Size = New System.Drawing.Size(42, 15)
        Me.Label192.TabIndex = 589
        Me.Label192.Text = "Maker"
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(676, 89)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(67, 28)
        Me.CboBranch.TabIndex = 586
        Me.CboBranch.Visible = False
        '
        'Label191
        '
        Me.Label191.AutoSize = True
        Me.Label191.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label191.ForeColor = System.Drawing.Color.Blue
        Me.Label191.Location = New System.Drawing.Point(676, 70)
        Me.Label191.Name = "Label191"
        Me.Label191.Size = New System.Drawing.Size(50, 16)
        Me.Label191.TabIndex = 587
        Me.Label191.Text = "Branch"
        Me.Label191.Visible = False
        '
        'TxtStTaxs
        '
        Me.TxtStTaxs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStTaxs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStTaxs.Location = New System.Drawing.Point(547, 335)
        Me.TxtStTaxs.Name = "TxtStTaxs"
        Me.TxtStTaxs.Size = New System.Drawing.Size(84, 20)
        Me.TxtStTaxs.TabIndex = 570
        Me.TxtStTaxs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtStAmtWOTax
        '
        Me.TxtStAmtWOTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStAmtWOTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStAmtWOTax.Location = New System.Drawing.Point(437, 335)
        Me.TxtStAmtWOTax.Name = "TxtStAmtWOTax"
        Me.TxtStAmtWOTax.Size = New System.Drawing.Size(84, 20)
        Me.TxtStAmtWOTax.TabIndex = 568
        Me.TxtStAmtWOTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label166
        '
        Me.Label166.AutoSize = True
        Me.Label166.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label166.ForeColor = System.Drawing.Color.Blue
        Me.Label166.Location = New System.Drawing.Point(347, 337)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(49, 15)
        Me.Label166.TabIndex = 569
        Me.Label166.Text = "Amount"
        '
        'TxtDealerTagID
        '
        Me.TxtDealerTagID.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDealerTagID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDealerTagID.Location = New System.Drawing.Point(245, 8)
        Me.TxtDealerTagID.Name = "TxtDealerTagID"
        Me.TxtDealerTagID.Size = New System.Drawing.Size(93, 20)
        Me.TxtDealerTagID.TabIndex = 566
        Me.TxtDealerTagID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label165
        '
        Me.Label165.AutoSize = True
        Me.Label165.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label165.ForeColor = System.Drawing.Color.Blue
        Me.Label165.Location = New System.Drawing.Point(163, 10)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(74, 15)
        Me.Label165.TabIndex = 567
        Me.Label165.Text = "Dea_TagNo"
        '
        'Label163
        '
        Me.Label163.AutoSize = True
        Me.Label163.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label163.ForeColor = System.Drawing.Color.Blue
        Me.Label163.Location = New System.Drawing.Point(344, 68)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(33, 15)
        Me.Label163.TabIndex = 565
        Me.Label163.Text = "User"
        '
        'LblTrans
        '
        Me.LblTrans.BackColor = System.Drawing.Color.Transparent
        Me.LblTrans.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTrans.ForeColor = System.Drawing.Color.Blue
        Me.LblTrans.Location = New System.Drawing.Point(344, 98)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(432, 38)
        Me.LblTrans.TabIndex = 476
        Me.LblTrans.Text = "ESTIMATE"
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label162
        '
        Me.Label162.AutoSize = True
        Me.Label162.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label162.ForeColor = System.Drawing.Color.Blue
        Me.Label162.Location = New System.Drawing.Point(344, 35)
        Me.Label162.Name = "Label162"
        Me.Label162.Size = New System.Drawing.Size(33, 15)
        Me.Label162.TabIndex = 564
        Me.Label162.Text = "Type"
        '
        'Label161
        '
        Me.Label161.AutoSize = True
        Me.Label161.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label161.ForeColor = System.Drawing.Color.Blue
        Me.Label161.Location = New System.Drawing.Point(172, 287)
        Me.Label161.Name = "Label161"
        Me.Label161.Size = New System.Drawing.Size(38, 15)
        Me.Label161.TabIndex = 563
        Me.Label161.Text = "Value"
        '
        'Label160
        '
        Me.Label160.AutoSize = True
        Me.Label160.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label160.ForeColor = System.Drawing.Color.Blue
        Me.Label160.Location = New System.Drawing.Point(172, 261)
        Me.Label160.Name = "Label160"
        Me.Label160.Size = New System.Drawing.Size(38, 15)
        Me.Label160.TabIndex = 562
        Me.Label160.Text = "Value"
        '
        'Label159
        '
        Me.Label159.AutoSize = True
        Me.Label159.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label159.ForeColor = System.Drawing.Color.Blue
        Me.Label159.Location = New System.Drawing.Point(172, 239)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(38, 15)
        Me.Label159.TabIndex = 561
        Me.Label159.Text = "Value"
        '
        'CboStSize
        '
        Me.CboStSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboStSize.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboStSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboStSize.FormattingEnabled = True
        Me.CboStSize.Location = New System.Drawing.Point(437, 261)
        Me.CboStSize.Name = "CboStSize"
        Me.CboStSize.Size = New System.Drawing.Size(341, 21)
        Me.CboStSize.TabIndex = 559
        '
        'Label158
        '
        Me.Label158.AutoSize = True
        Me.Label158.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label158.ForeColor = System.Drawing.Color.Blue
        Me.Label158.Location = New System.Drawing.Point(344, 262)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(70, 15)
        Me.Label158.TabIndex = 560
        Me.Label158.Text = "Size/Sieves"
        '
        'CboTransactionType
        '
        Me.CboTransactionType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTransactionType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboTransactionType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboTransactionType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTransactionType.FormattingEnabled = True
        Me.CboTransactionType.Location = New System.Drawing.Point(397, 32)
        Me.CboTransactionType.Name = "CboTransactionType"
        Me.CboTransactionType.Size = New System.Drawing.Size(245, 23)
        Me.CboTransactionType.TabIndex = 475
        '
        'TxtPurity
        '
        Me.TxtPurity.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPurity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurity.Location = New System.Drawing.Point(68, 187)
        Me.TxtPurity.Name = "TxtPurity"
        Me.TxtPurity.Size = New System.Drawing.Size(91, 20)
        Me.TxtPurity.TabIndex = 557
        Me.TxtPurity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblUserCode
        '
        Me.lblUserCode.BackColor = System.Drawing.Color.Transparent
        Me.lblUserCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserCode.ForeColor = System.Drawing.Color.Blue
        Me.lblUserCode.Location = New System.Drawing.Point(648, 65)
        Me.lblUserCode.Name = "lblUserCode"
        Me.lblUserCode.Size = New System.Drawing.Size(130, 21)
        Me.lblUserCode.TabIndex = 473
        Me.lblUserCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(1, 187)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(37, 15)
        Me.Label24.TabIndex = 558
        Me.Label24.Text = "Purity"
        '
        'LstSt
        '
        Me.LstSt.AllowColumnReorder = True
        Me.LstSt.AllowDrop = True
        Me.LstSt.AutoArrange = False
        Me.LstSt.BackColor = System.Drawing.Color.PowderBlue
        Me.LstSt.BackgroundImageTiled = True
        Me.LstSt.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstSt.ForeColor = System.Drawing.Color.Black
        Me.LstSt.FullRowSelect = True
        Me.LstSt.GridLines = True
        Me.LstSt.LabelEdit = True
        Me.LstSt.Location = New System.Drawing.Point(4, 369)
        Me.LstSt.MultiSelect = False
        Me.LstSt.Name = "LstSt"
        Me.LstSt.Size = New System.Drawing.Size(776, 296)
        Me.LstSt.TabIndex = 480
        Me.LstSt.UseCompatibleStateImageBehavior = False
        Me.LstSt.View = System.Windows.Forms.View.Details
        Me.LstSt.Visible = False
        '
        'CboSettings
        '
        Me.CboSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSettings.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSettings.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSettings.FormattingEnabled = True
        Me.CboSettings.Location = New System.Drawing.Point(68, 211)
        Me.CboSettings.Name = "CboSettings"
        Me.CboSettings.Size = New System.Drawing.Size(269, 21)
        Me.CboSettings.TabIndex = 554
        '
        'TxtPictPath
        '
        Me.TxtPictPath.Location = New System.Drawing.Point(639, 392)
        Me.TxtPictPath.Name = "TxtPictPath"
        Me.TxtPictPath.Size = New System.Drawing.Size(135, 21)
        Me.TxtPictPath.TabIndex = 477
        Me.TxtPictPath.Visible = False
        '
        'lblUserName
        '
        Me.lblUserName.BackColor = System.Drawing.Color.Transparent
        Me.lblUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.ForeColor = System.Drawing.Color.Blue
        Me.lblUserName.Location = New System.Drawing.Point(397, 65)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(245, 23)
        Me.lblUserName.TabIndex = 472
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label150
        '
        Me.Label150.AutoSize = True
        Me.Label150.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label150.ForeColor = System.Drawing.Color.Blue
        Me.Label150.Location = New System.Drawing.Point(0, 214)
        Me.Label150.Name = "Label150"
        Me.Label150.Size = New System.Drawing.Size(51, 15)
        Me.Label150.TabIndex = 555
        Me.Label150.Text = "Settings"
        '
        'CboMC
        '
        Me.CboMC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboMC.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboMC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboMC.FormattingEnabled = True
        Me.CboMC.Location = New System.Drawing.Point(68, 261)
        Me.CboMC.Name = "CboMC"
        Me.CboMC.Size = New System.Drawing.Size(93, 21)
        Me.CboMC.TabIndex = 552
        '
        'Label147
        '
        Me.Label147.AutoSize = True
        Me.Label147.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label147.ForeColor = System.Drawing.Color.Blue
        Me.Label147.Location = New System.Drawing.Point(1, 261)
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(26, 15)
        Me.Label147.TabIndex = 549
        Me.Label147.Text = "MC"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Transparent
        Me.Panel6.Controls.Add(Me.TxtEstTotal)
        Me.Panel6.Controls.Add(Me.Label164)
        Me.Panel6.Controls.Add(Me.PhotoPicture)
        Me.Panel6.Controls.Add(Me.TxtPurAmtWODiaSt)
        Me.Panel6.Controls.Add(Me.Label157)
        Me.Panel6.Controls.Add(Me.TxtSalAmtWODiaSt)
        Me.Panel6.Controls.Add(Me.Label156)
        Me.Panel6.Controls.Add(Me.Label155)
        Me.Panel6.Controls.Add(Me.Label154)
        Me.Panel6.Controls.Add(Me.TxtTotDiaWtGm)
        Me.Panel6.Controls.Add(Me.TxtTotStWtGm)
        Me.Panel6.Controls.Add(Me.TxtTotDiaWtTot)
        Me.Panel6.Controls.Add(Me.TxtTotStWtTot)
        Me.Panel6.Controls.Add(Me.TxtTotDiaWtCt)
        Me.Panel6.Controls.Add(Me.TxtTotStWtCt)
        Me.Panel6.Controls.Add(Me.TxtPurDiaAmt)
        Me.Panel6.Controls.Add(Me.Label146)
        Me.Panel6.Controls.Add(Me.TxtPurDiaWt)
        Me.Panel6.Controls.Add(Me.Label145)
        Me.Panel6.Controls.Add(Me.TxtPurStAmt)
        Me.Panel6.Controls.Add(Me.Label144)
        Me.Panel6.Controls.Add(Me.TxtPurStWt)
        Me.Panel6.Controls.Add(Me.Label143)
        Me.Panel6.Controls.Add(Me.Label142)
        Me.Panel6.Controls.Add(Me.Label141)
        Me.Panel6.Controls.Add(Me.Label140)
        Me.Panel6.Controls.Add(Me.Label139)
        Me.Panel6.Controls.Add(Me.Label138)
        Me.Panel6.Controls.Add(Me.Label137)
        Me.Panel6.Controls.Add(Me.TextBox51)
        Me.Panel6.Controls.Add(Me.TextBox52)
        Me.Panel6.Controls.Add(Me.TextBox53)
        Me.Panel6.Controls.Add(Me.TextBox54)
        Me.Panel6.Controls.Add(Me.TextBox55)
        Me.Panel6.Controls.Add(Me.TxtOtherAmt)
        Me.Panel6.Controls.Add(Me.TxtTSalStAmt)
        Me.Panel6.Controls.Add(Me.TextBox56)
        Me.Panel6.Controls.Add(Me.TxtTSalDiaAmt)
        Me.Panel6.Controls.Add(Me.TextBox57)
        Me.Panel6.Controls.Add(Me.TxtTSalDiaWt)
        Me.Panel6.Controls.Add(Me.Label25)
        Me.Panel6.Controls.Add(Me.TxtTotStWt)
        Me.Panel6.Controls.Add(Me.TxtTotStAmt)
        Me.Panel6.Controls.Add(Me.Label26)
        Me.Panel6.Controls.Add(Me.TxtTotDiaWt)
        Me.Panel6.Controls.Add(Me.Label27)
        Me.Panel6.Controls.Add(Me.TxtTotDiaAmt)
        Me.Panel6.Controls.Add(Me.Label44)
        Me.Panel6.Controls.Add(Me.Label28)
        Me.Panel6.Controls.Add(Me.Label152)
        Me.Panel6.Controls.Add(Me.Label153)
        Me.Panel6.Controls.Add(Me.Label135)
        Me.Panel6.Controls.Add(Me.Label136)
        Me.Panel6.Enabled = False
        Me.Panel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel6.ForeColor = System.Drawing.Color.Blue
        Me.Panel6.Location = New System.Drawing.Point(784, 4)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(218, 662)
        Me.Panel6.TabIndex = 547
        '
        'TxtEstTotal
        '
        Me.TxtEstTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtEstTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEstTotal.ForeColor = System.Drawing.Color.Black
        Me.TxtEstTotal.Location = New System.Drawing.Point(60, 255)
        Me.TxtEstTotal.Name = "TxtEstTotal"
        Me.TxtEstTotal.Size = New System.Drawing.Size(155, 22)
        Me.TxtEstTotal.TabIndex = 562
        Me.TxtEstTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label164
        '
        Me.Label164.AutoSize = True
        Me.Label164.BackColor = System.Drawing.Color.Transparent
        Me.Label164.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label164.ForeColor = System.Drawing.Color.Blue
        Me.Label164.Location = New System.Drawing.Point(0, 256)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(58, 16)
        Me.Label164.TabIndex = 561
        Me.Label164.Text = "Balance"
        '
        'PhotoPicture
        '
        Me.PhotoPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture.Image = CType(resources.GetObject("PhotoPicture.Image"), System.Drawing.Image)
        Me.PhotoPicture.Location = New System.Drawing.Point(55, 20)
        Me.PhotoPicture.Name = "PhotoPicture"
        Me.PhotoPicture.Size = New System.Drawing.Size(159, 165)
        Me.PhotoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture.TabIndex = 559
        Me.PhotoPicture.TabStop = False
        Me.PhotoPicture.Visible = False
        '
        'TxtPurAmtWODiaSt
        '
        Me.TxtPurAmtWODiaSt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPurAmtWODiaSt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurAmtWODiaSt.Location = New System.Drawing.Point(141, 495)
        Me.TxtPurAmtWODiaSt.Name = "TxtPurAmtWODiaSt"
        Me.TxtPurAmtWODiaSt.Size = New System.Drawing.Size(74, 22)
        Me.TxtPurAmtWODiaSt.TabIndex = 559
        Me.TxtPurAmtWODiaSt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label157
        '
        Me.Label157.AutoSize = True
        Me.Label157.BackColor = System.Drawing.Color.Transparent
        Me.Label157.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label157.ForeColor = System.Drawing.Color.Blue
        Me.Label157.Location = New System.Drawing.Point(3, 496)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(31, 16)
        Me.Label157.TabIndex = 560
        Me.Label157.Text = "Amt"
        '
        'TxtSalAmtWODiaSt
        '
        Me.TxtSalAmtWODiaSt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSalAmtWODiaSt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSalAmtWODiaSt.Location = New System.Drawing.Point(59, 495)
        Me.TxtSalAmtWODiaSt.Name = "TxtSalAmtWODiaSt"
        Me.TxtSalAmtWODiaSt.Size = New System.Drawing.Size(81, 22)
        Me.TxtSalAmtWODiaSt.TabIndex = 558
        Me.TxtSalAmtWODiaSt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label156
        '
        Me.Label156.AutoSize = True
        Me.Label156.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label156.ForeColor = System.Drawing.Color.Blue
        Me.Label156.Location = New System.Drawing.Point(-4, 165)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(50, 16)
        Me.Label156.TabIndex = 557
        Me.Label156.Text = "Weight"
        '
        'Label155
        '
        Me.Label155.AutoSize = True
        Me.Label155.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label155.ForeColor = System.Drawing.Color.Blue
        Me.Label155.Location = New System.Drawing.Point(-4, 139)
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(29, 16)
        Me.Label155.TabIndex = 556
        Me.Label155.Text = "GM"
        '
        'Label154
        '
        Me.Label154.AutoSize = True
        Me.Label154.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label154.ForeColor = System.Drawing.Color.Blue
        Me.Label154.Location = New System.Drawing.Point(-4, 113)
        Me.Label154.Name = "Label154"
        Me.Label154.Size = New System.Drawing.Size(26, 16)
        Me.Label154.TabIndex = 555
        Me.Label154.Text = "CT"
        '
        'TxtTotDiaWtGm
        '
        Me.TxtTotDiaWtGm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotDiaWtGm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotDiaWtGm.ForeColor = System.Drawing.Color.Black
        Me.TxtTotDiaWtGm.Location = New System.Drawing.Point(60, 138)
        Me.TxtTotDiaWtGm.Name = "TxtTotDiaWtGm"
        Me.TxtTotDiaWtGm.Size = New System.Drawing.Size(75, 22)
        Me.TxtTotDiaWtGm.TabIndex = 551
        Me.TxtTotDiaWtGm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotStWtGm
        '
        Me.TxtTotStWtGm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotStWtGm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotStWtGm.ForeColor = System.Drawing.Color.Black
        Me.TxtTotStWtGm.Location = New System.Drawing.Point(141, 138)
        Me.TxtTotStWtGm.Name = "TxtTotStWtGm"
        Me.TxtTotStWtGm.Size = New System.Drawing.Size(75, 22)
        Me.TxtTotStWtGm.TabIndex = 552
        Me.TxtTotStWtGm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotDiaWtTot
        '
        Me.TxtTotDiaWtTot.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotDiaWtTot.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotDiaWtTot.ForeColor = System.Drawing.Color.Black
        Me.TxtTotDiaWtTot.Location = New System.Drawing.Point(60, 164)
        Me.TxtTotDiaWtTot.Name = "TxtTotDiaWtTot"
        Me.TxtTotDiaWtTot.Size = New System.Drawing.Size(75, 22)
        Me.TxtTotDiaWtTot.TabIndex = 549
        Me.TxtTotDiaWtTot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotStWtTot
        '
        Me.TxtTotStWtTot.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotStWtTot.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotStWtTot.ForeColor = System.Drawing.Color.Black
        Me.TxtTotStWtTot.Location = New System.Drawing.Point(141, 164)
        Me.TxtTotStWtTot.Name = "TxtTotStWtTot"
        Me.TxtTotStWtTot.Size = New System.Drawing.Size(75, 22)
        Me.TxtTotStWtTot.TabIndex = 550
        Me.TxtTotStWtTot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotDiaWtCt
        '
        Me.TxtTotDiaWtCt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotDiaWtCt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotDiaWtCt.ForeColor = System.Drawing.Color.Black
        Me.TxtTotDiaWtCt.Location = New System.Drawing.Point(60, 111)
        Me.TxtTotDiaWtCt.Name = "TxtTotDiaWtCt"
        Me.TxtTotDiaWtCt.Size = New System.Drawing.Size(75, 22)
        Me.TxtTotDiaWtCt.TabIndex = 547
        Me.TxtTotDiaWtCt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotStWtCt
        '
        Me.TxtTotStWtCt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotStWtCt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotStWtCt.ForeColor = System.Drawing.Color.Black
        Me.TxtTotStWtCt.Location = New System.Drawing.Point(141, 111)
        Me.TxtTotStWtCt.Name = "TxtTotStWtCt"
        Me.TxtTotStWtCt.Size = New System.Drawing.Size(75, 22)
        Me.TxtTotStWtCt.TabIndex = 548
        Me.TxtTotStWtCt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtPurDiaAmt
        '
        Me.TxtPurDiaAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPurDiaAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurDiaAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtPurDiaAmt.Location = New System.Drawing.Point(142, 624)
        Me.TxtPurDiaAmt.Name = "TxtPurDiaAmt"
        Me.TxtPurDiaAmt.Size = New System.Drawing.Size(74, 22)
        Me.TxtPurDiaAmt.TabIndex = 546
        Me.TxtPurDiaAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label146
        '
        Me.Label146.AutoSize = True
        Me.Label146.BackColor = System.Drawing.Color.Transparent
        Me.Label146.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label146.ForeColor = System.Drawing.Color.Blue
        Me.Label146.Location = New System.Drawing.Point(6, 304)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(39, 16)
        Me.Label146.TabIndex = 527
        Me.Label146.Text = "Total"
        '
        'TxtPurDiaWt
        '
        Me.TxtPurDiaWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPurDiaWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurDiaWt.ForeColor = System.Drawing.Color.Black
        Me.TxtPurDiaWt.Location = New System.Drawing.Point(142, 591)
        Me.TxtPurDiaWt.Name = "TxtPurDiaWt"
        Me.TxtPurDiaWt.Size = New System.Drawing.Size(74, 22)
        Me.TxtPurDiaWt.TabIndex = 545
        Me.TxtPurDiaWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label145
        '
        Me.Label145.AutoSize = True
        Me.Label145.BackColor = System.Drawing.Color.Transparent
        Me.Label145.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label145.ForeColor = System.Drawing.Color.Blue
        Me.Label145.Location = New System.Drawing.Point(6, 335)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(31, 16)
        Me.Label145.TabIndex = 526
        Me.Label145.Text = "Tax"
        '
        'TxtPurStAmt
        '
        Me.TxtPurStAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPurStAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurStAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtPurStAmt.Location = New System.Drawing.Point(142, 559)
        Me.TxtPurStAmt.Name = "TxtPurStAmt"
        Me.TxtPurStAmt.Size = New System.Drawing.Size(74, 22)
        Me.TxtPurStAmt.TabIndex = 544
        Me.TxtPurStAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label144
        '
        Me.Label144.AutoSize = True
        Me.Label144.BackColor = System.Drawing.Color.Transparent
        Me.Label144.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label144.ForeColor = System.Drawing.Color.Blue
        Me.Label144.Location = New System.Drawing.Point(6, 367)
        Me.Label144.Name = "Label144"
        Me.Label144.Size = New System.Drawing.Size(31, 16)
        Me.Label144.TabIndex = 525
        Me.Label144.Text = "Amt"
        '
        'TxtPurStWt
        '
        Me.TxtPurStWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPurStWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurStWt.ForeColor = System.Drawing.Color.Black
        Me.TxtPurStWt.Location = New System.Drawing.Point(142, 527)
        Me.TxtPurStWt.Name = "TxtPurStWt"
        Me.TxtPurStWt.Size = New System.Drawing.Size(74, 22)
        Me.TxtPurStWt.TabIndex = 543
        Me.TxtPurStWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label143
        '
        Me.Label143.AutoSize = True
        Me.Label143.BackColor = System.Drawing.Color.Transparent
        Me.Label143.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label143.ForeColor = System.Drawing.Color.Blue
        Me.Label143.Location = New System.Drawing.Point(1, 626)
        Me.Label143.Name = "Label143"
        Me.Label143.Size = New System.Drawing.Size(52, 16)
        Me.Label143.TabIndex = 530
        Me.Label143.Text = "DiaAmt"
        '
        'Label142
        '
        Me.Label142.AutoSize = True
        Me.Label142.BackColor = System.Drawing.Color.Transparent
        Me.Label142.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label142.ForeColor = System.Drawing.Color.Blue
        Me.Label142.Location = New System.Drawing.Point(6, 593)
        Me.Label142.Name = "Label142"
        Me.Label142.Size = New System.Drawing.Size(45, 16)
        Me.Label142.TabIndex = 529
        Me.Label142.Text = "DiaWt"
        '
        'Label141
        '
        Me.Label141.AutoSize = True
        Me.Label141.BackColor = System.Drawing.Color.Transparent
        Me.Label141.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label141.ForeColor = System.Drawing.Color.Blue
        Me.Label141.Location = New System.Drawing.Point(6, 561)
        Me.Label141.Name = "Label141"
        Me.Label141.Size = New System.Drawing.Size(43, 16)
        Me.Label141.TabIndex = 528
        Me.Label141.Text = "StAmt"
        '
        'Label140
        '
        Me.Label140.AutoSize = True
        Me.Label140.BackColor = System.Drawing.Color.Transparent
        Me.Label140.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label140.ForeColor = System.Drawing.Color.Blue
        Me.Label140.Location = New System.Drawing.Point(6, 528)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(36, 16)
        Me.Label140.TabIndex = 533
        Me.Label140.Text = "StWt"
        '
        'Label139
        '
        Me.Label139.AutoSize = True
        Me.Label139.BackColor = System.Drawing.Color.Transparent
        Me.Label139.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label139.ForeColor = System.Drawing.Color.Blue
        Me.Label139.Location = New System.Drawing.Point(4, 464)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(45, 16)
        Me.Label139.TabIndex = 532
        Me.Label139.Text = "NetWt"
        '
        'Label138
        '
        Me.Label138.AutoSize = True
        Me.Label138.BackColor = System.Drawing.Color.Transparent
        Me.Label138.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label138.ForeColor = System.Drawing.Color.Blue
        Me.Label138.Location = New System.Drawing.Point(4, 431)
        Me.Label138.Name = "Label138"
        Me.Label138.Size = New System.Drawing.Size(45, 16)
        Me.Label138.TabIndex = 531
        Me.Label138.Text = "GrsWt"
        '
        'Label137
        '
        Me.Label137.AutoSize = True
        Me.Label137.BackColor = System.Drawing.Color.Transparent
        Me.Label137.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label137.ForeColor = System.Drawing.Color.Blue
        Me.Label137.Location = New System.Drawing.Point(6, 399)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(31, 16)
        Me.Label137.TabIndex = 534
        Me.Label137.Text = "Pcs"
        '
        'TextBox51
        '
        Me.TextBox51.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox51.ForeColor = System.Drawing.Color.Black
        Me.TextBox51.Location = New System.Drawing.Point(60, 431)
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.Size = New System.Drawing.Size(81, 22)
        Me.TextBox51.TabIndex = 516
        Me.TextBox51.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox52
        '
        Me.TextBox52.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox52.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox52.ForeColor = System.Drawing.Color.Black
        Me.TextBox52.Location = New System.Drawing.Point(60, 463)
        Me.TextBox52.Name = "TextBox52"
        Me.TextBox52.Size = New System.Drawing.Size(81, 22)
        Me.TextBox52.TabIndex = 517
        Me.TextBox52.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox53
        '
        Me.TextBox53.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox53.ForeColor = System.Drawing.Color.Black
        Me.TextBox53.Location = New System.Drawing.Point(60, 303)
        Me.TextBox53.Name = "TextBox53"
        Me.TextBox53.Size = New System.Drawing.Size(81, 22)
        Me.TextBox53.TabIndex = 524
        Me.TextBox53.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox54
        '
        Me.TextBox54.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox54.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox54.ForeColor = System.Drawing.Color.Black
        Me.TextBox54.Location = New System.Drawing.Point(60, 399)
        Me.TextBox54.Name = "TextBox54"
        Me.TextBox54.Size = New System.Drawing.Size(81, 22)
        Me.TextBox54.TabIndex = 515
        Me.TextBox54.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox55
        '
        Me.TextBox55.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox55.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox55.ForeColor = System.Drawing.Color.Black
        Me.TextBox55.Location = New System.Drawing.Point(60, 335)
        Me.TextBox55.Name = "TextBox55"
        Me.TextBox55.Size = New System.Drawing.Size(81, 22)
        Me.TextBox55.TabIndex = 523
        Me.TextBox55.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtOtherAmt
        '
        Me.TxtOtherAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOtherAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOtherAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtOtherAmt.Location = New System.Drawing.Point(60, 75)
        Me.TxtOtherAmt.Name = "TxtOtherAmt"
        Me.TxtOtherAmt.Size = New System.Drawing.Size(156, 22)
        Me.TxtOtherAmt.TabIndex = 471
        Me.TxtOtherAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTSalStAmt
        '
        Me.TxtTSalStAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTSalStAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTSalStAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtTSalStAmt.Location = New System.Drawing.Point(60, 559)
        Me.TxtTSalStAmt.Name = "TxtTSalStAmt"
        Me.TxtTSalStAmt.Size = New System.Drawing.Size(81, 22)
        Me.TxtTSalStAmt.TabIndex = 519
        Me.TxtTSalStAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox56
        '
        Me.TextBox56.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox56.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox56.ForeColor = System.Drawing.Color.Black
        Me.TextBox56.Location = New System.Drawing.Point(60, 367)
        Me.TextBox56.Name = "TextBox56"
        Me.TextBox56.Size = New System.Drawing.Size(81, 22)
        Me.TextBox56.TabIndex = 522
        Me.TextBox56.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTSalDiaAmt
        '
        Me.TxtTSalDiaAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTSalDiaAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTSalDiaAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtTSalDiaAmt.Location = New System.Drawing.Point(60, 624)
        Me.TxtTSalDiaAmt.Name = "TxtTSalDiaAmt"
        Me.TxtTSalDiaAmt.Size = New System.Drawing.Size(81, 22)
        Me.TxtTSalDiaAmt.TabIndex = 521
        Me.TxtTSalDiaAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox57
        '
        Me.TextBox57.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox57.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox57.ForeColor = System.Drawing.Color.Black
        Me.TextBox57.Location = New System.Drawing.Point(60, 527)
        Me.TextBox57.Name = "TextBox57"
        Me.TextBox57.Size = New System.Drawing.Size(81, 22)
        Me.TextBox57.TabIndex = 518
        Me.TextBox57.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTSalDiaWt
        '
        Me.TxtTSalDiaWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTSalDiaWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTSalDiaWt.ForeColor = System.Drawing.Color.Black
        Me.TxtTSalDiaWt.Location = New System.Drawing.Point(60, 591)
        Me.TxtTSalDiaWt.Name = "TxtTSalDiaWt"
        Me.TxtTSalDiaWt.Size = New System.Drawing.Size(81, 22)
        Me.TxtTSalDiaWt.TabIndex = 520
        Me.TxtTSalDiaWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Blue
        Me.Label25.Location = New System.Drawing.Point(64, 1)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(50, 16)
        Me.Label25.TabIndex = 425
        Me.Label25.Text = "Weight"
        '
        'TxtTotStWt
        '
        Me.TxtTotStWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotStWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotStWt.ForeColor = System.Drawing.Color.Black
        Me.TxtTotStWt.Location = New System.Drawing.Point(60, 21)
        Me.TxtTotStWt.Name = "TxtTotStWt"
        Me.TxtTotStWt.Size = New System.Drawing.Size(75, 22)
        Me.TxtTotStWt.TabIndex = 410
        Me.TxtTotStWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtTotStAmt
        '
        Me.TxtTotStAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotStAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotStAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtTotStAmt.Location = New System.Drawing.Point(141, 21)
        Me.TxtTotStAmt.Name = "TxtTotStAmt"
        Me.TxtTotStAmt.Size = New System.Drawing.Size(75, 22)
        Me.TxtTotStAmt.TabIndex = 411
        Me.TxtTotStAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Blue
        Me.Label26.Location = New System.Drawing.Point(145, -1)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(53, 16)
        Me.Label26.TabIndex = 424
        Me.Label26.Text = "Amount"
        '
        'TxtTotDiaWt
        '
        Me.TxtTotDiaWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotDiaWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotDiaWt.ForeColor = System.Drawing.Color.Black
        Me.TxtTotDiaWt.Location = New System.Drawing.Point(60, 48)
        Me.TxtTotDiaWt.Name = "TxtTotDiaWt"
        Me.TxtTotDiaWt.Size = New System.Drawing.Size(75, 22)
        Me.TxtTotDiaWt.TabIndex = 412
        Me.TxtTotDiaWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(-4, 45)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(63, 16)
        Me.Label27.TabIndex = 428
        Me.Label27.Text = "Diamond"
        '
        'TxtTotDiaAmt
        '
        Me.TxtTotDiaAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotDiaAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotDiaAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtTotDiaAmt.Location = New System.Drawing.Point(141, 48)
        Me.TxtTotDiaAmt.Name = "TxtTotDiaAmt"
        Me.TxtTotDiaAmt.Size = New System.Drawing.Size(75, 22)
        Me.TxtTotDiaAmt.TabIndex = 413
        Me.TxtTotDiaAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.Blue
        Me.Label44.Location = New System.Drawing.Point(-4, 19)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(43, 16)
        Me.Label44.TabIndex = 427
        Me.Label44.Text = "Stone"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(-4, 76)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(58, 16)
        Me.Label28.TabIndex = 472
        Me.Label28.Text = "Oth_Amt"
        '
        'Label152
        '
        Me.Label152.AutoSize = True
        Me.Label152.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label152.ForeColor = System.Drawing.Color.Blue
        Me.Label152.Location = New System.Drawing.Point(62, 94)
        Me.Label152.Name = "Label152"
    End Sub

End Class
