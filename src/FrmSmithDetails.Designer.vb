Partial Class FrmSmithDetails
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSmithDetails))
        Me.TxtCusCode = New System.Windows.Forms.TextBox
        Me.TxtCell = New System.Windows.Forms.TextBox
        Me.TxtCusID = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.DtpFrDate = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.CmdView = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        Me.DtpToDate = New System.Windows.Forms.DateTimePicker
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.CboBranch = New System.Windows.Forms.ListView
        Me.Label6 = New System.Windows.Forms.Label
        Me.CmbLedger = New System.Windows.Forms.ComboBox
        Me.LstAddress = New System.Windows.Forms.ListView
        Me.ChkSettle = New System.Windows.Forms.CheckBox
        Me.chkWeight = New System.Windows.Forms.CheckBox
        Me.ChkOpening = New System.Windows.Forms.CheckBox
        Me.chkNil = New System.Windows.Forms.CheckBox
        Me.ChkWOReconsilation = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.TxtCIBAmt = New System.Windows.Forms.TextBox
        Me.TxtCRBAmt = New System.Windows.Forms.TextBox
        Me.TxtCIBWt = New System.Windows.Forms.TextBox
        Me.TxtCRBWt = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.TxtCurRAmt = New System.Windows.Forms.TextBox
        Me.TxtCurIAmt = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TxtCurIWt = New System.Windows.Forms.TextBox
        Me.TxtCurRWt = New System.Windows.Forms.TextBox
        Me.TxtCIAmt = New System.Windows.Forms.TextBox
        Me.TxtBalIAmt = New System.Windows.Forms.TextBox
        Me.TxtOpIAmt = New System.Windows.Forms.TextBox
        Me.TxtCRAmt = New System.Windows.Forms.TextBox
        Me.TxtBalRAmt = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.TxtOpIwt = New System.Windows.Forms.TextBox
        Me.TxtBalIWt = New System.Windows.Forms.TextBox
        Me.TxtCIWt = New System.Windows.Forms.TextBox
        Me.TxtOpRAmt = New System.Windows.Forms.TextBox
        Me.TxtBalRWt = New System.Windows.Forms.TextBox
        Me.TxtCRWt = New System.Windows.Forms.TextBox
        Me.TxtOpRWt = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.LblShow = New System.Windows.Forms.Label
        Me.CboCategory = New System.Windows.Forms.ComboBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.CboTranType = New System.Windows.Forms.ComboBox
        Me.CboMetal = New System.Windows.Forms.ComboBox
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxtCusCode
        '
        Me.TxtCusCode.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtCusCode.Location = New System.Drawing.Point(535, 301)
        Me.TxtCusCode.Name = "TxtCusCode"
        Me.TxtCusCode.Size = New System.Drawing.Size(175, 26)
        Me.TxtCusCode.TabIndex = 331
        Me.TxtCusCode.Visible = False
        '
        'TxtCell
        '
        Me.TxtCell.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtCell.Location = New System.Drawing.Point(612, 6)
        Me.TxtCell.Name = "TxtCell"
        Me.TxtCell.Size = New System.Drawing.Size(158, 26)
        Me.TxtCell.TabIndex = 2
        '
        'TxtCusID
        '
        Me.TxtCusID.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtCusID.Location = New System.Drawing.Point(364, 6)
        Me.TxtCusID.Name = "TxtCusID"
        Me.TxtCusID.Size = New System.Drawing.Size(158, 26)
        Me.TxtCusID.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(522, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 19)
        Me.Label3.TabIndex = 327
        Me.Label3.Text = "MOBILE"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(251, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 19)
        Me.Label5.TabIndex = 326
        Me.Label5.Text = "SMITH_ID"
        '
        'DtpFrDate
        '
        Me.DtpFrDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpFrDate.Location = New System.Drawing.Point(364, 83)
        Me.DtpFrDate.Name = "DtpFrDate"
        Me.DtpFrDate.Size = New System.Drawing.Size(158, 26)
        Me.DtpFrDate.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(590, 294)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 15)
        Me.Label1.TabIndex = 324
        Me.Label1.Text = "GrsWeight"
        Me.Label1.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(599, 294)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 15)
        Me.Label4.TabIndex = 323
        Me.Label4.Text = "LessWt"
        Me.Label4.Visible = False
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Times New Roman", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(582, 289)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(80, 24)
        Me.Label29.TabIndex = 322
        Me.Label29.Text = "To Date"
        Me.Label29.Visible = False
        '
        'CmdView
        '
        Me.CmdView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdView.AutoEllipsis = True
        Me.CmdView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdView.BackColor = System.Drawing.Color.Transparent
        Me.CmdView.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdView.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdView.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdView.ForeColor = System.Drawing.Color.Blue
        Me.CmdView.Image = CType(resources.GetObject("CmdView.Image"), System.Drawing.Image)
        Me.CmdView.Location = New System.Drawing.Point(612, 121)
        Me.CmdView.Name = "CmdView"
        Me.CmdView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdView.Size = New System.Drawing.Size(78, 30)
        Me.CmdView.TabIndex = 6
        Me.CmdView.Text = "&View"
        Me.CmdView.UseVisualStyleBackColor = False
        '
        'CmdExit
        '
        Me.CmdExit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdExit.AutoEllipsis = True
        Me.CmdExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CmdExit.BackColor = System.Drawing.Color.Transparent
        Me.CmdExit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.CmdExit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.CmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.Blue
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(692, 121)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdExit.Size = New System.Drawing.Size(78, 30)
        Me.CmdExit.TabIndex = 7
        Me.CmdExit.Text = "E&xit"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'DtpToDate
        '
        Me.DtpToDate.CalendarTitleForeColor = System.Drawing.SystemColors.Window
        Me.DtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpToDate.Location = New System.Drawing.Point(612, 83)
        Me.DtpToDate.Name = "DtpToDate"
        Me.DtpToDate.Size = New System.Drawing.Size(158, 26)
        Me.DtpToDate.TabIndex = 5
        '
        'Msf
        '
        Me.Msf.AllowEditing = False
        Me.Msf.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.Msf.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.ForeColor = System.Drawing.Color.Black
        Me.Msf.Location = New System.Drawing.Point(8, 166)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 19
        Me.Msf.Rows.Fixed = 3
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.Msf.Size = New System.Drawing.Size(1229, 422)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(251, 87)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 19)
        Me.Label2.TabIndex = 325
        Me.Label2.Text = "FROM DATE"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label46.ForeColor = System.Drawing.Color.Blue
        Me.Label46.Location = New System.Drawing.Point(522, 87)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(72, 19)
        Me.Label46.TabIndex = 321
        Me.Label46.Text = "TO DATE"
        '
        'CboBranch
        '
        Me.CboBranch.AllowColumnReorder = True
        Me.CboBranch.AllowDrop = True
        Me.CboBranch.AutoArrange = False
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.BackgroundImageTiled = True
        Me.CboBranch.CheckBoxes = True
        Me.CboBranch.Font = New System.Drawing.Font("Lucida Console", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.ForeColor = System.Drawing.Color.Blue
        Me.CboBranch.FullRowSelect = True
        Me.CboBranch.GridLines = True
        Me.CboBranch.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.CboBranch.LabelEdit = True
        Me.CboBranch.Location = New System.Drawing.Point(8, 45)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(232, 115)
        Me.CboBranch.TabIndex = 0
        Me.CboBranch.UseCompatibleStateImageBehavior = False
        Me.CboBranch.View = System.Windows.Forms.View.Details
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(251, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(107, 19)
        Me.Label6.TabIndex = 499
        Me.Label6.Text = "SMITH NAME"
        '
        'CmbLedger
        '
        Me.CmbLedger.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CmbLedger.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbLedger.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbLedger.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CmbLedger.FormattingEnabled = True
        Me.CmbLedger.Location = New System.Drawing.Point(364, 45)
        Me.CmbLedger.Name = "CmbLedger"
        Me.CmbLedger.Size = New System.Drawing.Size(406, 27)
        Me.CmbLedger.TabIndex = 3
        '
        'LstAddress
        '
        Me.LstAddress.AllowColumnReorder = True
        Me.LstAddress.AllowDrop = True
        Me.LstAddress.AutoArrange = False
        Me.LstAddress.BackColor = System.Drawing.Color.White
        Me.LstAddress.BackgroundImageTiled = True
        Me.LstAddress.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstAddress.ForeColor = System.Drawing.Color.Black
        Me.LstAddress.FullRowSelect = True
        Me.LstAddress.GridLines = True
        Me.LstAddress.LabelEdit = True
        Me.LstAddress.Location = New System.Drawing.Point(776, 6)
        Me.LstAddress.MultiSelect = False
        Me.LstAddress.Name = "LstAddress"
        Me.LstAddress.Size = New System.Drawing.Size(461, 154)
        Me.LstAddress.TabIndex = 500
        Me.LstAddress.UseCompatibleStateImageBehavior = False
        Me.LstAddress.View = System.Windows.Forms.View.Details
        '
        'ChkSettle
        '
        Me.ChkSettle.AutoSize = True
        Me.ChkSettle.BackColor = System.Drawing.Color.Transparent
        Me.ChkSettle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSettle.ForeColor = System.Drawing.Color.Blue
        Me.ChkSettle.Location = New System.Drawing.Point(669, 154)
        Me.ChkSettle.Name = "ChkSettle"
        Me.ChkSettle.Size = New System.Drawing.Size(101, 17)
        Me.ChkSettle.TabIndex = 501
        Me.ChkSettle.Text = "With Settlement"
        Me.ChkSettle.UseVisualStyleBackColor = False
        Me.ChkSettle.Visible = False
        '
        'chkWeight
        '
        Me.chkWeight.AutoSize = True
        Me.chkWeight.Checked = True
        Me.chkWeight.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkWeight.ForeColor = System.Drawing.Color.Blue
        Me.chkWeight.Location = New System.Drawing.Point(761, 129)
        Me.chkWeight.Name = "chkWeight"
        Me.chkWeight.Size = New System.Drawing.Size(60, 17)
        Me.chkWeight.TabIndex = 502
        Me.chkWeight.Text = "Weight"
        Me.chkWeight.UseVisualStyleBackColor = True
        Me.chkWeight.Visible = False
        '
        'ChkOpening
        '
        Me.ChkOpening.AutoSize = True
        Me.ChkOpening.Checked = True
        Me.ChkOpening.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkOpening.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkOpening.ForeColor = System.Drawing.Color.Blue
        Me.ChkOpening.Location = New System.Drawing.Point(669, 161)
        Me.ChkOpening.Name = "ChkOpening"
        Me.ChkOpening.Size = New System.Drawing.Size(91, 17)
        Me.ChkOpening.TabIndex = 503
        Me.ChkOpening.Text = "With Opening"
        Me.ChkOpening.UseVisualStyleBackColor = True
        Me.ChkOpening.Visible = False
        '
        'chkNil
        '
        Me.chkNil.AutoSize = True
        Me.chkNil.BackColor = System.Drawing.Color.Transparent
        Me.chkNil.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.chkNil.ForeColor = System.Drawing.Color.Blue
        Me.chkNil.Location = New System.Drawing.Point(522, 125)
        Me.chkNil.Name = "chkNil"
        Me.chkNil.Size = New System.Drawing.Size(98, 23)
        Me.chkNil.TabIndex = 504
        Me.chkNil.Text = "WITH NIL"
        Me.chkNil.UseVisualStyleBackColor = False
        '
        'ChkWOReconsilation
        '
        Me.ChkWOReconsilation.AutoSize = True
        Me.ChkWOReconsilation.BackColor = System.Drawing.Color.Transparent
        Me.ChkWOReconsilation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkWOReconsilation.ForeColor = System.Drawing.Color.Blue
        Me.ChkWOReconsilation.Location = New System.Drawing.Point(542, 154)
        Me.ChkWOReconsilation.Name = "ChkWOReconsilation"
        Me.ChkWOReconsilation.Size = New System.Drawing.Size(112, 17)
        Me.ChkWOReconsilation.TabIndex = 505
        Me.ChkWOReconsilation.Text = "WO Reconsilation"
        Me.ChkWOReconsilation.UseVisualStyleBackColor = False
        Me.ChkWOReconsilation.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.TxtCIBAmt)
        Me.GroupBox3.Controls.Add(Me.TxtCRBAmt)
        Me.GroupBox3.Controls.Add(Me.TxtCIBWt)
        Me.GroupBox3.Controls.Add(Me.TxtCRBWt)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.TxtCurRAmt)
        Me.GroupBox3.Controls.Add(Me.TxtCurIAmt)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.TxtCurIWt)
        Me.GroupBox3.Controls.Add(Me.TxtCurRWt)
        Me.GroupBox3.Controls.Add(Me.TxtCIAmt)
        Me.GroupBox3.Controls.Add(Me.TxtBalIAmt)
        Me.GroupBox3.Controls.Add(Me.TxtOpIAmt)
        Me.GroupBox3.Controls.Add(Me.TxtCRAmt)
        Me.GroupBox3.Controls.Add(Me.TxtBalRAmt)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.TxtOpIwt)
        Me.GroupBox3.Controls.Add(Me.TxtBalIWt)
        Me.GroupBox3.Controls.Add(Me.TxtCIWt)
        Me.GroupBox3.Controls.Add(Me.TxtOpRAmt)
        Me.GroupBox3.Controls.Add(Me.TxtBalRWt)
        Me.GroupBox3.Controls.Add(Me.TxtCRWt)
        Me.GroupBox3.Controls.Add(Me.TxtOpRWt)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Location = New System.Drawing.Point(334, 247)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(577, 129)
        Me.GroupBox3.TabIndex = 506
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Visible = False
        '
        'TxtCIBAmt
        '
        Me.TxtCIBAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCIBAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCIBAmt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCIBAmt.Location = New System.Drawing.Point(260, 103)
        Me.TxtCIBAmt.Name = "TxtCIBAmt"
        Me.TxtCIBAmt.Size = New System.Drawing.Size(104, 20)
        Me.TxtCIBAmt.TabIndex = 51
        Me.TxtCIBAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCRBAmt
        '
        Me.TxtCRBAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCRBAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCRBAmt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCRBAmt.Location = New System.Drawing.Point(156, 103)
        Me.TxtCRBAmt.Name = "TxtCRBAmt"
        Me.TxtCRBAmt.Size = New System.Drawing.Size(104, 20)
        Me.TxtCRBAmt.TabIndex = 50
        Me.TxtCRBAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCIBWt
        '
        Me.TxtCIBWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCIBWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCIBWt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCIBWt.Location = New System.Drawing.Point(457, 103)
        Me.TxtCIBWt.Name = "TxtCIBWt"
        Me.TxtCIBWt.Size = New System.Drawing.Size(91, 20)
        Me.TxtCIBWt.TabIndex = 49
        Me.TxtCIBWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCRBWt
        '
        Me.TxtCRBWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCRBWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCRBWt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtCRBWt.Location = New System.Drawing.Point(365, 103)
        Me.TxtCRBWt.Name = "TxtCRBWt"
        Me.TxtCRBWt.Size = New System.Drawing.Size(91, 20)
        Me.TxtCRBWt.TabIndex = 48
        Me.TxtCRBWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(44, 106)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(79, 13)
        Me.Label7.TabIndex = 47
        Me.Label7.Text = "Cursor Balance"
        '
        'TxtCurRAmt
        '
        Me.TxtCurRAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCurRAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCurRAmt.Location = New System.Drawing.Point(260, 34)
        Me.TxtCurRAmt.Name = "TxtCurRAmt"
        Me.TxtCurRAmt.Size = New System.Drawing.Size(104, 20)
        Me.TxtCurRAmt.TabIndex = 46
        Me.TxtCurRAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCurIAmt
        '
        Me.TxtCurIAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCurIAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCurIAmt.Location = New System.Drawing.Point(156, 34)
        Me.TxtCurIAmt.Name = "TxtCurIAmt"
        Me.TxtCurIAmt.Size = New System.Drawing.Size(104, 20)
        Me.TxtCurIAmt.TabIndex = 45
        Me.TxtCurIAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(46, 38)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(68, 13)
        Me.Label8.TabIndex = 44
        Me.Label8.Text = "Current Total"
        '
        'TxtCurIWt
        '
        Me.TxtCurIWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCurIWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCurIWt.Location = New System.Drawing.Point(365, 34)
        Me.TxtCurIWt.Name = "TxtCurIWt"
        Me.TxtCurIWt.Size = New System.Drawing.Size(91, 20)
        Me.TxtCurIWt.TabIndex = 43
        Me.TxtCurIWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCurRWt
        '
        Me.TxtCurRWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCurRWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCurRWt.Location = New System.Drawing.Point(457, 34)
        Me.TxtCurRWt.Name = "TxtCurRWt"
        Me.TxtCurRWt.Size = New System.Drawing.Size(91, 20)
        Me.TxtCurRWt.TabIndex = 42
        Me.TxtCurRWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCIAmt
        '
        Me.TxtCIAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCIAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCIAmt.Location = New System.Drawing.Point(260, 80)
        Me.TxtCIAmt.Name = "TxtCIAmt"
        Me.TxtCIAmt.Size = New System.Drawing.Size(104, 20)
        Me.TxtCIAmt.TabIndex = 41
        Me.TxtCIAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBalIAmt
        '
        Me.TxtBalIAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBalIAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBalIAmt.Location = New System.Drawing.Point(156, 57)
        Me.TxtBalIAmt.Name = "TxtBalIAmt"
        Me.TxtBalIAmt.Size = New System.Drawing.Size(104, 20)
        Me.TxtBalIAmt.TabIndex = 40
        Me.TxtBalIAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtOpIAmt
        '
        Me.TxtOpIAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOpIAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOpIAmt.Location = New System.Drawing.Point(156, 11)
        Me.TxtOpIAmt.Name = "TxtOpIAmt"
        Me.TxtOpIAmt.Size = New System.Drawing.Size(104, 20)
        Me.TxtOpIAmt.TabIndex = 39
        Me.TxtOpIAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCRAmt
        '
        Me.TxtCRAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCRAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCRAmt.Location = New System.Drawing.Point(156, 80)
        Me.TxtCRAmt.Name = "TxtCRAmt"
        Me.TxtCRAmt.Size = New System.Drawing.Size(104, 20)
        Me.TxtCRAmt.TabIndex = 38
        Me.TxtCRAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBalRAmt
        '
        Me.TxtBalRAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBalRAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBalRAmt.Location = New System.Drawing.Point(260, 57)
        Me.TxtBalRAmt.Name = "TxtBalRAmt"
        Me.TxtBalRAmt.Size = New System.Drawing.Size(104, 20)
        Me.TxtBalRAmt.TabIndex = 35
        Me.TxtBalRAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(46, 60)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(83, 13)
        Me.Label18.TabIndex = 33
        Me.Label18.Text = "Closing Balance"
        '
        'TxtOpIwt
        '
        Me.TxtOpIwt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOpIwt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOpIwt.Location = New System.Drawing.Point(365, 11)
        Me.TxtOpIwt.Name = "TxtOpIwt"
        Me.TxtOpIwt.Size = New System.Drawing.Size(91, 20)
        Me.TxtOpIwt.TabIndex = 31
        Me.TxtOpIwt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBalIWt
        '
        Me.TxtBalIWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBalIWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBalIWt.Location = New System.Drawing.Point(365, 57)
        Me.TxtBalIWt.Name = "TxtBalIWt"
        Me.TxtBalIWt.Size = New System.Drawing.Size(91, 20)
        Me.TxtBalIWt.TabIndex = 22
        Me.TxtBalIWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCIWt
        '
        Me.TxtCIWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCIWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCIWt.Location = New System.Drawing.Point(457, 80)
        Me.TxtCIWt.Name = "TxtCIWt"
        Me.TxtCIWt.Size = New System.Drawing.Size(91, 20)
        Me.TxtCIWt.TabIndex = 21
        Me.TxtCIWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtOpRAmt
        '
        Me.TxtOpRAmt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOpRAmt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOpRAmt.Location = New System.Drawing.Point(260, 11)
        Me.TxtOpRAmt.Name = "TxtOpRAmt"
        Me.TxtOpRAmt.Size = New System.Drawing.Size(104, 20)
        Me.TxtOpRAmt.TabIndex = 20
        Me.TxtOpRAmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtBalRWt
        '
        Me.TxtBalRWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtBalRWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBalRWt.Location = New System.Drawing.Point(457, 57)
        Me.TxtBalRWt.Name = "TxtBalRWt"
        Me.TxtBalRWt.Size = New System.Drawing.Size(91, 20)
        Me.TxtBalRWt.TabIndex = 19
        Me.TxtBalRWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtCRWt
        '
        Me.TxtCRWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtCRWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCRWt.Location = New System.Drawing.Point(365, 80)
        Me.TxtCRWt.Name = "TxtCRWt"
        Me.TxtCRWt.Size = New System.Drawing.Size(91, 20)
        Me.TxtCRWt.TabIndex = 18
        Me.TxtCRWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtOpRWt
        '
        Me.TxtOpRWt.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtOpRWt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtOpRWt.Location = New System.Drawing.Point(457, 11)
        Me.TxtOpRWt.Name = "TxtOpRWt"
        Me.TxtOpRWt.Size = New System.Drawing.Size(91, 20)
        Me.TxtOpRWt.TabIndex = 17
        Me.TxtOpRWt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(46, 84)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(64, 13)
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "Cursor Total"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(46, 14)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(89, 13)
        Me.Label15.TabIndex = 13
        Me.Label15.Text = "Opening Balance"
        '
        'LblShow
        '
        Me.LblShow.BackColor = System.Drawing.Color.Transparent
        Me.LblShow.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblShow.ForeColor = System.Drawing.Color.Blue
        Me.LblShow.Location = New System.Drawing.Point(8, 592)
        Me.LblShow.Name = "LblShow"
        Me.LblShow.Size = New System.Drawing.Size(1229, 25)
        Me.LblShow.TabIndex = 507
        '
        'CboCategory
        '
        Me.CboCategory.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCategory.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboCategory.FormattingEnabled = True
        Me.CboCategory.Location = New System.Drawing.Point(53, 7)
        Me.CboCategory.Name = "CboCategory"
        Me.CboCategory.Size = New System.Drawing.Size(187, 27)
        Me.CboCategory.TabIndex = 812
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(8, 11)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(47, 19)
        Me.Label21.TabIndex = 813
        Me.Label21.Text = "TYPE"
        '
        'CboTranType
        '
        Me.CboTranType.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTranType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTranType.FormattingEnabled = True
        Me.CboTranType.Location = New System.Drawing.Point(364, 124)
        Me.CboTranType.Name = "CboTranType"
        Me.CboTranType.Size = New System.Drawing.Size(158, 24)
        Me.CboTranType.TabIndex = 815
        '
        'CboMetal
        '
        Me.CboMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMetal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboMetal.FormattingEnabled = True
        Me.CboMetal.Location = New System.Drawing.Point(242, 124)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Size = New System.Drawing.Size(121, 24)
        Me.CboMetal.TabIndex = 814
        '
        'FrmSmithDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 622)
        Me.Controls.Add(Me.CboTranType)
        Me.Controls.Add(Me.CboMetal)
        Me.Controls.Add(Me.CboCategory)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.LblShow)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.ChkWOReconsilation)
        Me.Controls.Add(Me.chkWeight)
        Me.Controls.Add(Me.ChkOpening)
        Me.Controls.Add(Me.ChkSettle)
        Me.Controls.Add(Me.LstAddress)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CboBranch)
        Me.Controls.Add(Me.TxtCell)
        Me.Controls.Add(Me.TxtCusID)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.DtpFrDate)
        Me.Controls.Add(Me.CmdView)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.DtpToDate)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtCusCode)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.CmbLedger)
        Me.Controls.Add(Me.chkNil)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label46)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmSmithDetails"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SMITH DETAILS"
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
