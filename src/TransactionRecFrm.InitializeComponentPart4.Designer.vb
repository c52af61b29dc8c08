Partial Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TransactionRecFrm))
        Me.cmdReport.Size = New System.Drawing.Size(76, 26)
        Me.cmdReport.TabIndex = 44
        Me.cmdReport.Text = "&Report"
        Me.cmdReport.UseVisualStyleBackColor = False
        Me.cmdReport.Visible = False
        Me.Msf.AllowEditing = False
        Me.Msf.BackColor = System.Drawing.Color.White
        Me.Msf.ColumnInfo = "15,0,0,0,0,85,Columns:"
        Me.Msf.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Msf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.Location = New System.Drawing.Point(11, 158)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 17
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(17, 483)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 310
        Me.Msf.Visible = False
        Me.SKOpenFileDialog.FileName = "OpenFileDialog1"
        Me.SKPrintDialog.UseEXDialog = True
        Me.ChkLazerPrint.AutoSize = True
        Me.ChkLazerPrint.BackColor = System.Drawing.Color.Transparent
        Me.ChkLazerPrint.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ChkLazerPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkLazerPrint.ForeColor = System.Drawing.Color.Blue
        Me.ChkLazerPrint.Location = New System.Drawing.Point(18, 2)
        Me.ChkLazerPrint.Name = "ChkLazerPrint"
        Me.ChkLazerPrint.Size = New System.Drawing.Size(85, 19)
        Me.ChkLazerPrint.TabIndex = 311
        Me.ChkLazerPrint.Text = "Lazer Print"
        Me.ChkLazerPrint.UseVisualStyleBackColor = False
        Me.MsfSales.AllowEditing = False
        Me.MsfSales.BackColor = System.Drawing.Color.White
        Me.MsfSales.ColumnInfo = "7,0,0,0,0,95,Columns:"
        Me.MsfSales.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfSales.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfSales.Location = New System.Drawing.Point(427, 313)
        Me.MsfSales.Name = "MsfSales"
        Me.MsfSales.Rows.DefaultSize = 19
        Me.MsfSales.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MsfSales.Size = New System.Drawing.Size(68, 58)
        Me.MsfSales.StyleInfo = resources.GetString("MsfSales.StyleInfo")
        Me.MsfSales.TabIndex = 530
        Me.MsfSales.Visible = False
        Me.MSFView.AllowEditing = False
        Me.MSFView.BackColor = System.Drawing.Color.White
        Me.MSFView.ColumnInfo = "7,0,0,0,0,95,Columns:"
        Me.MSFView.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MSFView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MSFView.Location = New System.Drawing.Point(422, 321)
        Me.MSFView.Name = "MSFView"
        Me.MSFView.Rows.DefaultSize = 19
        Me.MSFView.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MSFView.Size = New System.Drawing.Size(68, 58)
        Me.MSFView.StyleInfo = resources.GetString("MSFView.StyleInfo")
        Me.MSFView.TabIndex = 531
        Me.MSFView.Visible = False
        Me.Label60.AutoSize = True
        Me.Label60.BackColor = System.Drawing.Color.Transparent
        Me.Label60.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.ForeColor = System.Drawing.Color.Blue
        Me.Label60.Location = New System.Drawing.Point(784, 29)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(25, 17)
        Me.Label60.TabIndex = 535
        Me.Label60.Text = "To"
        Me.Label61.AutoSize = True
        Me.Label61.BackColor = System.Drawing.Color.Transparent
        Me.Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.ForeColor = System.Drawing.Color.Blue
        Me.Label61.Location = New System.Drawing.Point(579, 32)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(73, 17)
        Me.Label61.TabIndex = 534
        Me.Label61.Text = "View From"
        Me.DtpToDate.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(812, 28)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(126, 24)
        Me.DtpToDate.TabIndex = 533
        Me.DtpFrDate.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(655, 28)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(126, 24)
        Me.DtpFrDate.TabIndex = 532
        Me.CboCashCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashCounter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashCounter.FormattingEnabled = True
        Me.CboCashCounter.Location = New System.Drawing.Point(762, -30)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(26, 21)
        Me.CboCashCounter.TabIndex = 693
        Me.CboCashCounter.Visible = False
        Me.ChkFilter.AutoSize = True
        Me.ChkFilter.BackColor = System.Drawing.Color.Transparent
        Me.ChkFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkFilter.ForeColor = System.Drawing.Color.Blue
        Me.ChkFilter.Location = New System.Drawing.Point(941, 31)
        Me.ChkFilter.Name = "ChkFilter"
        Me.ChkFilter.Size = New System.Drawing.Size(53, 19)
        Me.ChkFilter.TabIndex = 694
        Me.ChkFilter.Text = "Filter"
        Me.ChkFilter.UseVisualStyleBackColor = False
        Me.CboMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMetal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboMetal.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboMetal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.CboMetal.FormattingEnabled = True
        Me.CboMetal.Location = New System.Drawing.Point(655, 2)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Size = New System.Drawing.Size(126, 23)
        Me.CboMetal.TabIndex = 695
        Me.Label65.AutoSize = True
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.ForeColor = System.Drawing.Color.Blue
        Me.Label65.Location = New System.Drawing.Point(579, 5)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(42, 17)
        Me.Label65.TabIndex = 696
        Me.Label65.Text = "Metal"
        Me.TxtFilters.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtFilters.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFilters.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtFilters.Location = New System.Drawing.Point(794, 0)
        Me.TxtFilters.Name = "TxtFilters"
        Me.TxtFilters.Size = New System.Drawing.Size(90, 21)
        Me.TxtFilters.TabIndex = 697
        Me.TxtFilters.Visible = False
        Me.PhotoPictureLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPictureLogo.Image = CType(resources.GetObject("PhotoPictureLogo.Image"), System.Drawing.Image)
        Me.PhotoPictureLogo.Location = New System.Drawing.Point(410, 362)
        Me.PhotoPictureLogo.Name = "PhotoPictureLogo"
        Me.PhotoPictureLogo.Size = New System.Drawing.Size(201, 148)
        Me.PhotoPictureLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPictureLogo.TabIndex = 807
        Me.PhotoPictureLogo.TabStop = False
        Me.PhotoPictureLogo.Visible = False
        Me.FrameOutStanding.BackColor = System.Drawing.Color.Transparent
        Me.FrameOutStanding.Controls.Add(Me.Label134)
        Me.FrameOutStanding.Controls.Add(Me.TxtCredit)
        Me.FrameOutStanding.Controls.Add(Me.TextBox25)
        Me.FrameOutStanding.Controls.Add(Me.Label68)
        Me.FrameOutStanding.Controls.Add(Me.TextBox26)
        Me.FrameOutStanding.Controls.Add(Me.TextBox27)
        Me.FrameOutStanding.Controls.Add(Me.Label69)
        Me.FrameOutStanding.Controls.Add(Me.Label70)
        Me.FrameOutStanding.Controls.Add(Me.MsfOutStanding)
        Me.FrameOutStanding.Controls.Add(Me.CboTranNo)
        Me.FrameOutStanding.Controls.Add(Me.ComboBox3)
        Me.FrameOutStanding.Controls.Add(Me.Label71)
        Me.FrameOutStanding.Controls.Add(Me.Label72)
        Me.FrameOutStanding.Controls.Add(Me.Label73)
        Me.FrameOutStanding.Location = New System.Drawing.Point(15, 229)
        Me.FrameOutStanding.Name = "FrameOutStanding"
        Me.FrameOutStanding.Size = New System.Drawing.Size(99, 16)
        Me.FrameOutStanding.TabIndex = 808
        Me.FrameOutStanding.Visible = False
        Me.Label134.AutoSize = True
        Me.Label134.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label134.ForeColor = System.Drawing.Color.Blue
        Me.Label134.Location = New System.Drawing.Point(708, 9)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(116, 16)
        Me.Label134.TabIndex = 247
        Me.Label134.Text = "Currently Adjusted"
        Me.TxtCredit.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCredit.Enabled = False
        Me.TxtCredit.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCredit.Location = New System.Drawing.Point(848, 4)
        Me.TxtCredit.Name = "TxtCredit"
        Me.TxtCredit.Size = New System.Drawing.Size(133, 26)
        Me.TxtCredit.TabIndex = 246
        Me.TxtCredit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBox25.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox25.Enabled = False
        Me.TextBox25.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox25.ForeColor = System.Drawing.Color.Black
        Me.TextBox25.Location = New System.Drawing.Point(321, 4)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(133, 26)
        Me.TextBox25.TabIndex = 214
        Me.TextBox25.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label68.AutoSize = True
        Me.Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.ForeColor = System.Drawing.Color.Blue
        Me.Label68.Location = New System.Drawing.Point(473, 9)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(58, 16)
        Me.Label68.TabIndex = 219
        Me.Label68.Text = "Balance"
        Me.TextBox26.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox26.Enabled = False
        Me.TextBox26.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox26.ForeColor = System.Drawing.Color.Red
        Me.TextBox26.Location = New System.Drawing.Point(546, 4)
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(133, 26)
        Me.TextBox26.TabIndex = 216
        Me.TextBox26.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBox27.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TextBox27.Enabled = False
        Me.TextBox27.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox27.ForeColor = System.Drawing.Color.Black
        Me.TextBox27.Location = New System.Drawing.Point(96, 4)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(133, 26)
        Me.TextBox27.TabIndex = 215
        Me.TextBox27.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label69.AutoSize = True
        Me.Label69.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.ForeColor = System.Drawing.Color.Blue
        Me.Label69.Location = New System.Drawing.Point(247, 9)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(55, 16)
        Me.Label69.TabIndex = 218
        Me.Label69.Text = "Receipt"
        Me.Label70.AutoSize = True
        Me.Label70.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.ForeColor = System.Drawing.Color.Blue
        Me.Label70.Location = New System.Drawing.Point(21, 9)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(61, 16)
        Me.Label70.TabIndex = 217
        Me.Label70.Text = "Payment"
        Me.MsfOutStanding.BackColor = System.Drawing.Color.PowderBlue
        Me.MsfOutStanding.ColumnInfo = "7,1,0,0,0,115,Columns:"
        Me.MsfOutStanding.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.MsfOutStanding.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfOutStanding.Location = New System.Drawing.Point(2, 33)
        Me.MsfOutStanding.Name = "MsfOutStanding"
        Me.MsfOutStanding.Rows.DefaultSize = 23
        Me.MsfOutStanding.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
        Me.MsfOutStanding.Size = New System.Drawing.Size(982, 123)
        Me.MsfOutStanding.StyleInfo = resources.GetString("MsfOutStanding.StyleInfo")
        Me.MsfOutStanding.TabIndex = 195
        Me.CboTranNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTranNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboTranNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTranNo.FormattingEnabled = True
        Me.CboTranNo.Location = New System.Drawing.Point(100, 100)
        Me.CboTranNo.Name = "CboTranNo"
        Me.CboTranNo.Size = New System.Drawing.Size(199, 23)
        Me.CboTranNo.TabIndex = 46
        Me.ComboBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(101, 88)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(199, 23)
        Me.ComboBox3.TabIndex = 12
        Me.Label71.AutoSize = True
        Me.Label71.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label71.Location = New System.Drawing.Point(70, 100)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(62, 13)
        Me.Label71.TabIndex = 43
        Me.Label71.Text = "P_Branch"
        Me.Label72.AutoSize = True
        Me.Label72.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label72.Location = New System.Drawing.Point(97, 137)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(49, 13)
        Me.Label72.TabIndex = 9
        Me.Label72.Text = "TranNo"
        Me.Label73.AutoSize = True
        Me.Label73.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label73.Location = New System.Drawing.Point(329, 60)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(47, 13)
        Me.Label73.TabIndex = 213
        Me.Label73.Text = "Project"
        Me.FrameLot.BackColor = System.Drawing.Color.Transparent
        Me.FrameLot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FrameLot.Controls.Add(Me.Label89)
        Me.FrameLot.Controls.Add(Me.ComboBox2)
        Me.FrameLot.Controls.Add(Me.Label88)
        Me.FrameLot.Controls.Add(Me.ComboBox1)
        Me.FrameLot.Controls.Add(Me.RadioWOFixLot)
        Me.FrameLot.Controls.Add(Me.RadioFixLot)
        Me.FrameLot.Controls.Add(Me.RadioAllLot)
        Me.FrameLot.Controls.Add(Me.CmdClear)
        Me.FrameLot.Controls.Add(Me.TxtTagNoLot)
        Me.FrameLot.Controls.Add(Me.Label87)
        Me.FrameLot.Controls.Add(Me.MsfPurchaseDetails)
        Me.FrameLot.Controls.Add(Me.TxtLotTotAmountSele)
        Me.FrameLot.Controls.Add(Me.Label86)
        Me.FrameLot.Controls.Add(Me.TxtLotTotAmount)
        Me.FrameLot.Controls.Add(Me.Label85)
        Me.FrameLot.Controls.Add(Me.TxtLotTotWeightSele)
        Me.FrameLot.Controls.Add(Me.Label84)
        Me.FrameLot.Controls.Add(Me.TxtLotTotPcsSele)
        Me.FrameLot.Controls.Add(Me.Label83)
        Me.FrameLot.Controls.Add(Me.TxtLotTotWeight)
        Me.FrameLot.Controls.Add(Me.Label80)
        Me.FrameLot.Controls.Add(Me.TxtLotTotPcs)
        Me.FrameLot.Controls.Add(Me.Label78)
        Me.FrameLot.Controls.Add(Me.MsfTaged)
        Me.FrameLot.Controls.Add(Me.Label82)
        Me.FrameLot.Controls.Add(Me.CboTypeLot)
        Me.FrameLot.Controls.Add(Me.TxtRateLot)
        Me.FrameLot.Controls.Add(Me.Label81)
        Me.FrameLot.Controls.Add(Me.Label79)
        Me.FrameLot.Controls.Add(Me.TxtPurityLot)
        Me.FrameLot.Controls.Add(Me.TxtHMLot)
        Me.FrameLot.Controls.Add(Me.TxtMCLot)
        Me.FrameLot.Controls.Add(Me.TxtWasLot)
        Me.FrameLot.Controls.Add(Me.Label75)
        Me.FrameLot.Controls.Add(Me.CboMCLot)
        Me.FrameLot.Controls.Add(Me.CboWasLot)
        Me.FrameLot.Controls.Add(Me.CboHMLot)
        Me.FrameLot.Controls.Add(Me.Label76)
        Me.FrameLot.Controls.Add(Me.Label77)
        Me.FrameLot.Location = New System.Drawing.Point(10, 85)
        Me.FrameLot.Name = "FrameLot"
        Me.FrameLot.Size = New System.Drawing.Size(10, 53)
        Me.FrameLot.TabIndex = 809
        Me.FrameLot.Visible = False
        Me.Label89.AutoSize = True
        Me.Label89.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label89.ForeColor = System.Drawing.Color.Blue
        Me.Label89.Location = New System.Drawing.Point(813, 173)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(71, 15)
        Me.Label89.TabIndex = 748
        Me.Label89.Text = "SubProduct"
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(852, 171)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(91, 21)
        Me.ComboBox2.TabIndex = 747
        Me.Label88.AutoSize = True
        Me.Label88.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.ForeColor = System.Drawing.Color.Blue
        Me.Label88.Location = New System.Drawing.Point(668, 171)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(49, 15)
        Me.Label88.TabIndex = 746
        Me.Label88.Text = "Product"
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(707, 169)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(91, 21)
        Me.ComboBox1.TabIndex = 745
        Me.RadioWOFixLot.AutoSize = True
        Me.RadioWOFixLot.Checked = True
        Me.RadioWOFixLot.ForeColor = System.Drawing.Color.Blue
        Me.RadioWOFixLot.Location = New System.Drawing.Point(589, 170)
        Me.RadioWOFixLot.Name = "RadioWOFixLot"
        Me.RadioWOFixLot.Size = New System.Drawing.Size(83, 17)
        Me.RadioWOFixLot.TabIndex = 744
        Me.RadioWOFixLot.TabStop = True
        Me.RadioWOFixLot.Text = "With Out Fix"
        Me.RadioWOFixLot.UseVisualStyleBackColor = True
        Me.RadioFixLot.AutoSize = True
        Me.RadioFixLot.ForeColor = System.Drawing.Color.Blue
        Me.RadioFixLot.Location = New System.Drawing.Point(501, 170)
        Me.RadioFixLot.Name = "RadioFixLot"
        Me.RadioFixLot.Size = New System.Drawing.Size(74, 17)
        Me.RadioFixLot.TabIndex = 743
        Me.RadioFixLot.Text = "Fixed Only"
        Me.RadioFixLot.UseVisualStyleBackColor = True
        Me.RadioAllLot.AutoSize = True
        Me.RadioAllLot.ForeColor = System.Drawing.Color.Blue
        Me.RadioAllLot.Location = New System.Drawing.Point(409, 170)
        Me.RadioAllLot.Name = "RadioAllLot"
        Me.RadioAllLot.Size = New System.Drawing.Size(36, 17)
        Me.RadioAllLot.TabIndex = 742
        Me.RadioAllLot.Text = "All"
        Me.RadioAllLot.UseVisualStyleBackColor = True
        Me.CmdClear.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.CmdClear.AutoEllipsis = True
        Me.CmdClear.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdClear.BackColor = System.Drawing.Color.Transparent
        Me.CmdClear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdClear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdClear.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdClear.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdClear.ForeColor = System.Drawing.Color.Blue
        Me.CmdClear.Image = CType(resources.GetObject("CmdClear.Image"), System.Drawing.Image)
        Me.CmdClear.Location = New System.Drawing.Point(347, 166)
        Me.CmdClear.Name = "CmdClear"
        Me.CmdClear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdClear.Size = New System.Drawing.Size(0, 0)
        Me.CmdClear.TabIndex = 741
        Me.CmdClear.Text = "Clear"
        Me.CmdClear.UseVisualStyleBackColor = False
        Me.TxtTagNoLot.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtTagNoLot.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTagNoLot.Location = New System.Drawing.Point(44, 165)
        Me.TxtTagNoLot.Name = "TxtTagNoLot"
        Me.TxtTagNoLot.Size = New System.Drawing.Size(297, 26)
        Me.TxtTagNoLot.TabIndex = 740
        Me.TxtTagNoLot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label87.AutoSize = True
        Me.Label87.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.ForeColor = System.Drawing.Color.Blue
        Me.Label87.Location = New System.Drawing.Point(5, 171)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(44, 15)
        Me.Label87.TabIndex = 739
        Me.Label87.Text = "TagNo"
        Me.MsfPurchaseDetails.AllowEditing = False
        Me.MsfPurchaseDetails.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfPurchaseDetails.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfPurchaseDetails.ForeColor = System.Drawing.Color.Black
        Me.MsfPurchaseDetails.Location = New System.Drawing.Point(7, 2)
        Me.MsfPurchaseDetails.Name = "MsfPurchaseDetails"
        Me.MsfPurchaseDetails.Rows.DefaultSize = 19
        Me.MsfPurchaseDetails.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfPurchaseDetails.Size = New System.Drawing.Size(985, 130)
        Me.MsfPurchaseDetails.StyleInfo = resources.GetString("MsfPurchaseDetails.StyleInfo")
        Me.MsfPurchaseDetails.TabIndex = 738
        Me.TxtLotTotAmountSele.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLotTotAmountSele.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLotTotAmountSele.Location = New System.Drawing.Point(896, 504)
        Me.TxtLotTotAmountSele.Name = "TxtLotTotAmountSele"
        Me.TxtLotTotAmountSele.Size = New System.Drawing.Size(91, 20)
        Me.TxtLotTotAmountSele.TabIndex = 736
        Me.TxtLotTotAmountSele.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label86.AutoSize = True
        Me.Label86.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.ForeColor = System.Drawing.Color.Blue
        Me.Label86.Location = New System.Drawing.Point(837, 505)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(49, 15)
        Me.Label86.TabIndex = 737
        Me.Label86.Text = "Amount"
        Me.TxtLotTotAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLotTotAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLotTotAmount.Location = New System.Drawing.Point(391, 504)
        Me.TxtLotTotAmount.Name = "TxtLotTotAmount"
        Me.TxtLotTotAmount.Size = New System.Drawing.Size(91, 20)
        Me.TxtLotTotAmount.TabIndex = 734
        Me.TxtLotTotAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label85.AutoSize = True
        Me.Label85.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.ForeColor = System.Drawing.Color.Blue
        Me.Label85.Location = New System.Drawing.Point(332, 505)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(49, 15)
        Me.Label85.TabIndex = 735
        Me.Label85.Text = "Amount"
        Me.TxtLotTotWeightSele.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLotTotWeightSele.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLotTotWeightSele.Location = New System.Drawing.Point(736, 504)
        Me.TxtLotTotWeightSele.Name = "TxtLotTotWeightSele"
        Me.TxtLotTotWeightSele.Size = New System.Drawing.Size(91, 20)
        Me.TxtLotTotWeightSele.TabIndex = 732
        Me.TxtLotTotWeightSele.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label84.AutoSize = True
        Me.Label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.ForeColor = System.Drawing.Color.Blue
        Me.Label84.Location = New System.Drawing.Point(681, 505)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(45, 15)
        Me.Label84.TabIndex = 733
        Me.Label84.Text = "Weight"
        Me.TxtLotTotPcsSele.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLotTotPcsSele.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLotTotPcsSele.Location = New System.Drawing.Point(580, 504)
        Me.TxtLotTotPcsSele.Name = "TxtLotTotPcsSele"
        Me.TxtLotTotPcsSele.Size = New System.Drawing.Size(91, 20)
        Me.TxtLotTotPcsSele.TabIndex = 730
        Me.TxtLotTotPcsSele.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label83.AutoSize = True
        Me.Label83.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.ForeColor = System.Drawing.Color.Blue
        Me.Label83.Location = New System.Drawing.Point(492, 505)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(78, 15)
        Me.Label83.TabIndex = 731
        Me.Label83.Text = "Selected Pcs"
        Me.TxtLotTotWeight.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLotTotWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLotTotWeight.Location = New System.Drawing.Point(231, 504)
        Me.TxtLotTotWeight.Name = "TxtLotTotWeight"
        Me.TxtLotTotWeight.Size = New System.Drawing.Size(91, 20)
        Me.TxtLotTotWeight.TabIndex = 728
        Me.TxtLotTotWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label80.AutoSize = True
        Me.Label80.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.ForeColor = System.Drawing.Color.Blue
        Me.Label80.Location = New System.Drawing.Point(176, 505)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(45, 15)
        Me.Label80.TabIndex = 729
        Me.Label80.Text = "Weight"
        Me.TxtLotTotPcs.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtLotTotPcs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLotTotPcs.Location = New System.Drawing.Point(75, 504)
        Me.TxtLotTotPcs.Name = "TxtLotTotPcs"
        Me.TxtLotTotPcs.Size = New System.Drawing.Size(91, 20)
        Me.TxtLotTotPcs.TabIndex = 726
        Me.TxtLotTotPcs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label78.AutoSize = True
        Me.Label78.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.ForeColor = System.Drawing.Color.Blue
        Me.Label78.Location = New System.Drawing.Point(8, 505)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(57, 15)
        Me.Label78.TabIndex = 727
        Me.Label78.Text = "Total Pcs"
        Me.MsfTaged.AllowEditing = False
        Me.MsfTaged.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfTaged.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfTaged.ForeColor = System.Drawing.Color.Black
        Me.MsfTaged.Location = New System.Drawing.Point(8, 192)
        Me.MsfTaged.Name = "MsfTaged"
        Me.MsfTaged.Rows.DefaultSize = 19
        Me.MsfTaged.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfTaged.Size = New System.Drawing.Size(985, 306)
        Me.MsfTaged.StyleInfo = resources.GetString("MsfTaged.StyleInfo")
        Me.MsfTaged.TabIndex = 725
    End Sub
End Class
