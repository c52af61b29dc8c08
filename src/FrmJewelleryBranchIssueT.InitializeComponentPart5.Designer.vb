Partial Class FrmJewelleryBranchIssueT
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmJewelleryBranchIssueT))
        Me.CboOrderNo.Size = New System.Drawing.Size(270, 23)
        Me.CboOrderNo.TabIndex = 416
        Me.Label180.AutoSize = True
        Me.Label180.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label180.ForeColor = System.Drawing.Color.Blue
        Me.Label180.Location = New System.Drawing.Point(18, 21)
        Me.Label180.Name = "Label180"
        Me.Label180.Size = New System.Drawing.Size(54, 15)
        Me.Label180.TabIndex = 417
        Me.Label180.Text = "OrderNo"
        Me.FrameFinal.BackColor = System.Drawing.Color.Transparent
        Me.FrameFinal.Controls.Add(Me.GroupBox1)
        Me.FrameFinal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(8, Byte), Integer))
        Me.FrameFinal.Location = New System.Drawing.Point(0, -6)
        Me.FrameFinal.Name = "FrameFinal"
        Me.FrameFinal.Size = New System.Drawing.Size(42, 80)
        Me.FrameFinal.TabIndex = 572
        Me.FrameFinal.TabStop = False
        Me.FrameFinal.Visible = False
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
        Me.CboCusSubProName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCusSubProName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCusSubProName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCusSubProName.FormattingEnabled = True
        Me.CboCusSubProName.Location = New System.Drawing.Point(466, 20)
        Me.CboCusSubProName.Name = "CboCusSubProName"
        Me.CboCusSubProName.Size = New System.Drawing.Size(301, 23)
        Me.CboCusSubProName.TabIndex = 407
        Me.CboCusProName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCusProName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCusProName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCusProName.FormattingEnabled = True
        Me.CboCusProName.Location = New System.Drawing.Point(71, 20)
        Me.CboCusProName.Name = "CboCusProName"
        Me.CboCusProName.Size = New System.Drawing.Size(308, 23)
        Me.CboCusProName.TabIndex = 406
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
        Me.DtpDueDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpDueDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpDueDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDueDate.Location = New System.Drawing.Point(466, 131)
        Me.DtpDueDate.Name = "DtpDueDate"
        Me.DtpDueDate.Size = New System.Drawing.Size(301, 24)
        Me.DtpDueDate.TabIndex = 394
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
        Me.TxtMaker.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtMaker.Enabled = False
        Me.TxtMaker.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMaker.Location = New System.Drawing.Point(673, 285)
        Me.TxtMaker.Name = "TxtMaker"
        Me.TxtMaker.Size = New System.Drawing.Size(104, 20)
        Me.TxtMaker.TabIndex = 588
        Me.TxtMaker.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label192.AutoSize = True
        Me.Label192.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label192.ForeColor = System.Drawing.Color.Blue
        Me.Label192.Location = New System.Drawing.Point(635, 287)
        Me.Label192.Name = "Label192"
        Me.Label192.Size = New System.Drawing.Size(42, 15)
        Me.Label192.TabIndex = 589
        Me.Label192.Text = "Maker"
        Me.Label191.AutoSize = True
        Me.Label191.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label191.ForeColor = System.Drawing.Color.Blue
        Me.Label191.Location = New System.Drawing.Point(676, 70)
        Me.Label191.Name = "Label191"
        Me.Label191.Size = New System.Drawing.Size(50, 16)
        Me.Label191.TabIndex = 587
        Me.Label191.Text = "Branch"
        Me.Label191.Visible = False
        Me.TxtStTaxs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStTaxs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStTaxs.Location = New System.Drawing.Point(547, 335)
        Me.TxtStTaxs.Name = "TxtStTaxs"
        Me.TxtStTaxs.Size = New System.Drawing.Size(84, 20)
        Me.TxtStTaxs.TabIndex = 570
        Me.TxtStTaxs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtStAmtWOTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtStAmtWOTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtStAmtWOTax.Location = New System.Drawing.Point(437, 335)
        Me.TxtStAmtWOTax.Name = "TxtStAmtWOTax"
        Me.TxtStAmtWOTax.Size = New System.Drawing.Size(84, 20)
        Me.TxtStAmtWOTax.TabIndex = 568
        Me.TxtStAmtWOTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label166.AutoSize = True
        Me.Label166.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label166.ForeColor = System.Drawing.Color.Blue
        Me.Label166.Location = New System.Drawing.Point(347, 337)
        Me.Label166.Name = "Label166"
        Me.Label166.Size = New System.Drawing.Size(49, 15)
        Me.Label166.TabIndex = 569
        Me.Label166.Text = "Amount"
        Me.TxtDealerTagID.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDealerTagID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDealerTagID.Location = New System.Drawing.Point(245, 8)
        Me.TxtDealerTagID.Name = "TxtDealerTagID"
        Me.TxtDealerTagID.Size = New System.Drawing.Size(93, 20)
        Me.TxtDealerTagID.TabIndex = 566
        Me.TxtDealerTagID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label165.AutoSize = True
        Me.Label165.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label165.ForeColor = System.Drawing.Color.Blue
        Me.Label165.Location = New System.Drawing.Point(163, 10)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(74, 15)
        Me.Label165.TabIndex = 567
        Me.Label165.Text = "Dea_TagNo"
        Me.Label163.AutoSize = True
        Me.Label163.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label163.ForeColor = System.Drawing.Color.Blue
        Me.Label163.Location = New System.Drawing.Point(344, 68)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(33, 15)
        Me.Label163.TabIndex = 565
        Me.Label163.Text = "User"
        Me.LblTrans.BackColor = System.Drawing.Color.Transparent
        Me.LblTrans.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTrans.ForeColor = System.Drawing.Color.Blue
        Me.LblTrans.Location = New System.Drawing.Point(344, 98)
        Me.LblTrans.Name = "LblTrans"
        Me.LblTrans.Size = New System.Drawing.Size(432, 38)
        Me.LblTrans.TabIndex = 476
        Me.LblTrans.Text = "ESTIMATE"
        Me.LblTrans.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label162.AutoSize = True
        Me.Label162.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label162.ForeColor = System.Drawing.Color.Blue
        Me.Label162.Location = New System.Drawing.Point(344, 35)
        Me.Label162.Name = "Label162"
        Me.Label162.Size = New System.Drawing.Size(33, 15)
        Me.Label162.TabIndex = 564
        Me.Label162.Text = "Type"
        Me.Label161.AutoSize = True
        Me.Label161.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label161.ForeColor = System.Drawing.Color.Blue
        Me.Label161.Location = New System.Drawing.Point(172, 287)
        Me.Label161.Name = "Label161"
        Me.Label161.Size = New System.Drawing.Size(38, 15)
        Me.Label161.TabIndex = 563
        Me.Label161.Text = "Value"
        Me.Label160.AutoSize = True
        Me.Label160.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label160.ForeColor = System.Drawing.Color.Blue
        Me.Label160.Location = New System.Drawing.Point(172, 261)
        Me.Label160.Name = "Label160"
        Me.Label160.Size = New System.Drawing.Size(38, 15)
        Me.Label160.TabIndex = 562
        Me.Label160.Text = "Value"
        Me.Label159.AutoSize = True
        Me.Label159.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label159.ForeColor = System.Drawing.Color.Blue
        Me.Label159.Location = New System.Drawing.Point(172, 239)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(38, 15)
        Me.Label159.TabIndex = 561
        Me.Label159.Text = "Value"
        Me.CboStSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboStSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboStSize.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboStSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboStSize.FormattingEnabled = True
        Me.CboStSize.Location = New System.Drawing.Point(437, 261)
        Me.CboStSize.Name = "CboStSize"
        Me.CboStSize.Size = New System.Drawing.Size(341, 21)
        Me.CboStSize.TabIndex = 559
        Me.Label158.AutoSize = True
        Me.Label158.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label158.ForeColor = System.Drawing.Color.Blue
        Me.Label158.Location = New System.Drawing.Point(344, 262)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(70, 15)
        Me.Label158.TabIndex = 560
        Me.Label158.Text = "Size/Sieves"
        Me.CboTransactionType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTransactionType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboTransactionType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboTransactionType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTransactionType.FormattingEnabled = True
        Me.CboTransactionType.Location = New System.Drawing.Point(397, 32)
        Me.CboTransactionType.Name = "CboTransactionType"
        Me.CboTransactionType.Size = New System.Drawing.Size(245, 23)
        Me.CboTransactionType.TabIndex = 475
        Me.TxtPurity.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPurity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurity.Location = New System.Drawing.Point(68, 187)
        Me.TxtPurity.Name = "TxtPurity"
        Me.TxtPurity.Size = New System.Drawing.Size(91, 20)
        Me.TxtPurity.TabIndex = 557
        Me.TxtPurity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lblUserCode.BackColor = System.Drawing.Color.Transparent
        Me.lblUserCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserCode.ForeColor = System.Drawing.Color.Blue
        Me.lblUserCode.Location = New System.Drawing.Point(648, 65)
        Me.lblUserCode.Name = "lblUserCode"
        Me.lblUserCode.Size = New System.Drawing.Size(130, 21)
        Me.lblUserCode.TabIndex = 473
        Me.lblUserCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(1, 187)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(37, 15)
        Me.Label24.TabIndex = 558
        Me.Label24.Text = "Purity"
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
        Me.CboSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSettings.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSettings.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSettings.FormattingEnabled = True
        Me.CboSettings.Location = New System.Drawing.Point(68, 211)
        Me.CboSettings.Name = "CboSettings"
        Me.CboSettings.Size = New System.Drawing.Size(269, 21)
        Me.CboSettings.TabIndex = 554
        Me.TxtPictPath.Location = New System.Drawing.Point(639, 392)
        Me.TxtPictPath.Name = "TxtPictPath"
        Me.TxtPictPath.Size = New System.Drawing.Size(135, 21)
        Me.TxtPictPath.TabIndex = 477
        Me.TxtPictPath.Visible = False
        Me.lblUserName.BackColor = System.Drawing.Color.Transparent
        Me.lblUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.ForeColor = System.Drawing.Color.Blue
        Me.lblUserName.Location = New System.Drawing.Point(397, 65)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(245, 23)
        Me.lblUserName.TabIndex = 472
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label150.AutoSize = True
        Me.Label150.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label150.ForeColor = System.Drawing.Color.Blue
        Me.Label150.Location = New System.Drawing.Point(0, 214)
        Me.Label150.Name = "Label150"
        Me.Label150.Size = New System.Drawing.Size(51, 15)
        Me.Label150.TabIndex = 555
        Me.Label150.Text = "Settings"
        Me.CboMC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboMC.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboMC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboMC.FormattingEnabled = True
        Me.CboMC.Location = New System.Drawing.Point(68, 261)
        Me.CboMC.Name = "CboMC"
        Me.CboMC.Size = New System.Drawing.Size(93, 21)
        Me.CboMC.TabIndex = 552
        Me.Label147.AutoSize = True
        Me.Label147.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label147.ForeColor = System.Drawing.Color.Blue
        Me.Label147.Location = New System.Drawing.Point(1, 261)
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(26, 15)
        Me.Label147.TabIndex = 549
        Me.Label147.Text = "MC"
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
        Me.TxtEstTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtEstTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEstTotal.ForeColor = System.Drawing.Color.Black
        Me.TxtEstTotal.Location = New System.Drawing.Point(60, 255)
        Me.TxtEstTotal.Name = "TxtEstTotal"
        Me.TxtEstTotal.Size = New System.Drawing.Size(155, 22)
        Me.TxtEstTotal.TabIndex = 562
        Me.TxtEstTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label164.AutoSize = True
        Me.Label164.BackColor = System.Drawing.Color.Transparent
        Me.Label164.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label164.ForeColor = System.Drawing.Color.Blue
        Me.Label164.Location = New System.Drawing.Point(0, 256)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(58, 16)
        Me.Label164.TabIndex = 561
        Me.Label164.Text = "Balance"
        Me.PhotoPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture.Image = CType(resources.GetObject("PhotoPicture.Image"), System.Drawing.Image)
        Me.PhotoPicture.Location = New System.Drawing.Point(55, 20)
        Me.PhotoPicture.Name = "PhotoPicture"
        Me.PhotoPicture.Size = New System.Drawing.Size(159, 165)
        Me.PhotoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture.TabIndex = 559
        Me.PhotoPicture.TabStop = False
        Me.PhotoPicture.Visible = False
        Me.TxtPurAmtWODiaSt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPurAmtWODiaSt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurAmtWODiaSt.Location = New System.Drawing.Point(141, 495)
        Me.TxtPurAmtWODiaSt.Name = "TxtPurAmtWODiaSt"
        Me.TxtPurAmtWODiaSt.Size = New System.Drawing.Size(74, 22)
        Me.TxtPurAmtWODiaSt.TabIndex = 559
        Me.TxtPurAmtWODiaSt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label157.AutoSize = True
        Me.Label157.BackColor = System.Drawing.Color.Transparent
        Me.Label157.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label157.ForeColor = System.Drawing.Color.Blue
        Me.Label157.Location = New System.Drawing.Point(3, 496)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(31, 16)
        Me.Label157.TabIndex = 560
        Me.Label157.Text = "Amt"
        Me.TxtSalAmtWODiaSt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtSalAmtWODiaSt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSalAmtWODiaSt.Location = New System.Drawing.Point(59, 495)
        Me.TxtSalAmtWODiaSt.Name = "TxtSalAmtWODiaSt"
        Me.TxtSalAmtWODiaSt.Size = New System.Drawing.Size(81, 22)
        Me.TxtSalAmtWODiaSt.TabIndex = 558
        Me.TxtSalAmtWODiaSt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label156.AutoSize = True
        Me.Label156.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label156.ForeColor = System.Drawing.Color.Blue
        Me.Label156.Location = New System.Drawing.Point(-4, 165)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(50, 16)
        Me.Label156.TabIndex = 557
        Me.Label156.Text = "Weight"
        Me.Label155.AutoSize = True
        Me.Label155.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label155.ForeColor = System.Drawing.Color.Blue
        Me.Label155.Location = New System.Drawing.Point(-4, 139)
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(29, 16)
        Me.Label155.TabIndex = 556
        Me.Label155.Text = "GM"
        Me.Label154.AutoSize = True
        Me.Label154.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label154.ForeColor = System.Drawing.Color.Blue
        Me.Label154.Location = New System.Drawing.Point(-4, 113)
        Me.Label154.Name = "Label154"
        Me.Label154.Size = New System.Drawing.Size(26, 16)
        Me.Label154.TabIndex = 555
        Me.Label154.Text = "CT"
        Me.TxtTotDiaWtGm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotDiaWtGm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotDiaWtGm.ForeColor = System.Drawing.Color.Black
        Me.TxtTotDiaWtGm.Location = New System.Drawing.Point(60, 138)
        Me.TxtTotDiaWtGm.Name = "TxtTotDiaWtGm"
        Me.TxtTotDiaWtGm.Size = New System.Drawing.Size(75, 22)
        Me.TxtTotDiaWtGm.TabIndex = 551
        Me.TxtTotDiaWtGm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotStWtGm.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotStWtGm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotStWtGm.ForeColor = System.Drawing.Color.Black
        Me.TxtTotStWtGm.Location = New System.Drawing.Point(141, 138)
        Me.TxtTotStWtGm.Name = "TxtTotStWtGm"
        Me.TxtTotStWtGm.Size = New System.Drawing.Size(75, 22)
        Me.TxtTotStWtGm.TabIndex = 552
        Me.TxtTotStWtGm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotDiaWtTot.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotDiaWtTot.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotDiaWtTot.ForeColor = System.Drawing.Color.Black
        Me.TxtTotDiaWtTot.Location = New System.Drawing.Point(60, 164)
        Me.TxtTotDiaWtTot.Name = "TxtTotDiaWtTot"
        Me.TxtTotDiaWtTot.Size = New System.Drawing.Size(75, 22)
        Me.TxtTotDiaWtTot.TabIndex = 549
        Me.TxtTotDiaWtTot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotStWtTot.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotStWtTot.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotStWtTot.ForeColor = System.Drawing.Color.Black
        Me.TxtTotStWtTot.Location = New System.Drawing.Point(141, 164)
        Me.TxtTotStWtTot.Name = "TxtTotStWtTot"
        Me.TxtTotStWtTot.Size = New System.Drawing.Size(75, 22)
        Me.TxtTotStWtTot.TabIndex = 550
        Me.TxtTotStWtTot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotDiaWtCt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotDiaWtCt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotDiaWtCt.ForeColor = System.Drawing.Color.Black
        Me.TxtTotDiaWtCt.Location = New System.Drawing.Point(60, 111)
        Me.TxtTotDiaWtCt.Name = "TxtTotDiaWtCt"
        Me.TxtTotDiaWtCt.Size = New System.Drawing.Size(75, 22)
        Me.TxtTotDiaWtCt.TabIndex = 547
        Me.TxtTotDiaWtCt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotStWtCt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTotStWtCt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTotStWtCt.ForeColor = System.Drawing.Color.Black
        Me.TxtTotStWtCt.Location = New System.Drawing.Point(141, 111)
        Me.TxtTotStWtCt.Name = "TxtTotStWtCt"
        Me.TxtTotStWtCt.Size = New System.Drawing.Size(75, 22)
        Me.TxtTotStWtCt.TabIndex = 548
        Me.TxtTotStWtCt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtPurDiaAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPurDiaAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurDiaAmt.ForeColor = System.Drawing.Color.Black
        Me.TxtPurDiaAmt.Location = New System.Drawing.Point(142, 624)
        Me.TxtPurDiaAmt.Name = "TxtPurDiaAmt"
        Me.TxtPurDiaAmt.Size = New System.Drawing.Size(74, 22)
        Me.TxtPurDiaAmt.TabIndex = 546
        Me.TxtPurDiaAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label146.AutoSize = True
        Me.Label146.BackColor = System.Drawing.Color.Transparent
        Me.Label146.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label146.ForeColor = System.Drawing.Color.Blue
        Me.Label146.Location = New System.Drawing.Point(6, 304)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(39, 16)
        Me.Label146.TabIndex = 527
        Me.Label146.Text = "Total"
        Me.TxtPurDiaWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPurDiaWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPurDiaWt.ForeColor = System.Drawing.Color.Black
        Me.TxtPurDiaWt.Location = New System.Drawing.Point(142, 591)
        Me.TxtPurDiaWt.Name = "TxtPurDiaWt"
        Me.TxtPurDiaWt.Size = New System.Drawing.Size(74, 22)
        Me.TxtPurDiaWt.TabIndex = 545
        Me.TxtPurDiaWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label145.AutoSize = True
        Me.Label145.BackColor = System.Drawing.Color.Transparent
        Me.Label145.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label145.ForeColor = System.Drawing.Color.Blue
        Me.Label145.Location = New System.Drawing.Point(6, 335)
        Me.Label145.Name = "Label145"
    End Sub
End Class
