Partial Class FrmApprovalIssue
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmApprovalIssue))
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.BackColor = System.Drawing.Color.Transparent
        Me.Label101.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label101.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label101.ForeColor = System.Drawing.Color.Blue
        Me.Label101.Location = New System.Drawing.Point(2, 38)
        Me.Label101.Name = "Label101"
        Me.Label101.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label101.Size = New System.Drawing.Size(25, 15)
        Me.Label101.TabIndex = 48
        Me.Label101.Text = "C/o"
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.BackColor = System.Drawing.Color.Transparent
        Me.Label102.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label102.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label102.ForeColor = System.Drawing.Color.Blue
        Me.Label102.Location = New System.Drawing.Point(2, 86)
        Me.Label102.Name = "Label102"
        Me.Label102.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label102.Size = New System.Drawing.Size(58, 15)
        Me.Label102.TabIndex = 56
        Me.Label102.Text = "Address1"
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.BackColor = System.Drawing.Color.Transparent
        Me.Label106.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label106.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label106.ForeColor = System.Drawing.Color.Blue
        Me.Label106.Location = New System.Drawing.Point(2, 110)
        Me.Label106.Name = "Label106"
        Me.Label106.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label106.Size = New System.Drawing.Size(58, 15)
        Me.Label106.TabIndex = 57
        Me.Label106.Text = "Address2"
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.BackColor = System.Drawing.Color.Transparent
        Me.Label107.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label107.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label107.ForeColor = System.Drawing.Color.Blue
        Me.Label107.Location = New System.Drawing.Point(387, 13)
        Me.Label107.Name = "Label107"
        Me.Label107.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label107.Size = New System.Drawing.Size(57, 15)
        Me.Label107.TabIndex = 60
        Me.Label107.Text = "CusCode"
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.BackColor = System.Drawing.Color.Transparent
        Me.Label108.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label108.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label108.ForeColor = System.Drawing.Color.Blue
        Me.Label108.Location = New System.Drawing.Point(119, 159)
        Me.Label108.Name = "Label108"
        Me.Label108.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label108.Size = New System.Drawing.Size(43, 15)
        Me.Label108.TabIndex = 58
        Me.Label108.Text = "Phone"
        '
        'TextBox17
        '
        Me.TextBox17.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox17.Location = New System.Drawing.Point(142, 150)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(233, 26)
        Me.TextBox17.TabIndex = 47
        Me.TextBox17.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox18
        '
        Me.TextBox18.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox18.Location = New System.Drawing.Point(142, 104)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(233, 26)
        Me.TextBox18.TabIndex = 44
        Me.TextBox18.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox19
        '
        Me.TextBox19.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox19.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox19.Location = New System.Drawing.Point(142, 58)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(233, 26)
        Me.TextBox19.TabIndex = 42
        Me.TextBox19.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox21
        '
        Me.TextBox21.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox21.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox21.Location = New System.Drawing.Point(142, 196)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(233, 26)
        Me.TextBox21.TabIndex = 41
        Me.TextBox21.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label116.ForeColor = System.Drawing.Color.Blue
        Me.Label116.Location = New System.Drawing.Point(1, 198)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(144, 20)
        Me.Label116.TabIndex = 29
        Me.Label116.Text = "[F4] Credit Balance"
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label117.ForeColor = System.Drawing.Color.Blue
        Me.Label117.Location = New System.Drawing.Point(1, 382)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(141, 20)
        Me.Label117.TabIndex = 17
        Me.Label117.Text = "DifferenceBalance"
        '
        'Label118
        '
        Me.Label118.AutoSize = True
        Me.Label118.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label118.ForeColor = System.Drawing.Color.Blue
        Me.Label118.Location = New System.Drawing.Point(1, 336)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(137, 20)
        Me.Label118.TabIndex = 16
        Me.Label118.Text = "[F7]                Cash"
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label119.ForeColor = System.Drawing.Color.Blue
        Me.Label119.Location = New System.Drawing.Point(1, 151)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(144, 20)
        Me.Label119.TabIndex = 15
        Me.Label119.Text = "[F3]             Cheque"
        '
        'Label120
        '
        Me.Label120.AutoSize = True
        Me.Label120.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label120.ForeColor = System.Drawing.Color.Blue
        Me.Label120.Location = New System.Drawing.Point(1, 61)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(142, 20)
        Me.Label120.TabIndex = 14
        Me.Label120.Text = "[F1]          Chit Card"
        '
        'TextBox22
        '
        Me.TextBox22.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox22.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox22.Location = New System.Drawing.Point(142, 334)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(233, 26)
        Me.TextBox22.TabIndex = 13
        Me.TextBox22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox28
        '
        Me.TextBox28.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox28.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox28.Location = New System.Drawing.Point(142, 380)
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(233, 26)
        Me.TextBox28.TabIndex = 11
        Me.TextBox28.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtKeyPress
        '
        Me.TxtKeyPress.BackColor = System.Drawing.Color.White
        Me.TxtKeyPress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtKeyPress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.MsfEstFill.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfEstFill.ForeColor = System.Drawing.Color.Black
        Me.MsfEstFill.Location = New System.Drawing.Point(823, 3)
        Me.MsfEstFill.Name = "MsfEstFill"
        Me.MsfEstFill.Rows.DefaultSize = 19
        Me.MsfEstFill.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfEstFill.Size = New System.Drawing.Size(229, 110)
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
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.ForeColor = System.Drawing.Color.Blue
        Me.Label74.Location = New System.Drawing.Point(990, 491)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(34, 20)
        Me.Label74.TabIndex = 698
        Me.Label74.Text = "Diff"
        '
        'TxtBalance
        '
        Me.TxtBalance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBalance.Location = New System.Drawing.Point(1108, 488)
        Me.TxtBalance.Name = "TxtBalance"
        Me.TxtBalance.Size = New System.Drawing.Size(107, 26)
        Me.TxtBalance.TabIndex = 697
        Me.TxtBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtAdvance
        '
        Me.TxtAdvance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAdvance.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdvance.Location = New System.Drawing.Point(1108, 461)
        Me.TxtAdvance.Name = "TxtAdvance"
        Me.TxtAdvance.Size = New System.Drawing.Size(107, 26)
        Me.TxtAdvance.TabIndex = 696
        Me.TxtAdvance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.ForeColor = System.Drawing.Color.Blue
        Me.Label70.Location = New System.Drawing.Point(990, 464)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(71, 20)
        Me.Label70.TabIndex = 695
        Me.Label70.Text = "Advance"
        '
        'FrameBank
        '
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
        Me.FrameBank.Location = New System.Drawing.Point(641, 517)
        Me.FrameBank.Name = "FrameBank"
        Me.FrameBank.Size = New System.Drawing.Size(397, 206)
        Me.FrameBank.TabIndex = 56
        Me.FrameBank.TabStop = False
        Me.FrameBank.Visible = False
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
        Me.DtpChqDate.Location = New System.Drawing.Point(292, 13)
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
        Me.LstBank.Location = New System.Drawing.Point(5, 71)
        Me.LstBank.MultiSelect = False
        Me.LstBank.Name = "LstBank"
        Me.LstBank.Size = New System.Drawing.Size(388, 109)
        Me.LstBank.TabIndex = 58
        Me.LstBank.UseCompatibleStateImageBehavior = False
        Me.LstBank.View = System.Windows.Forms.View.Details
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label111.ForeColor = System.Drawing.Color.Blue
        Me.Label111.Location = New System.Drawing.Point(5, 48)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(40, 13)
        Me.Label111.TabIndex = 57
        Me.Label111.Text = "ChqNo"
        '
        'TxtChqNo
        '
        Me.TxtChqNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChqNo.Location = New System.Drawing.Point(64, 45)
        Me.TxtChqNo.Name = "TxtChqNo"
        Me.TxtChqNo.Size = New System.Drawing.Size(103, 20)
        Me.TxtChqNo.TabIndex = 54
        Me.TxtChqNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtChqAmt
        '
        Me.TxtChqAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtChqAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtChqAmt.Location = New System.Drawing.Point(292, 45)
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
        Me.CboBank.Location = New System.Drawing.Point(64, 13)
        Me.CboBank.Name = "CboBank"
        Me.CboBank.Size = New System.Drawing.Size(228, 21)
        Me.CboBank.TabIndex = 49
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label112.ForeColor = System.Drawing.Color.Blue
        Me.Label112.Location = New System.Drawing.Point(5, 17)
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
        Me.TxtBankCharge.Location = New System.Drawing.Point(198, 45)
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
        Me.Label115.Location = New System.Drawing.Point(252, 48)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(43, 13)
        Me.Label115.TabIndex = 55
        Me.Label115.Text = "Amount"
        '
        'TxtToBeBalance
        '
        Me.TxtToBeBalance.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtToBeBalance.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtToBeBalance.Location = New System.Drawing.Point(1108, 434)
        Me.TxtToBeBalance.Name = "TxtToBeBalance"
        Me.TxtToBeBalance.Size = New System.Drawing.Size(107, 26)
        Me.TxtToBeBalance.TabIndex = 694
        Me.TxtToBeBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.ForeColor = System.Drawing.Color.Blue
        Me.Label71.Location = New System.Drawing.Point(990, 437)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(109, 20)
        Me.Label71.TabIndex = 693
        Me.Label71.Text = "ToBe Balance"
        '
        'TxtCheque
        '
        Me.TxtCheque.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCheque.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCheque.Location = New System.Drawing.Point(880, 488)
        Me.TxtCheque.Name = "TxtCheque"
        Me.TxtCheque.Size = New System.Drawing.Size(107, 26)
        Me.TxtCheque.TabIndex = 691
        Me.TxtCheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCreditCard
        '
        Me.TxtCreditCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCreditCard.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCreditCard.Location = New System.Drawing.Point(880, 461)
        Me.TxtCreditCard.Name = "TxtCreditCard"
        Me.TxtCreditCard.Size = New System.Drawing.Size(107, 26)
        Me.TxtCreditCard.TabIndex = 690
        Me.TxtCreditCard.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanelFind
        '
        Me.PanelFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelFind.Controls.Add(Me.CboFind)
    End Sub

End Class
