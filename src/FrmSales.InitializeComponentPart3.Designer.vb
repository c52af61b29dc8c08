Partial Class FrmSales
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSales))
        Me.PanelEstimate.Controls.Add(Me.TxtWasAmt)
        Me.PanelEstimate.Controls.Add(Me.ChkSalWasGrsWt)
        Me.PanelEstimate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelEstimate.ForeColor = System.Drawing.Color.Blue
        Me.PanelEstimate.Location = New System.Drawing.Point(46, -69)
        Me.PanelEstimate.Name = "PanelEstimate"
        Me.PanelEstimate.Size = New System.Drawing.Size(269, 49)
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
        Me.TxtHMValCheck.Location = New System.Drawing.Point(422, 279)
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
        Me.Label176.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label176.ForeColor = System.Drawing.Color.Blue
        Me.Label176.Location = New System.Drawing.Point(585, 59)
        Me.Label176.Name = "Label176"
        Me.Label176.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label176.Size = New System.Drawing.Size(62, 15)
        Me.Label176.TabIndex = 57
        Me.Label176.Text = "DiaWt_CT"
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
    End Sub

End Class
