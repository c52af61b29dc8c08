Partial Class FrmJewelBill
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
Private Sub InitializeComponentPart8()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmJewelBill))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        '
        'LstCollection
        '
        Me.LstCollection.AllowDrop = True
        Me.LstCollection.AutoArrange = False
        Me.LstCollection.BackColor = System.Drawing.Color.White
        Me.LstCollection.BackgroundImageTiled = True
        Me.LstCollection.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstCollection.ForeColor = System.Drawing.Color.Black
        Me.LstCollection.FullRowSelect = True
        Me.LstCollection.GridLines = True
        Me.LstCollection.LabelEdit = True
        Me.LstCollection.Location = New System.Drawing.Point(569, 229)
        Me.LstCollection.MultiSelect = False
        Me.LstCollection.Name = "LstCollection"
        Me.LstCollection.Size = New System.Drawing.Size(96, 105)
        Me.LstCollection.TabIndex = 64
        Me.LstCollection.UseCompatibleStateImageBehavior = False
        Me.LstCollection.View = System.Windows.Forms.View.Details
        Me.LstCollection.Visible = False
        '
        'CboViewType
        '
        Me.CboViewType.FormattingEnabled = True
        Me.CboViewType.Location = New System.Drawing.Point(501, 271)
        Me.CboViewType.Name = "CboViewType"
        Me.CboViewType.Size = New System.Drawing.Size(232, 21)
        Me.CboViewType.TabIndex = 212
        Me.CboViewType.Visible = False
        '
        'FrameView
        '
        Me.FrameView.BackColor = System.Drawing.Color.Transparent
        Me.FrameView.Controls.Add(Me.FrameCustomerE)
        Me.FrameView.Controls.Add(Me.C1FlexGrid2)
        Me.FrameView.Controls.Add(Me.FrameColl)
        Me.FrameView.Controls.Add(Me.cbosubProductv)
        Me.FrameView.Controls.Add(Me.CmbParty1)
        Me.FrameView.Controls.Add(Me.Label133)
        Me.FrameView.Controls.Add(Me.TxtSearchBillNoTo)
        Me.FrameView.Controls.Add(Me.DtpViewTo)
        Me.FrameView.Controls.Add(Me.TxtToAmt)
        Me.FrameView.Controls.Add(Me.TxtFrAmt)
        Me.FrameView.Controls.Add(Me.TxtSearchBillNo)
        Me.FrameView.Controls.Add(Me.Label134)
        Me.FrameView.Controls.Add(Me.Label193)
        Me.FrameView.Controls.Add(Me.Label194)
        Me.FrameView.Controls.Add(Me.Label195)
        Me.FrameView.Controls.Add(Me.cbouser)
        Me.FrameView.Controls.Add(Me.CboNode)
        Me.FrameView.Controls.Add(Me.Label196)
        Me.FrameView.Controls.Add(Me.DtpView)
        Me.FrameView.Controls.Add(Me.DataView)
        Me.FrameView.Controls.Add(Me.Label197)
        Me.FrameView.Controls.Add(Me.Label198)
        Me.FrameView.Controls.Add(Me.ComboBox4)
        Me.FrameView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameView.Location = New System.Drawing.Point(49, 251)
        Me.FrameView.Name = "FrameView"
        Me.FrameView.Size = New System.Drawing.Size(32, 260)
        Me.FrameView.TabIndex = 591
        Me.FrameView.Visible = False
        '
        'FrameCustomerE
        '
        Me.FrameCustomerE.Controls.Add(Me.CusflxE)
        Me.FrameCustomerE.Controls.Add(Me.TxtPanNoE)
        Me.FrameCustomerE.Controls.Add(Me.TxtCusCodeE)
        Me.FrameCustomerE.Controls.Add(Me.Label119)
        Me.FrameCustomerE.Controls.Add(Me.Label120)
        Me.FrameCustomerE.Controls.Add(Me.TxtPhoneE)
        Me.FrameCustomerE.Controls.Add(Me.TxtAdd3E)
        Me.FrameCustomerE.Controls.Add(Me.TxtAdd2E)
        Me.FrameCustomerE.Controls.Add(Me.CboCityE)
        Me.FrameCustomerE.Controls.Add(Me.CboAreaE)
        Me.FrameCustomerE.Controls.Add(Me.TxtAdd1E)
        Me.FrameCustomerE.Controls.Add(Me.TxtDoorNoE)
        Me.FrameCustomerE.Controls.Add(Me.TxtCoE)
        Me.FrameCustomerE.Controls.Add(Me.TxtNameE)
        Me.FrameCustomerE.Controls.Add(Me.TxtPinCodeE)
        Me.FrameCustomerE.Controls.Add(Me.TxtCellE)
        Me.FrameCustomerE.Controls.Add(Me.Label121)
        Me.FrameCustomerE.Controls.Add(Me.Label122)
        Me.FrameCustomerE.Controls.Add(Me.Label123)
        Me.FrameCustomerE.Controls.Add(Me.Label124)
        Me.FrameCustomerE.Controls.Add(Me.Label125)
        Me.FrameCustomerE.Controls.Add(Me.Label126)
        Me.FrameCustomerE.Controls.Add(Me.Label127)
        Me.FrameCustomerE.Controls.Add(Me.Label128)
        Me.FrameCustomerE.Controls.Add(Me.Label129)
        Me.FrameCustomerE.Controls.Add(Me.Label132)
        Me.FrameCustomerE.Controls.Add(Me.ChkAddressE)
        Me.FrameCustomerE.Location = New System.Drawing.Point(224, -38)
        Me.FrameCustomerE.Name = "FrameCustomerE"
        Me.FrameCustomerE.Size = New System.Drawing.Size(54, 53)
        Me.FrameCustomerE.TabIndex = 196
        Me.FrameCustomerE.TabStop = False
        Me.FrameCustomerE.Visible = False
        '
        'CusflxE
        '
        Me.CusflxE.AllowColumnReorder = True
        Me.CusflxE.AllowDrop = True
        Me.CusflxE.AutoArrange = False
        Me.CusflxE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CusflxE.BackgroundImageTiled = True
        Me.CusflxE.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CusflxE.ForeColor = System.Drawing.Color.Black
        Me.CusflxE.FullRowSelect = True
        Me.CusflxE.GridLines = True
        Me.CusflxE.LabelEdit = True
        Me.CusflxE.Location = New System.Drawing.Point(6, 11)
        Me.CusflxE.MultiSelect = False
        Me.CusflxE.Name = "CusflxE"
        Me.CusflxE.Size = New System.Drawing.Size(529, 275)
        Me.CusflxE.TabIndex = 517
        Me.CusflxE.UseCompatibleStateImageBehavior = False
        Me.CusflxE.View = System.Windows.Forms.View.Details
        Me.CusflxE.Visible = False
        '
        'TxtPanNoE
        '
        Me.TxtPanNoE.AcceptsReturn = True
        Me.TxtPanNoE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPanNoE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPanNoE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPanNoE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPanNoE.Location = New System.Drawing.Point(339, 496)
        Me.TxtPanNoE.MaxLength = 0
        Me.TxtPanNoE.Name = "TxtPanNoE"
        Me.TxtPanNoE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPanNoE.Size = New System.Drawing.Size(197, 26)
        Me.TxtPanNoE.TabIndex = 61
        '
        'TxtCusCodeE
        '
        Me.TxtCusCodeE.AcceptsReturn = True
        Me.TxtCusCodeE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCusCodeE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCusCodeE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCusCodeE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCusCodeE.Location = New System.Drawing.Point(443, 292)
        Me.TxtCusCodeE.MaxLength = 0
        Me.TxtCusCodeE.Name = "TxtCusCodeE"
        Me.TxtCusCodeE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCusCodeE.Size = New System.Drawing.Size(93, 26)
        Me.TxtCusCodeE.TabIndex = 59
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.BackColor = System.Drawing.Color.Transparent
        Me.Label119.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label119.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label119.ForeColor = System.Drawing.Color.Blue
        Me.Label119.Location = New System.Drawing.Point(301, 441)
        Me.Label119.Name = "Label119"
        Me.Label119.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label119.Size = New System.Drawing.Size(30, 16)
        Me.Label119.TabIndex = 53
        Me.Label119.Text = "City"
        '
        'Label120
        '
        Me.Label120.AutoSize = True
        Me.Label120.BackColor = System.Drawing.Color.Transparent
        Me.Label120.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label120.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label120.ForeColor = System.Drawing.Color.Blue
        Me.Label120.Location = New System.Drawing.Point(174, 354)
        Me.Label120.Name = "Label120"
        Me.Label120.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label120.Size = New System.Drawing.Size(59, 16)
        Me.Label120.TabIndex = 50
        Me.Label120.Text = "Address"
        '
        'TxtPhoneE
        '
        Me.TxtPhoneE.AcceptsReturn = True
        Me.TxtPhoneE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPhoneE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPhoneE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPhoneE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPhoneE.Location = New System.Drawing.Point(339, 467)
        Me.TxtPhoneE.MaxLength = 0
        Me.TxtPhoneE.Name = "TxtPhoneE"
        Me.TxtPhoneE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPhoneE.Size = New System.Drawing.Size(198, 26)
        Me.TxtPhoneE.TabIndex = 47
        '
        'TxtAdd3E
        '
        Me.TxtAdd3E.AcceptsReturn = True
        Me.TxtAdd3E.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAdd3E.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAdd3E.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdd3E.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAdd3E.Location = New System.Drawing.Point(60, 408)
        Me.TxtAdd3E.MaxLength = 0
        Me.TxtAdd3E.Name = "TxtAdd3E"
        Me.TxtAdd3E.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAdd3E.Size = New System.Drawing.Size(476, 26)
        Me.TxtAdd3E.TabIndex = 41
        '
        'TxtAdd2E
        '
        Me.TxtAdd2E.AcceptsReturn = True
        Me.TxtAdd2E.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAdd2E.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAdd2E.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdd2E.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAdd2E.Location = New System.Drawing.Point(60, 379)
        Me.TxtAdd2E.MaxLength = 0
        Me.TxtAdd2E.Name = "TxtAdd2E"
        Me.TxtAdd2E.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAdd2E.Size = New System.Drawing.Size(476, 26)
        Me.TxtAdd2E.TabIndex = 40
        '
        'CboCityE
        '
        Me.CboCityE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCityE.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboCityE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCityE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboCityE.Location = New System.Drawing.Point(338, 437)
        Me.CboCityE.Name = "CboCityE"
        Me.CboCityE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboCityE.Size = New System.Drawing.Size(201, 26)
        Me.CboCityE.TabIndex = 44
        '
        'CboAreaE
        '
        Me.CboAreaE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboAreaE.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboAreaE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboAreaE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboAreaE.Location = New System.Drawing.Point(60, 437)
        Me.CboAreaE.Name = "CboAreaE"
        Me.CboAreaE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboAreaE.Size = New System.Drawing.Size(233, 26)
        Me.CboAreaE.TabIndex = 43
        '
        'TxtAdd1E
        '
        Me.TxtAdd1E.AcceptsReturn = True
        Me.TxtAdd1E.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAdd1E.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAdd1E.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAdd1E.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAdd1E.Location = New System.Drawing.Point(233, 350)
        Me.TxtAdd1E.MaxLength = 0
        Me.TxtAdd1E.Name = "TxtAdd1E"
        Me.TxtAdd1E.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAdd1E.Size = New System.Drawing.Size(303, 26)
        Me.TxtAdd1E.TabIndex = 39
        '
        'TxtDoorNoE
        '
        Me.TxtDoorNoE.AcceptsReturn = True
        Me.TxtDoorNoE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDoorNoE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDoorNoE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDoorNoE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDoorNoE.Location = New System.Drawing.Point(60, 350)
        Me.TxtDoorNoE.MaxLength = 0
        Me.TxtDoorNoE.Name = "TxtDoorNoE"
        Me.TxtDoorNoE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDoorNoE.Size = New System.Drawing.Size(110, 26)
        Me.TxtDoorNoE.TabIndex = 38
        '
        'TxtCoE
        '
        Me.TxtCoE.AcceptsReturn = True
        Me.TxtCoE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCoE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCoE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCoE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCoE.Location = New System.Drawing.Point(60, 321)
        Me.TxtCoE.MaxLength = 0
        Me.TxtCoE.Name = "TxtCoE"
        Me.TxtCoE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCoE.Size = New System.Drawing.Size(476, 26)
        Me.TxtCoE.TabIndex = 37
        '
        'TxtNameE
        '
        Me.TxtNameE.AcceptsReturn = True
        Me.TxtNameE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtNameE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtNameE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNameE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtNameE.Location = New System.Drawing.Point(60, 292)
        Me.TxtNameE.MaxLength = 0
        Me.TxtNameE.Name = "TxtNameE"
        Me.TxtNameE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtNameE.Size = New System.Drawing.Size(328, 26)
        Me.TxtNameE.TabIndex = 36
        '
        'TxtPinCodeE
        '
        Me.TxtPinCodeE.AcceptsReturn = True
        Me.TxtPinCodeE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPinCodeE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPinCodeE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPinCodeE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPinCodeE.Location = New System.Drawing.Point(60, 467)
        Me.TxtPinCodeE.MaxLength = 0
        Me.TxtPinCodeE.Name = "TxtPinCodeE"
        Me.TxtPinCodeE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPinCodeE.Size = New System.Drawing.Size(231, 26)
        Me.TxtPinCodeE.TabIndex = 45
        '
        'TxtCellE
        '
        Me.TxtCellE.AcceptsReturn = True
        Me.TxtCellE.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCellE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCellE.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCellE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCellE.Location = New System.Drawing.Point(60, 496)
        Me.TxtCellE.MaxLength = 0
        Me.TxtCellE.Name = "TxtCellE"
        Me.TxtCellE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCellE.Size = New System.Drawing.Size(231, 26)
        Me.TxtCellE.TabIndex = 42
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.BackColor = System.Drawing.Color.Transparent
        Me.Label121.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label121.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label121.ForeColor = System.Drawing.Color.Blue
        Me.Label121.Location = New System.Drawing.Point(-2, 500)
        Me.Label121.Name = "Label121"
        Me.Label121.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label121.Size = New System.Drawing.Size(52, 16)
        Me.Label121.TabIndex = 55
        Me.Label121.Text = "Cell No"
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.BackColor = System.Drawing.Color.Transparent
        Me.Label122.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label122.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label122.ForeColor = System.Drawing.Color.Blue
        Me.Label122.Location = New System.Drawing.Point(-2, 472)
        Me.Label122.Name = "Label122"
        Me.Label122.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label122.Size = New System.Drawing.Size(58, 16)
        Me.Label122.TabIndex = 54
        Me.Label122.Text = "Pincode"
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.BackColor = System.Drawing.Color.Transparent
        Me.Label123.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label123.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label123.ForeColor = System.Drawing.Color.Blue
        Me.Label123.Location = New System.Drawing.Point(-2, 443)
        Me.Label123.Name = "Label123"
        Me.Label123.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label123.Size = New System.Drawing.Size(37, 16)
        Me.Label123.TabIndex = 52
        Me.Label123.Text = "Area"
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.BackColor = System.Drawing.Color.Transparent
        Me.Label124.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label124.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label124.ForeColor = System.Drawing.Color.Blue
        Me.Label124.Location = New System.Drawing.Point(-2, 355)
        Me.Label124.Name = "Label124"
        Me.Label124.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label124.Size = New System.Drawing.Size(59, 16)
        Me.Label124.TabIndex = 51
        Me.Label124.Text = "Door No"
        '
        'Label125
        '
        Me.Label125.AutoSize = True
        Me.Label125.BackColor = System.Drawing.Color.Transparent
        Me.Label125.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label125.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label125.ForeColor = System.Drawing.Color.Blue
        Me.Label125.Location = New System.Drawing.Point(-2, 328)
        Me.Label125.Name = "Label125"
        Me.Label125.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label125.Size = New System.Drawing.Size(29, 16)
        Me.Label125.TabIndex = 48
        Me.Label125.Text = "C/o"
        '
        'Label126
        '
        Me.Label126.AutoSize = True
        Me.Label126.BackColor = System.Drawing.Color.Transparent
        Me.Label126.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label126.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label126.ForeColor = System.Drawing.Color.Blue
        Me.Label126.Location = New System.Drawing.Point(-2, 384)
        Me.Label126.Name = "Label126"
        Me.Label126.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label126.Size = New System.Drawing.Size(66, 16)
        Me.Label126.TabIndex = 56
        Me.Label126.Text = "Address1"
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.BackColor = System.Drawing.Color.Transparent
        Me.Label127.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label127.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label127.ForeColor = System.Drawing.Color.Blue
        Me.Label127.Location = New System.Drawing.Point(-2, 414)
        Me.Label127.Name = "Label127"
        Me.Label127.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label127.Size = New System.Drawing.Size(66, 16)
        Me.Label127.TabIndex = 57
        Me.Label127.Text = "Address2"
        '
        'Label128
        '
        Me.Label128.AutoSize = True
        Me.Label128.BackColor = System.Drawing.Color.Transparent
        Me.Label128.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label128.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label128.ForeColor = System.Drawing.Color.Blue
        Me.Label128.Location = New System.Drawing.Point(385, 296)
        Me.Label128.Name = "Label128"
        Me.Label128.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label128.Size = New System.Drawing.Size(64, 16)
        Me.Label128.TabIndex = 60
        Me.Label128.Text = "CusCode"
        '
        'Label129
        '
        Me.Label129.AutoSize = True
        Me.Label129.BackColor = System.Drawing.Color.Transparent
        Me.Label129.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label129.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label129.ForeColor = System.Drawing.Color.Blue
        Me.Label129.Location = New System.Drawing.Point(292, 499)
        Me.Label129.Name = "Label129"
        Me.Label129.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label129.Size = New System.Drawing.Size(50, 16)
        Me.Label129.TabIndex = 62
        Me.Label129.Text = "PanNo"
        '
        'Label132
        '
        Me.Label132.AutoSize = True
        Me.Label132.BackColor = System.Drawing.Color.Transparent
        Me.Label132.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label132.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label132.ForeColor = System.Drawing.Color.Blue
        Me.Label132.Location = New System.Drawing.Point(294, 471)
        Me.Label132.Name = "Label132"
        Me.Label132.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label132.Size = New System.Drawing.Size(47, 16)
        Me.Label132.TabIndex = 58
        Me.Label132.Text = "Phone"
        '
        'ChkAddressE
        '
        Me.ChkAddressE.AutoSize = True
        Me.ChkAddressE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAddressE.ForeColor = System.Drawing.Color.Blue
        Me.ChkAddressE.Location = New System.Drawing.Point(-2, 295)
        Me.ChkAddressE.Name = "ChkAddressE"
        Me.ChkAddressE.Size = New System.Drawing.Size(78, 20)
        Me.ChkAddressE.TabIndex = 518
        Me.ChkAddressE.Text = "Address"
        Me.ChkAddressE.UseVisualStyleBackColor = True
        '
        'C1FlexGrid2
        '
        Me.C1FlexGrid2.AllowEditing = False
        Me.C1FlexGrid2.ColumnInfo = "10,1,0,0,0,115,Columns:"
        Me.C1FlexGrid2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C1FlexGrid2.Location = New System.Drawing.Point(467, 90)
        Me.C1FlexGrid2.Name = "C1FlexGrid2"
        Me.C1FlexGrid2.Rows.DefaultSize = 23
        Me.C1FlexGrid2.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.C1FlexGrid2.Size = New System.Drawing.Size(501, 520)
        Me.C1FlexGrid2.StyleInfo = resources.GetString("C1FlexGrid2.StyleInfo")
        Me.C1FlexGrid2.TabIndex = 195
        Me.C1FlexGrid2.Visible = False
        '
        'FrameColl
        '
        Me.FrameColl.BackColor = System.Drawing.Color.Transparent
        Me.FrameColl.Controls.Add(Me.DataSalView)
        Me.FrameColl.Controls.Add(Me.DataColl)
        Me.FrameColl.Location = New System.Drawing.Point(3, 0)
        Me.FrameColl.Name = "FrameColl"
        Me.FrameColl.Size = New System.Drawing.Size(1067, 129)
        Me.FrameColl.TabIndex = 197
        '
        'DataSalView
        '
        Me.DataSalView.AllowUserToDeleteRows = False
        Me.DataSalView.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataSalView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataSalView.Location = New System.Drawing.Point(412, 6)
        Me.DataSalView.MultiSelect = False
        Me.DataSalView.Name = "DataSalView"
        Me.DataSalView.ReadOnly = True
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataSalView.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataSalView.Size = New System.Drawing.Size(595, 195)
        Me.DataSalView.TabIndex = 88
        '
        'DataColl
        '
        Me.DataColl.AllowUserToDeleteRows = False
        Me.DataColl.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataColl.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataColl.Location = New System.Drawing.Point(7, 6)
        Me.DataColl.MultiSelect = False
        Me.DataColl.Name = "DataColl"
        Me.DataColl.ReadOnly = True
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataColl.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DataColl.Size = New System.Drawing.Size(400, 195)
        Me.DataColl.TabIndex = 87
        '
        'cbosubProductv
        '
        Me.cbosubProductv.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbosubProductv.FormattingEnabled = True
        Me.cbosubProductv.Location = New System.Drawing.Point(349, 43)
        Me.cbosubProductv.Name = "cbosubProductv"
        Me.cbosubProductv.Size = New System.Drawing.Size(319, 24)
        Me.cbosubProductv.TabIndex = 210
        '
        'CmbParty1
        '
        Me.CmbParty1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbParty1.FormattingEnabled = True
        Me.CmbParty1.Location = New System.Drawing.Point(718, 43)
        Me.CmbParty1.Name = "CmbParty1"
        Me.CmbParty1.Size = New System.Drawing.Size(249, 24)
        Me.CmbParty1.TabIndex = 209
        '
        'Label133
        '
        Me.Label133.AutoSize = True
        Me.Label133.ForeColor = System.Drawing.Color.Blue
        Me.Label133.Location = New System.Drawing.Point(3, 11)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(37, 16)
        Me.Label133.TabIndex = 206
        Me.Label133.Text = "Date"
        '
        'TxtSearchBillNoTo
        '
        Me.TxtSearchBillNoTo.Location = New System.Drawing.Point(162, 45)
        Me.TxtSearchBillNoTo.Name = "TxtSearchBillNoTo"
        Me.TxtSearchBillNoTo.Size = New System.Drawing.Size(126, 22)
        Me.TxtSearchBillNoTo.TabIndex = 205
        '
        'DtpViewTo
        '
        Me.DtpViewTo.CustomFormat = "dd/MMM/yyyy"
        Me.DtpViewTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpViewTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpViewTo.Location = New System.Drawing.Point(162, 6)
        Me.DtpViewTo.Name = "DtpViewTo"
        Me.DtpViewTo.Size = New System.Drawing.Size(126, 24)
        Me.DtpViewTo.TabIndex = 204
        '
        'TxtToAmt
        '
        Me.TxtToAmt.Location = New System.Drawing.Point(861, 8)
        Me.TxtToAmt.Name = "TxtToAmt"
        Me.TxtToAmt.Size = New System.Drawing.Size(106, 22)
        Me.TxtToAmt.TabIndex = 203
        '
        'TxtFrAmt
        '
        Me.TxtFrAmt.Location = New System.Drawing.Point(718, 8)
        Me.TxtFrAmt.Name = "TxtFrAmt"
        Me.TxtFrAmt.Size = New System.Drawing.Size(106, 22)
        Me.TxtFrAmt.TabIndex = 202
        '
        'TxtSearchBillNo
        '
        Me.TxtSearchBillNo.Location = New System.Drawing.Point(40, 45)
        Me.TxtSearchBillNo.Name = "TxtSearchBillNo"
        Me.TxtSearchBillNo.Size = New System.Drawing.Size(126, 22)
        Me.TxtSearchBillNo.TabIndex = 201
        '
        'Label134
        '
        Me.Label134.AutoSize = True
        Me.Label134.ForeColor = System.Drawing.Color.Blue
        Me.Label134.Location = New System.Drawing.Point(668, 48)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(45, 16)
        Me.Label134.TabIndex = 199
        Me.Label134.Text = "Name"
        '
        'Label193
        '
        Me.Label193.AutoSize = True
        Me.Label193.ForeColor = System.Drawing.Color.Blue
        Me.Label193.Location = New System.Drawing.Point(831, 11)
        Me.Label193.Name = "Label193"
        Me.Label193.Size = New System.Drawing.Size(25, 16)
        Me.Label193.TabIndex = 98
        Me.Label193.Text = "To"
        '
        'Label194
        '
        Me.Label194.AutoSize = True
        Me.Label194.ForeColor = System.Drawing.Color.Blue
        Me.Label194.Location = New System.Drawing.Point(668, 11)
        Me.Label194.Name = "Label194"
        Me.Label194.Size = New System.Drawing.Size(65, 16)
        Me.Label194.TabIndex = 96
        Me.Label194.Text = "Amt From"
        '
        'Label195
        '
        Me.Label195.AutoSize = True
        Me.Label195.ForeColor = System.Drawing.Color.Blue
        Me.Label195.Location = New System.Drawing.Point(0, 47)
        Me.Label195.Name = "Label195"
        Me.Label195.Size = New System.Drawing.Size(44, 16)
        Me.Label195.TabIndex = 94
        Me.Label195.Text = "BillNo"
        '
        'cbouser
        '
        Me.cbouser.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbouser.FormattingEnabled = True
        Me.cbouser.Location = New System.Drawing.Point(471, 6)
        Me.cbouser.Name = "cbouser"
        Me.cbouser.Size = New System.Drawing.Size(196, 24)
        Me.cbouser.TabIndex = 91
        '
        'CboNode
        '
        Me.CboNode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboNode.FormattingEnabled = True
        Me.CboNode.Location = New System.Drawing.Point(349, 6)
        Me.CboNode.Name = "CboNode"
        Me.CboNode.Size = New System.Drawing.Size(93, 24)
        Me.CboNode.TabIndex = 89
        '
        'Label196
        '
        Me.Label196.AutoSize = True
        Me.Label196.ForeColor = System.Drawing.Color.Blue
        Me.Label196.Location = New System.Drawing.Point(292, 10)
        Me.Label196.Name = "Label196"
        Me.Label196.Size = New System.Drawing.Size(42, 16)
        Me.Label196.TabIndex = 88
        Me.Label196.Text = "Node"
        '
        'DtpView
        '
        Me.DtpView.CustomFormat = "dd/MMM/yyyy"
        Me.DtpView.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpView.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpView.Location = New System.Drawing.Point(40, 6)
        Me.DtpView.Name = "DtpView"
        Me.DtpView.Size = New System.Drawing.Size(126, 24)
        Me.DtpView.TabIndex = 87
        '
        'DataView
        '
        Me.DataView.AllowUserToDeleteRows = False
        Me.DataView.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataView.Location = New System.Drawing.Point(3, 210)
        Me.DataView.Name = "DataView"
        Me.DataView.ReadOnly = True
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataView.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DataView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataView.Size = New System.Drawing.Size(970, 437)
        Me.DataView.TabIndex = 86
        '
        'Label197
        '
        Me.Label197.AutoSize = True
        Me.Label197.ForeColor = System.Drawing.Color.Blue
        Me.Label197.Location = New System.Drawing.Point(292, 48)
        Me.Label197.Name = "Label197"
        Me.Label197.Size = New System.Drawing.Size(54, 16)
        Me.Label197.TabIndex = 92
        Me.Label197.Text = "Product"
        '
        'Label198
        '
        Me.Label198.AutoSize = True
        Me.Label198.ForeColor = System.Drawing.Color.Blue
        Me.Label198.Location = New System.Drawing.Point(438, 11)
        Me.Label198.Name = "Label198"
        Me.Label198.Size = New System.Drawing.Size(37, 16)
        Me.Label198.TabIndex = 90
        Me.Label198.Text = "User"
        '
        'ComboBox4
        '
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Location = New System.Drawing.Point(41, 80)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(232, 24)
        Me.ComboBox4.TabIndex = 211
        '
        'SKOpenFileDialog
        '
        Me.SKOpenFileDialog.FileName = "OpenFileDialog1"
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'FrameChit
        '
        Me.FrameChit.BackColor = System.Drawing.Color.Transparent
        Me.FrameChit.Controls.Add(Me.TxtSavNo)
        Me.FrameChit.Controls.Add(Me.TxtChitTotNos)
        Me.FrameChit.Controls.Add(Me.Label76)
        Me.FrameChit.Controls.Add(Me.LstChit)
        Me.FrameChit.Controls.Add(Me.TxtSlipNo)
        Me.FrameChit.Controls.Add(Me.TxtChitTotAmt)
        Me.FrameChit.Controls.Add(Me.Label77)
        Me.FrameChit.Controls.Add(Me.Label78)
        Me.FrameChit.Controls.Add(Me.Label79)
        Me.FrameChit.Controls.Add(Me.Label80)
        Me.FrameChit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrameChit.Location = New System.Drawing.Point(500, 179)
        Me.FrameChit.Name = "FrameChit"
        Me.FrameChit.Size = New System.Drawing.Size(235, 204)
        Me.FrameChit.TabIndex = 592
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
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.ForeColor = System.Drawing.Color.Blue
        Me.Label76.Location = New System.Drawing.Point(-2, 184)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(53, 13)
        Me.Label76.TabIndex = 60
        Me.Label76.Text = "Total Nos"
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
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.ForeColor = System.Drawing.Color.Blue
        Me.Label77.Location = New System.Drawing.Point(92, 184)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(43, 13)
        Me.Label77.TabIndex = 55
        Me.Label77.Text = "Amount"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.ForeColor = System.Drawing.Color.Blue
        Me.Label78.Location = New System.Drawing.Point(-2, 27)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(35, 13)
        Me.Label78.TabIndex = 57
        Me.Label78.Text = "R_No"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.ForeColor = System.Drawing.Color.Blue
        Me.Label79.Location = New System.Drawing.Point(90, 27)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(46, 13)
        Me.Label79.TabIndex = 62
        Me.Label79.Text = "Sav_No"
        '
        'Label80
        '
        Me.Label80.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.ForeColor = System.Drawing.Color.Blue
        Me.Label80.Location = New System.Drawing.Point(-3, 7)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(235, 16)
        Me.Label80.TabIndex = 63
        Me.Label80.Text = "CHIT DETAILS"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrmJewelBill
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.OBVITO.My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1234, 562)
        Me.Controls.Add(Me.FrameChit)
        Me.Controls.Add(Me.FrameView)
        Me.Controls.Add(Me.FirstFrame)
        Me.Controls.Add(Me.LstCollection)
        Me.Controls.Add(Me.CboViewType)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmJewelBill"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SALES"
        Me.FirstFrame.ResumeLayout(False)
        Me.FirstFrame.PerformLayout()
        Me.FrameCreditCard.ResumeLayout(False)
        Me.FrameCreditCard.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PhotoPictureLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.FrameBank.ResumeLayout(False)
        Me.FrameBank.PerformLayout()
        CType(Me.MsfEstFill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelEstimate.ResumeLayout(False)
        Me.PanelEstimate.PerformLayout()
        CType(Me.cusflx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelOrder.ResumeLayout(False)
        Me.PanelOrder.PerformLayout()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameFinal.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.FrameCustomer.ResumeLayout(False)
        Me.FrameCustomer.PerformLayout()
        Me.PanelFind.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabEstimate.ResumeLayout(False)
        Me.TabSA.ResumeLayout(False)
        Me.TabSA.PerformLayout()
        CType(Me.MsfSA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPU.ResumeLayout(False)
        Me.TabPU.PerformLayout()
        CType(Me.MsfPU, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabSR.ResumeLayout(False)
        Me.TabSR.PerformLayout()
        CType(Me.MsfSR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameView.ResumeLayout(False)
        Me.FrameView.PerformLayout()
        Me.FrameCustomerE.ResumeLayout(False)
        Me.FrameCustomerE.PerformLayout()
        CType(Me.C1FlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameColl.ResumeLayout(False)
        CType(Me.DataSalView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataColl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameChit.ResumeLayout(False)
        Me.FrameChit.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
