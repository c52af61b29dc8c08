Partial Class FrmJewelBill
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmJewelBill))
        '
        'Label179
        '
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
        'FrameCustomer
        '
        Me.FrameCustomer.Controls.Add(Me.CboAddressSearch)
        Me.FrameCustomer.Controls.Add(Me.TxtPanNo)
        Me.FrameCustomer.Controls.Add(Me.TxtCusCode)
        Me.FrameCustomer.Controls.Add(Me.LblAddress)
        Me.FrameCustomer.Controls.Add(Me.TxtPhone)
        Me.FrameCustomer.Controls.Add(Me.TxtAddress3)
        Me.FrameCustomer.Controls.Add(Me.TxtAddress2)
        Me.FrameCustomer.Controls.Add(Me.CboCity)
        Me.FrameCustomer.Controls.Add(Me.CboArea)
        Me.FrameCustomer.Controls.Add(Me.TxtAddress1)
        Me.FrameCustomer.Controls.Add(Me.TxtDoorNo)
        Me.FrameCustomer.Controls.Add(Me.TxtCo)
        Me.FrameCustomer.Controls.Add(Me.TxtName)
        Me.FrameCustomer.Controls.Add(Me.TxtPincode)
        Me.FrameCustomer.Controls.Add(Me.TxtCellNo)
        Me.FrameCustomer.Controls.Add(Me.LblCellNo)
        Me.FrameCustomer.Controls.Add(Me.LblPincode)
        Me.FrameCustomer.Controls.Add(Me.LblArea)
        Me.FrameCustomer.Controls.Add(Me.LblDoorNo)
        Me.FrameCustomer.Controls.Add(Me.LblCo)
        Me.FrameCustomer.Controls.Add(Me.Label186)
        Me.FrameCustomer.Controls.Add(Me.Label187)
        Me.FrameCustomer.Controls.Add(Me.Label188)
        Me.FrameCustomer.Controls.Add(Me.Label189)
        Me.FrameCustomer.Controls.Add(Me.Label190)
        Me.FrameCustomer.Controls.Add(Me.LblCity)
        Me.FrameCustomer.Location = New System.Drawing.Point(116, 426)
        Me.FrameCustomer.Name = "FrameCustomer"
        Me.FrameCustomer.Size = New System.Drawing.Size(541, 250)
        Me.FrameCustomer.TabIndex = 58
        Me.FrameCustomer.TabStop = False
        '
        'CboAddressSearch
        '
        Me.CboAddressSearch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboAddressSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboAddressSearch.FormattingEnabled = True
        Me.CboAddressSearch.Location = New System.Drawing.Point(0, 13)
        Me.CboAddressSearch.Name = "CboAddressSearch"
        Me.CboAddressSearch.Size = New System.Drawing.Size(60, 21)
        Me.CboAddressSearch.TabIndex = 521
        '
        'TxtPanNo
        '
        Me.TxtPanNo.AcceptsReturn = True
        Me.TxtPanNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPanNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPanNo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPanNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPanNo.Location = New System.Drawing.Point(335, 215)
        Me.TxtPanNo.MaxLength = 0
        Me.TxtPanNo.Name = "TxtPanNo"
        Me.TxtPanNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPanNo.Size = New System.Drawing.Size(201, 26)
        Me.TxtPanNo.TabIndex = 61
        '
        'TxtCusCode
        '
        Me.TxtCusCode.AcceptsReturn = True
        Me.TxtCusCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCusCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCusCode.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCusCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCusCode.Location = New System.Drawing.Point(443, 11)
        Me.TxtCusCode.MaxLength = 0
        Me.TxtCusCode.Name = "TxtCusCode"
        Me.TxtCusCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCusCode.Size = New System.Drawing.Size(93, 26)
        Me.TxtCusCode.TabIndex = 59
        '
        'LblAddress
        '
        Me.LblAddress.AutoSize = True
        Me.LblAddress.BackColor = System.Drawing.Color.Transparent
        Me.LblAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblAddress.ForeColor = System.Drawing.Color.Blue
        Me.LblAddress.Location = New System.Drawing.Point(174, 73)
        Me.LblAddress.Name = "LblAddress"
        Me.LblAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblAddress.Size = New System.Drawing.Size(51, 15)
        Me.LblAddress.TabIndex = 50
        Me.LblAddress.Text = "Address"
        '
        'TxtPhone
        '
        Me.TxtPhone.AcceptsReturn = True
        Me.TxtPhone.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPhone.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPhone.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPhone.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPhone.Location = New System.Drawing.Point(335, 186)
        Me.TxtPhone.MaxLength = 0
        Me.TxtPhone.Name = "TxtPhone"
        Me.TxtPhone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPhone.Size = New System.Drawing.Size(201, 26)
        Me.TxtPhone.TabIndex = 47
        '
        'TxtAddress3
        '
        Me.TxtAddress3.AcceptsReturn = True
        Me.TxtAddress3.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAddress3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAddress3.Location = New System.Drawing.Point(60, 128)
        Me.TxtAddress3.MaxLength = 0
        Me.TxtAddress3.Name = "TxtAddress3"
        Me.TxtAddress3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress3.Size = New System.Drawing.Size(476, 26)
        Me.TxtAddress3.TabIndex = 41
        '
        'TxtAddress2
        '
        Me.TxtAddress2.AcceptsReturn = True
        Me.TxtAddress2.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAddress2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAddress2.Location = New System.Drawing.Point(60, 99)
        Me.TxtAddress2.MaxLength = 0
        Me.TxtAddress2.Name = "TxtAddress2"
        Me.TxtAddress2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress2.Size = New System.Drawing.Size(476, 26)
        Me.TxtAddress2.TabIndex = 40
        '
        'CboCity
        '
        Me.CboCity.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboCity.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboCity.Location = New System.Drawing.Point(335, 157)
        Me.CboCity.Name = "CboCity"
        Me.CboCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboCity.Size = New System.Drawing.Size(201, 26)
        Me.CboCity.TabIndex = 44
        '
        'CboArea
        '
        Me.CboArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboArea.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboArea.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboArea.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboArea.Location = New System.Drawing.Point(60, 157)
        Me.CboArea.Name = "CboArea"
        Me.CboArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboArea.Size = New System.Drawing.Size(231, 26)
        Me.CboArea.TabIndex = 43
        '
        'TxtAddress1
        '
        Me.TxtAddress1.AcceptsReturn = True
        Me.TxtAddress1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtAddress1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtAddress1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAddress1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtAddress1.Location = New System.Drawing.Point(233, 69)
        Me.TxtAddress1.MaxLength = 0
        Me.TxtAddress1.Name = "TxtAddress1"
        Me.TxtAddress1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtAddress1.Size = New System.Drawing.Size(303, 26)
        Me.TxtAddress1.TabIndex = 39
        '
        'TxtDoorNo
        '
        Me.TxtDoorNo.AcceptsReturn = True
        Me.TxtDoorNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtDoorNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtDoorNo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDoorNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtDoorNo.Location = New System.Drawing.Point(60, 69)
        Me.TxtDoorNo.MaxLength = 0
        Me.TxtDoorNo.Name = "TxtDoorNo"
        Me.TxtDoorNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtDoorNo.Size = New System.Drawing.Size(110, 26)
        Me.TxtDoorNo.TabIndex = 38
        '
        'TxtCo
        '
        Me.TxtCo.AcceptsReturn = True
        Me.TxtCo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCo.Location = New System.Drawing.Point(60, 40)
        Me.TxtCo.MaxLength = 0
        Me.TxtCo.Name = "TxtCo"
        Me.TxtCo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCo.Size = New System.Drawing.Size(476, 26)
        Me.TxtCo.TabIndex = 37
        '
        'TxtName
        '
        Me.TxtName.AcceptsReturn = True
        Me.TxtName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtName.Location = New System.Drawing.Point(60, 11)
        Me.TxtName.MaxLength = 0
        Me.TxtName.Name = "TxtName"
        Me.TxtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtName.Size = New System.Drawing.Size(328, 26)
        Me.TxtName.TabIndex = 36
        '
        'TxtPincode
        '
        Me.TxtPincode.AcceptsReturn = True
        Me.TxtPincode.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPincode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtPincode.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPincode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtPincode.Location = New System.Drawing.Point(60, 186)
        Me.TxtPincode.MaxLength = 0
        Me.TxtPincode.Name = "TxtPincode"
        Me.TxtPincode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtPincode.Size = New System.Drawing.Size(231, 26)
        Me.TxtPincode.TabIndex = 45
        '
        'TxtCellNo
        '
        Me.TxtCellNo.AcceptsReturn = True
        Me.TxtCellNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCellNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtCellNo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCellNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCellNo.Location = New System.Drawing.Point(60, 215)
        Me.TxtCellNo.MaxLength = 0
        Me.TxtCellNo.Name = "TxtCellNo"
        Me.TxtCellNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtCellNo.Size = New System.Drawing.Size(231, 26)
        Me.TxtCellNo.TabIndex = 42
        '
        'LblCellNo
        '
        Me.LblCellNo.AutoSize = True
        Me.LblCellNo.BackColor = System.Drawing.Color.Transparent
        Me.LblCellNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCellNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCellNo.ForeColor = System.Drawing.Color.Blue
        Me.LblCellNo.Location = New System.Drawing.Point(-2, 219)
        Me.LblCellNo.Name = "LblCellNo"
        Me.LblCellNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCellNo.Size = New System.Drawing.Size(47, 15)
        Me.LblCellNo.TabIndex = 55
        Me.LblCellNo.Text = "Cell No"
        '
        'LblPincode
        '
        Me.LblPincode.AutoSize = True
        Me.LblPincode.BackColor = System.Drawing.Color.Transparent
        Me.LblPincode.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblPincode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblPincode.ForeColor = System.Drawing.Color.Blue
        Me.LblPincode.Location = New System.Drawing.Point(-2, 191)
        Me.LblPincode.Name = "LblPincode"
        Me.LblPincode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblPincode.Size = New System.Drawing.Size(52, 15)
        Me.LblPincode.TabIndex = 54
        Me.LblPincode.Text = "Pincode"
        '
        'LblArea
        '
        Me.LblArea.AutoSize = True
        Me.LblArea.BackColor = System.Drawing.Color.Transparent
        Me.LblArea.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblArea.ForeColor = System.Drawing.Color.Blue
        Me.LblArea.Location = New System.Drawing.Point(-2, 162)
        Me.LblArea.Name = "LblArea"
        Me.LblArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblArea.Size = New System.Drawing.Size(32, 15)
        Me.LblArea.TabIndex = 52
        Me.LblArea.Text = "Area"
        '
        'LblDoorNo
        '
        Me.LblDoorNo.AutoSize = True
        Me.LblDoorNo.BackColor = System.Drawing.Color.Transparent
        Me.LblDoorNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblDoorNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDoorNo.ForeColor = System.Drawing.Color.Blue
        Me.LblDoorNo.Location = New System.Drawing.Point(-2, 74)
        Me.LblDoorNo.Name = "LblDoorNo"
        Me.LblDoorNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblDoorNo.Size = New System.Drawing.Size(53, 15)
        Me.LblDoorNo.TabIndex = 51
        Me.LblDoorNo.Text = "Door No"
        '
        'LblCo
        '
        Me.LblCo.AutoSize = True
        Me.LblCo.BackColor = System.Drawing.Color.Transparent
        Me.LblCo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCo.ForeColor = System.Drawing.Color.Blue
        Me.LblCo.Location = New System.Drawing.Point(-2, 47)
        Me.LblCo.Name = "LblCo"
        Me.LblCo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCo.Size = New System.Drawing.Size(25, 15)
        Me.LblCo.TabIndex = 48
        Me.LblCo.Text = "C/o"
        '
        'Label186
        '
        Me.Label186.AutoSize = True
        Me.Label186.BackColor = System.Drawing.Color.Transparent
        Me.Label186.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label186.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label186.ForeColor = System.Drawing.Color.Blue
        Me.Label186.Location = New System.Drawing.Point(-2, 103)
        Me.Label186.Name = "Label186"
        Me.Label186.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label186.Size = New System.Drawing.Size(58, 15)
        Me.Label186.TabIndex = 56
        Me.Label186.Text = "Address1"
        '
        'Label187
        '
        Me.Label187.AutoSize = True
        Me.Label187.BackColor = System.Drawing.Color.Transparent
        Me.Label187.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label187.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label187.ForeColor = System.Drawing.Color.Blue
        Me.Label187.Location = New System.Drawing.Point(-2, 133)
        Me.Label187.Name = "Label187"
        Me.Label187.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label187.Size = New System.Drawing.Size(58, 15)
        Me.Label187.TabIndex = 57
        Me.Label187.Text = "Address2"
        '
        'Label188
        '
        Me.Label188.AutoSize = True
        Me.Label188.BackColor = System.Drawing.Color.Transparent
        Me.Label188.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label188.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label188.ForeColor = System.Drawing.Color.Blue
        Me.Label188.Location = New System.Drawing.Point(385, 15)
        Me.Label188.Name = "Label188"
        Me.Label188.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label188.Size = New System.Drawing.Size(57, 15)
        Me.Label188.TabIndex = 60
        Me.Label188.Text = "CusCode"
        '
        'Label189
        '
        Me.Label189.AutoSize = True
        Me.Label189.BackColor = System.Drawing.Color.Transparent
        Me.Label189.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label189.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label189.ForeColor = System.Drawing.Color.Blue
        Me.Label189.Location = New System.Drawing.Point(292, 218)
        Me.Label189.Name = "Label189"
        Me.Label189.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label189.Size = New System.Drawing.Size(45, 15)
        Me.Label189.TabIndex = 62
        Me.Label189.Text = "PanNo"
        '
        'Label190
        '
        Me.Label190.AutoSize = True
        Me.Label190.BackColor = System.Drawing.Color.Transparent
        Me.Label190.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label190.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label190.ForeColor = System.Drawing.Color.Blue
        Me.Label190.Location = New System.Drawing.Point(292, 190)
        Me.Label190.Name = "Label190"
        Me.Label190.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label190.Size = New System.Drawing.Size(43, 15)
        Me.Label190.TabIndex = 58
        Me.Label190.Text = "Phone"
        '
        'LblCity
        '
        Me.LblCity.AutoSize = True
        Me.LblCity.BackColor = System.Drawing.Color.Transparent
        Me.LblCity.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblCity.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCity.ForeColor = System.Drawing.Color.Blue
        Me.LblCity.Location = New System.Drawing.Point(292, 160)
        Me.LblCity.Name = "LblCity"
        Me.LblCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblCity.Size = New System.Drawing.Size(26, 15)
        Me.LblCity.TabIndex = 53
        Me.LblCity.Text = "City"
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
        'PanelFind
        '
        Me.PanelFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelFind.Controls.Add(Me.CboFind)
        Me.PanelFind.Location = New System.Drawing.Point(286, 373)
        Me.PanelFind.Name = "PanelFind"
        Me.PanelFind.Size = New System.Drawing.Size(381, 160)
        Me.PanelFind.TabIndex = 483
        Me.PanelFind.Visible = False
        '
        'CboFind
        '
        Me.CboFind.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CboFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboFind.FormattingEnabled = True
        Me.CboFind.Location = New System.Drawing.Point(2, 0)
        Me.CboFind.Name = "CboFind"
        Me.CboFind.Size = New System.Drawing.Size(378, 23)
        Me.CboFind.TabIndex = 11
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
    End Sub

End Class
