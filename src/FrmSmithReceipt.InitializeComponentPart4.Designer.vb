Partial Class FrmSmithReceipt
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSmithReceipt))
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
        Me.Button3.Location = New System.Drawing.Point(1143, 110)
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
        Me.Button4.Location = New System.Drawing.Point(1143, 78)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(84, 30)
        Me.Button4.TabIndex = 12
        Me.Button4.Text = "Clear"
        Me.Button4.UseVisualStyleBackColor = False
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
        Me.TxtEstTime.Name = "TxtEstTime"
        Me.TxtEstTime.Size = New System.Drawing.Size(86, 26)
        Me.TxtEstTime.TabIndex = 21
        '
        'TxtRemarks
        '
        Me.TxtRemarks.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtRemarks.Location = New System.Drawing.Point(64, 110)
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.Size = New System.Drawing.Size(287, 26)
        Me.TxtRemarks.TabIndex = 19
        '
        'TxtRecIssNo
        '
        Me.TxtRecIssNo.Enabled = False
        Me.TxtRecIssNo.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtRecIssNo.Location = New System.Drawing.Point(65, 3)
        Me.TxtRecIssNo.Name = "TxtRecIssNo"
        Me.TxtRecIssNo.Size = New System.Drawing.Size(131, 26)
        Me.TxtRecIssNo.TabIndex = 17
        '
        'RadioShow
        '
        Me.RadioShow.AutoSize = True
        Me.RadioShow.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioShow.ForeColor = System.Drawing.Color.Blue
        Me.RadioShow.Location = New System.Drawing.Point(407, 5)
        Me.RadioShow.Name = "RadioShow"
        Me.RadioShow.Size = New System.Drawing.Size(62, 23)
        Me.RadioShow.TabIndex = 16
        Me.RadioShow.Text = "Show"
        Me.RadioShow.UseVisualStyleBackColor = True
        '
        'RadioModify
        '
        Me.RadioModify.AutoSize = True
        Me.RadioModify.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioModify.ForeColor = System.Drawing.Color.Blue
        Me.RadioModify.Location = New System.Drawing.Point(312, 5)
        Me.RadioModify.Name = "RadioModify"
        Me.RadioModify.Size = New System.Drawing.Size(71, 23)
        Me.RadioModify.TabIndex = 15
        Me.RadioModify.Text = "Modify"
        Me.RadioModify.UseVisualStyleBackColor = True
        '
        'RadioNew
        '
        Me.RadioNew.AutoSize = True
        Me.RadioNew.Checked = True
        Me.RadioNew.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioNew.ForeColor = System.Drawing.Color.Blue
        Me.RadioNew.Location = New System.Drawing.Point(231, 5)
        Me.RadioNew.Name = "RadioNew"
        Me.RadioNew.Size = New System.Drawing.Size(57, 23)
        Me.RadioNew.TabIndex = 14
        Me.RadioNew.TabStop = True
        Me.RadioNew.Text = "New"
        Me.RadioNew.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSave.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSave.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.Blue
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.Location = New System.Drawing.Point(1143, 13)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(84, 30)
        Me.cmdSave.TabIndex = 10
        Me.cmdSave.Text = "&Save"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'cmdlogin
        '
        Me.cmdlogin.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdlogin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdlogin.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdlogin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdlogin.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdlogin.ForeColor = System.Drawing.Color.Blue
        Me.cmdlogin.Image = CType(resources.GetObject("cmdlogin.Image"), System.Drawing.Image)
        Me.cmdlogin.Location = New System.Drawing.Point(1143, 45)
        Me.cmdlogin.Name = "cmdlogin"
        Me.cmdlogin.Size = New System.Drawing.Size(84, 30)
        Me.cmdlogin.TabIndex = 8
        Me.cmdlogin.Text = "Print"
        Me.cmdlogin.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(348, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 19)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Time"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(193, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 19)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Date"
        '
        'CboCashCounter
        '
        Me.CboCashCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashCounter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashCounter.FormattingEnabled = True
        Me.CboCashCounter.Location = New System.Drawing.Point(802, 67)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(225, 21)
        Me.CboCashCounter.TabIndex = 691
        Me.CboCashCounter.Visible = False
        '
        'MsfSmithTrans
        '
        Me.MsfSmithTrans.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfSmithTrans.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfSmithTrans.ForeColor = System.Drawing.Color.Black
        Me.MsfSmithTrans.Location = New System.Drawing.Point(10, 217)
        Me.MsfSmithTrans.Name = "MsfSmithTrans"
        Me.MsfSmithTrans.Rows.DefaultSize = 19
        Me.MsfSmithTrans.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfSmithTrans.Size = New System.Drawing.Size(1215, 176)
        Me.MsfSmithTrans.StyleInfo = resources.GetString("MsfSmithTrans.StyleInfo")
        Me.MsfSmithTrans.TabIndex = 713
        Me.MsfSmithTrans.Visible = False
        '
        'CboSASubName
        '
        Me.CboSASubName.FormattingEnabled = True
        Me.CboSASubName.Location = New System.Drawing.Point(557, 293)
        Me.CboSASubName.Name = "CboSASubName"
        Me.CboSASubName.Size = New System.Drawing.Size(121, 24)
        Me.CboSASubName.TabIndex = 715
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(3, 76)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 19)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Smith"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(3, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 19)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Metal"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label75.ForeColor = System.Drawing.Color.Blue
        Me.Label75.Location = New System.Drawing.Point(1056, 96)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(56, 19)
        Me.Label75.TabIndex = 684
        Me.Label75.Text = "Est_No"
        Me.Label75.Visible = False
        '
        'TxtEstNos
        '
        Me.TxtEstNos.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEstNos.Location = New System.Drawing.Point(1141, 94)
        Me.TxtEstNos.Name = "TxtEstNos"
        Me.TxtEstNos.Size = New System.Drawing.Size(84, 22)
        Me.TxtEstNos.TabIndex = 685
        Me.TxtEstNos.Visible = False
        '
        'TxtStoneAmt
        '
        Me.TxtStoneAmt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtStoneAmt.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStoneAmt.Location = New System.Drawing.Point(987, 396)
        Me.TxtStoneAmt.Name = "TxtStoneAmt"
        Me.TxtStoneAmt.Size = New System.Drawing.Size(90, 20)
        Me.TxtStoneAmt.TabIndex = 719
        Me.TxtStoneAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtHM
        '
        Me.TxtHM.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtHM.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHM.Location = New System.Drawing.Point(1077, 396)
        Me.TxtHM.Name = "TxtHM"
        Me.TxtHM.Size = New System.Drawing.Size(90, 20)
        Me.TxtHM.TabIndex = 720
        Me.TxtHM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox3
        '
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox3.Font = New System.Drawing.Font("Times New Roman", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(1168, 396)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(35, 20)
        Me.TextBox3.TabIndex = 721
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(348, 116)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 15)
        Me.Label2.TabIndex = 722
        Me.Label2.Text = "Rate"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(3, 114)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 19)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Remarks"
        '
        'TxtTotalAmt
        '
        Me.TxtTotalAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotalAmt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalAmt.Location = New System.Drawing.Point(540, 110)
        Me.TxtTotalAmt.Name = "TxtTotalAmt"
        Me.TxtTotalAmt.Size = New System.Drawing.Size(119, 26)
        Me.TxtTotalAmt.TabIndex = 725
        Me.TxtTotalAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(466, 116)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(76, 15)
        Me.Label6.TabIndex = 724
        Me.Label6.Text = "Convert_Amt"
        '
        'CboMethod
        '
        Me.CboMethod.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMethod.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboMethod.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboMethod.FormattingEnabled = True
        Me.CboMethod.Location = New System.Drawing.Point(297, 462)
        Me.CboMethod.Name = "CboMethod"
        Me.CboMethod.Size = New System.Drawing.Size(195, 21)
        Me.CboMethod.TabIndex = 726
        '
        'SkTimer
        '
        Me.SkTimer.Enabled = True
        Me.SkTimer.Interval = 1000
        '
        'FrmSmithReceipt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 622)
        Me.Controls.Add(Me.FirstFrame)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmSmithReceipt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SMITH RECEIPT"
        Me.FirstFrame.ResumeLayout(False)
        Me.FirstFrame.PerformLayout()
        Me.PanelFind.ResumeLayout(False)
        CType(Me.MsfFilters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfOrder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfShow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfSaProduct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEstimate.ResumeLayout(False)
        Me.PanelEstimate.PerformLayout()
        CType(Me.cusflx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOrder.ResumeLayout(False)
        Me.PanelOrder.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfSmithTrans, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
