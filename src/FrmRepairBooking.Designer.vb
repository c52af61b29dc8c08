Partial Class FrmRepairBooking
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmRepairBooking))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Label5 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.DtpBillDate = New System.Windows.Forms.DateTimePicker
        Me.LstAddress = New System.Windows.Forms.ListBox
        Me.TxtNames = New System.Windows.Forms.TextBox
        Me.TxtEstTime = New System.Windows.Forms.TextBox
        Me.TxtStaffName = New System.Windows.Forms.TextBox
        Me.TxtCell = New System.Windows.Forms.TextBox
        Me.TxtCusID = New System.Windows.Forms.TextBox
        Me.TxtRecIssNo = New System.Windows.Forms.TextBox
        Me.RadioShow = New System.Windows.Forms.RadioButton
        Me.RadioModify = New System.Windows.Forms.RadioButton
        Me.RadioNew = New System.Windows.Forms.RadioButton
        Me.cmdSave = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtAdvance = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TxtRemarks = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.MsfSA = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TxtWeight = New System.Windows.Forms.TextBox
        Me.TxtNetWt = New System.Windows.Forms.TextBox
        Me.TxtApCharges = New System.Windows.Forms.TextBox
        Me.MsfSaProduct = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.CboSASubName = New System.Windows.Forms.ComboBox
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.FrameCustomer = New System.Windows.Forms.GroupBox
        Me.CboBranch = New System.Windows.Forms.ComboBox
        Me.CboSalutation = New System.Windows.Forms.ComboBox
        Me.CboCashCounter = New System.Windows.Forms.ComboBox
        Me.TxtPanNo = New System.Windows.Forms.TextBox
        Me.TxtCusCode = New System.Windows.Forms.TextBox
        Me.LblAddress = New System.Windows.Forms.Label
        Me.TxtPhone = New System.Windows.Forms.TextBox
        Me.TxtAddress3 = New System.Windows.Forms.TextBox
        Me.TxtAddress2 = New System.Windows.Forms.TextBox
        Me.CboCity = New System.Windows.Forms.ComboBox
        Me.CboArea = New System.Windows.Forms.ComboBox
        Me.TxtAddress1 = New System.Windows.Forms.TextBox
        Me.TxtDoorNo = New System.Windows.Forms.TextBox
        Me.TxtCo = New System.Windows.Forms.TextBox
        Me.TxtName = New System.Windows.Forms.TextBox
        Me.TxtPincode = New System.Windows.Forms.TextBox
        Me.TxtCellNo = New System.Windows.Forms.TextBox
        Me.LblCellNo = New System.Windows.Forms.Label
        Me.LblPincode = New System.Windows.Forms.Label
        Me.LblArea = New System.Windows.Forms.Label
        Me.LblDoorNo = New System.Windows.Forms.Label
        Me.LblCo = New System.Windows.Forms.Label
        Me.Label186 = New System.Windows.Forms.Label
        Me.Label187 = New System.Windows.Forms.Label
        Me.Label188 = New System.Windows.Forms.Label
        Me.Label189 = New System.Windows.Forms.Label
        Me.Label190 = New System.Windows.Forms.Label
        Me.LblCity = New System.Windows.Forms.Label
        Me.DtpDueDate = New System.Windows.Forms.DateTimePicker
        Me.MsfView = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.SKPrint = New System.Drawing.Printing.PrintDocument
        Me.SKOpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.SKSaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.SKPrintDialog = New System.Windows.Forms.PrintDialog
        Me.DataSalView = New System.Windows.Forms.DataGridView
        Me.DataColl = New System.Windows.Forms.DataGridView
        Me.TxtAmount = New System.Windows.Forms.TextBox
        Me.PhotoPictureLogo = New System.Windows.Forms.PictureBox
        Me.cmdlogin = New System.Windows.Forms.Button
        Me.cusflx = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.CboWork = New System.Windows.Forms.ComboBox
        Me.SKPrint1 = New System.Drawing.Printing.PrintDocument
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PhotoPicture1 = New System.Windows.Forms.PictureBox
        Me.TxtPrintFormat = New System.Windows.Forms.TextBox
        Me.PhotoPicture = New System.Windows.Forms.PictureBox
        Me.PanelFind = New System.Windows.Forms.Panel
        Me.CboFind = New System.Windows.Forms.ComboBox
        Me.cmdNewAddress = New System.Windows.Forms.Button
        Me.CboMetal = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        CType(Me.MsfSA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfSaProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameCustomer.SuspendLayout()
        CType(Me.MsfView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataSalView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataColl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoPictureLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cusflx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoPicture1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFind.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(328, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 19)
        Me.Label5.TabIndex = 270
        Me.Label5.Text = "Time"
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
        Me.Button3.Location = New System.Drawing.Point(1155, 99)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(84, 30)
        Me.Button3.TabIndex = 276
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
        Me.Button4.Location = New System.Drawing.Point(1155, 67)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(84, 30)
        Me.Button4.TabIndex = 277
        Me.Button4.Text = "Clear"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'DtpBillDate
        '
        Me.DtpBillDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpBillDate.Enabled = False
        Me.DtpBillDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpBillDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpBillDate.Location = New System.Drawing.Point(205, 36)
        Me.DtpBillDate.Name = "DtpBillDate"
        Me.DtpBillDate.Size = New System.Drawing.Size(117, 22)
        Me.DtpBillDate.TabIndex = 289
        '
        'LstAddress
        '
        Me.LstAddress.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstAddress.FormattingEnabled = True
        Me.LstAddress.ItemHeight = 15
        Me.LstAddress.Location = New System.Drawing.Point(517, 34)
        Me.LstAddress.Name = "LstAddress"
        Me.LstAddress.Size = New System.Drawing.Size(400, 94)
        Me.LstAddress.TabIndex = 288
        '
        'TxtNames
        '
        Me.TxtNames.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtNames.Location = New System.Drawing.Point(517, 4)
        Me.TxtNames.Name = "TxtNames"
        Me.TxtNames.Size = New System.Drawing.Size(400, 26)
        Me.TxtNames.TabIndex = 287
        '
        'TxtEstTime
        '
        Me.TxtEstTime.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtEstTime.Location = New System.Drawing.Point(394, 34)
        Me.TxtEstTime.Name = "TxtEstTime"
        Me.TxtEstTime.Size = New System.Drawing.Size(106, 26)
        Me.TxtEstTime.TabIndex = 286
        '
        'TxtStaffName
        '
        Me.TxtStaffName.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtStaffName.Location = New System.Drawing.Point(394, 68)
        Me.TxtStaffName.Name = "TxtStaffName"
        Me.TxtStaffName.Size = New System.Drawing.Size(106, 26)
        Me.TxtStaffName.TabIndex = 285
        '
        'TxtCell
        '
        Me.TxtCell.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtCell.Location = New System.Drawing.Point(205, 68)
        Me.TxtCell.Name = "TxtCell"
        Me.TxtCell.Size = New System.Drawing.Size(117, 26)
        Me.TxtCell.TabIndex = 284
        '
        'TxtCusID
        '
        Me.TxtCusID.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtCusID.Location = New System.Drawing.Point(69, 68)
        Me.TxtCusID.Name = "TxtCusID"
        Me.TxtCusID.Size = New System.Drawing.Size(79, 26)
        Me.TxtCusID.TabIndex = 0
        '
        'TxtRecIssNo
        '
        Me.TxtRecIssNo.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtRecIssNo.Location = New System.Drawing.Point(69, 34)
        Me.TxtRecIssNo.Name = "TxtRecIssNo"
        Me.TxtRecIssNo.Size = New System.Drawing.Size(79, 26)
        Me.TxtRecIssNo.TabIndex = 282
        '
        'RadioShow
        '
        Me.RadioShow.AutoSize = True
        Me.RadioShow.BackColor = System.Drawing.Color.Transparent
        Me.RadioShow.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioShow.ForeColor = System.Drawing.Color.Blue
        Me.RadioShow.Location = New System.Drawing.Point(277, 6)
        Me.RadioShow.Name = "RadioShow"
        Me.RadioShow.Size = New System.Drawing.Size(62, 23)
        Me.RadioShow.TabIndex = 281
        Me.RadioShow.Text = "Show"
        Me.RadioShow.UseVisualStyleBackColor = False
        '
        'RadioModify
        '
        Me.RadioModify.AutoSize = True
        Me.RadioModify.BackColor = System.Drawing.Color.Transparent
        Me.RadioModify.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioModify.ForeColor = System.Drawing.Color.Blue
        Me.RadioModify.Location = New System.Drawing.Point(167, 6)
        Me.RadioModify.Name = "RadioModify"
        Me.RadioModify.Size = New System.Drawing.Size(71, 23)
        Me.RadioModify.TabIndex = 280
        Me.RadioModify.Text = "Modify"
        Me.RadioModify.UseVisualStyleBackColor = False
        '
        'RadioNew
        '
        Me.RadioNew.AutoSize = True
        Me.RadioNew.BackColor = System.Drawing.Color.Transparent
        Me.RadioNew.Checked = True
        Me.RadioNew.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioNew.ForeColor = System.Drawing.Color.Blue
        Me.RadioNew.Location = New System.Drawing.Point(71, 6)
        Me.RadioNew.Name = "RadioNew"
        Me.RadioNew.Size = New System.Drawing.Size(57, 23)
        Me.RadioNew.TabIndex = 279
        Me.RadioNew.TabStop = True
        Me.RadioNew.Text = "&New"
        Me.RadioNew.UseVisualStyleBackColor = False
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
        Me.cmdSave.Location = New System.Drawing.Point(1155, 35)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(84, 30)
        Me.cmdSave.TabIndex = 275
        Me.cmdSave.Text = "&Save"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(367, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(109, 19)
        Me.Label7.TabIndex = 272
        Me.Label7.Text = "Customer Name"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(328, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 19)
        Me.Label6.TabIndex = 271
        Me.Label6.Text = "Staff"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(150, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 19)
        Me.Label4.TabIndex = 269
        Me.Label4.Text = "Mobile"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(150, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 19)
        Me.Label3.TabIndex = 268
        Me.Label3.Text = "Date"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(5, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(25, 19)
        Me.Label2.TabIndex = 267
        Me.Label2.Text = "ID"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(5, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 19)
        Me.Label1.TabIndex = 266
        Me.Label1.Text = "No"
        '
        'TxtAdvance
        '
        Me.TxtAdvance.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtAdvance.Location = New System.Drawing.Point(69, 102)
        Me.TxtAdvance.Name = "TxtAdvance"
        Me.TxtAdvance.Size = New System.Drawing.Size(253, 26)
        Me.TxtAdvance.TabIndex = 291
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(5, 106)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 19)
        Me.Label8.TabIndex = 290
        Me.Label8.Text = "Advance"
        '
        'TxtRemarks
        '
        Me.TxtRemarks.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtRemarks.Location = New System.Drawing.Point(205, 140)
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.Size = New System.Drawing.Size(295, 26)
        Me.TxtRemarks.TabIndex = 293
        Me.TxtRemarks.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(150, 144)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(63, 19)
        Me.Label9.TabIndex = 292
        Me.Label9.Text = "Remarks"
        Me.Label9.Visible = False
        '
        'MsfSA
        '
        Me.MsfSA.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfSA.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfSA.ForeColor = System.Drawing.Color.Black
        Me.MsfSA.Location = New System.Drawing.Point(9, 134)
        Me.MsfSA.Name = "MsfSA"
        Me.MsfSA.Rows.DefaultSize = 19
        Me.MsfSA.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfSA.Size = New System.Drawing.Size(1215, 300)
        Me.MsfSA.StyleInfo = resources.GetString("MsfSA.StyleInfo")
        Me.MsfSA.TabIndex = 294
        '
        'TxtWeight
        '
        Me.TxtWeight.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtWeight.Location = New System.Drawing.Point(342, 440)
        Me.TxtWeight.Name = "TxtWeight"
        Me.TxtWeight.Size = New System.Drawing.Size(79, 26)
        Me.TxtWeight.TabIndex = 296
        '
        'TxtNetWt
        '
        Me.TxtNetWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtNetWt.Location = New System.Drawing.Point(557, 440)
        Me.TxtNetWt.Name = "TxtNetWt"
        Me.TxtNetWt.Size = New System.Drawing.Size(79, 26)
        Me.TxtNetWt.TabIndex = 297
        '
        'TxtApCharges
        '
        Me.TxtApCharges.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtApCharges.Location = New System.Drawing.Point(746, 440)
        Me.TxtApCharges.Name = "TxtApCharges"
        Me.TxtApCharges.Size = New System.Drawing.Size(79, 26)
        Me.TxtApCharges.TabIndex = 298
        '
        'MsfSaProduct
        '
        Me.MsfSaProduct.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfSaProduct.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfSaProduct.ForeColor = System.Drawing.Color.Black
        Me.MsfSaProduct.Location = New System.Drawing.Point(577, 241)
        Me.MsfSaProduct.Name = "MsfSaProduct"
        Me.MsfSaProduct.Rows.DefaultSize = 19
        Me.MsfSaProduct.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfSaProduct.Size = New System.Drawing.Size(91, 90)
        Me.MsfSaProduct.StyleInfo = resources.GetString("MsfSaProduct.StyleInfo")
        Me.MsfSaProduct.TabIndex = 669
        Me.MsfSaProduct.Visible = False
        '
        'CboSASubName
        '
        Me.CboSASubName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.CboSASubName.FormattingEnabled = True
        Me.CboSASubName.Location = New System.Drawing.Point(562, 273)
        Me.CboSASubName.Name = "CboSASubName"
        Me.CboSASubName.Size = New System.Drawing.Size(121, 27)
        Me.CboSASubName.TabIndex = 671
        '
        'SkTimer
        '
        Me.SkTimer.Enabled = True
        Me.SkTimer.Interval = 1000
        '
        'FrameCustomer
        '
        Me.FrameCustomer.BackColor = System.Drawing.Color.Transparent
        Me.FrameCustomer.Controls.Add(Me.CboBranch)
        Me.FrameCustomer.Controls.Add(Me.CboSalutation)
        Me.FrameCustomer.Controls.Add(Me.CboCashCounter)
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
        Me.FrameCustomer.Location = New System.Drawing.Point(244, 6)
        Me.FrameCustomer.Name = "FrameCustomer"
        Me.FrameCustomer.Size = New System.Drawing.Size(78, 59)
        Me.FrameCustomer.TabIndex = 672
        Me.FrameCustomer.TabStop = False
        Me.FrameCustomer.Visible = False
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(251, 10)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(67, 28)
        Me.CboBranch.TabIndex = 694
        Me.CboBranch.Visible = False
        '
        'CboSalutation
        '
        Me.CboSalutation.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CboSalutation.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSalutation.FormattingEnabled = True
        Me.CboSalutation.Location = New System.Drawing.Point(0, 10)
        Me.CboSalutation.Name = "CboSalutation"
        Me.CboSalutation.Size = New System.Drawing.Size(60, 28)
        Me.CboSalutation.TabIndex = 521
        '
        'CboCashCounter
        '
        Me.CboCashCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashCounter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashCounter.FormattingEnabled = True
        Me.CboCashCounter.Location = New System.Drawing.Point(154, 0)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(225, 21)
        Me.CboCashCounter.TabIndex = 693
        Me.CboCashCounter.Visible = False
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
        'DtpDueDate
        '
        Me.DtpDueDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpDueDate.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpDueDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpDueDate.Location = New System.Drawing.Point(532, 275)
        Me.DtpDueDate.Name = "DtpDueDate"
        Me.DtpDueDate.Size = New System.Drawing.Size(181, 22)
        Me.DtpDueDate.TabIndex = 756
        '
        'MsfView
        '
        Me.MsfView.AllowEditing = False
        Me.MsfView.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfView.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfView.ForeColor = System.Drawing.Color.Black
        Me.MsfView.Location = New System.Drawing.Point(921, 3)
        Me.MsfView.Name = "MsfView"
        Me.MsfView.Rows.DefaultSize = 19
        Me.MsfView.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfView.Size = New System.Drawing.Size(229, 127)
        Me.MsfView.StyleInfo = resources.GetString("MsfView.StyleInfo")
        Me.MsfView.TabIndex = 757
        Me.MsfView.Visible = False
        '
        'SKOpenFileDialog
        '
        Me.SKOpenFileDialog.FileName = "OpenFileDialog1"
        '
        'SKPrintDialog
        '
        Me.SKPrintDialog.UseEXDialog = True
        '
        'DataSalView
        '
        Me.DataSalView.AllowUserToDeleteRows = False
        Me.DataSalView.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataSalView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataSalView.Location = New System.Drawing.Point(325, 189)
        Me.DataSalView.MultiSelect = False
        Me.DataSalView.Name = "DataSalView"
        Me.DataSalView.ReadOnly = True
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataSalView.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataSalView.Size = New System.Drawing.Size(595, 195)
        Me.DataSalView.TabIndex = 758
        Me.DataSalView.Visible = False
        '
        'DataColl
        '
        Me.DataColl.AllowUserToDeleteRows = False
        Me.DataColl.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.DataColl.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataColl.Location = New System.Drawing.Point(422, 189)
        Me.DataColl.MultiSelect = False
        Me.DataColl.Name = "DataColl"
        Me.DataColl.ReadOnly = True
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataColl.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DataColl.Size = New System.Drawing.Size(400, 195)
        Me.DataColl.TabIndex = 759
        Me.DataColl.Visible = False
        '
        'TxtAmount
        '
        Me.TxtAmount.BackColor = System.Drawing.Color.White
        Me.TxtAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAmount.Location = New System.Drawing.Point(569, 276)
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.Size = New System.Drawing.Size(107, 20)
        Me.TxtAmount.TabIndex = 760
        Me.TxtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtAmount.Visible = False
        '
        'PhotoPictureLogo
        '
        Me.PhotoPictureLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPictureLogo.Image = CType(resources.GetObject("PhotoPictureLogo.Image"), System.Drawing.Image)
        Me.PhotoPictureLogo.Location = New System.Drawing.Point(556, 221)
        Me.PhotoPictureLogo.Name = "PhotoPictureLogo"
        Me.PhotoPictureLogo.Size = New System.Drawing.Size(132, 131)
        Me.PhotoPictureLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPictureLogo.TabIndex = 761
        Me.PhotoPictureLogo.TabStop = False
        Me.PhotoPictureLogo.Visible = False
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
        Me.cmdlogin.Location = New System.Drawing.Point(1155, 3)
        Me.cmdlogin.Name = "cmdlogin"
        Me.cmdlogin.Size = New System.Drawing.Size(84, 30)
        Me.cmdlogin.TabIndex = 762
        Me.cmdlogin.Text = "Print"
        Me.cmdlogin.UseVisualStyleBackColor = False
        '
        'cusflx
        '
        Me.cusflx.AllowEditing = False
        Me.cusflx.ColumnInfo = "10,0,0,0,0,115,Columns:"
        Me.cusflx.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cusflx.Location = New System.Drawing.Point(606, 241)
        Me.cusflx.Name = "cusflx"
        Me.cusflx.Rows.DefaultSize = 23
        Me.cusflx.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.cusflx.Size = New System.Drawing.Size(32, 91)
        Me.cusflx.StyleInfo = resources.GetString("cusflx.StyleInfo")
        Me.cusflx.TabIndex = 763
        Me.cusflx.Visible = False
        '
        'CboWork
        '
        Me.CboWork.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CboWork.Font = New System.Drawing.Font("Arial Narrow", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboWork.FormattingEnabled = True
        Me.CboWork.Location = New System.Drawing.Point(205, 157)
        Me.CboWork.Name = "CboWork"
        Me.CboWork.Size = New System.Drawing.Size(60, 24)
        Me.CboWork.TabIndex = 764
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'PhotoPicture1
        '
        Me.PhotoPicture1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture1.Image = CType(resources.GetObject("PhotoPicture1.Image"), System.Drawing.Image)
        Me.PhotoPicture1.Location = New System.Drawing.Point(522, 212)
        Me.PhotoPicture1.Name = "PhotoPicture1"
        Me.PhotoPicture1.Size = New System.Drawing.Size(201, 148)
        Me.PhotoPicture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture1.TabIndex = 765
        Me.PhotoPicture1.TabStop = False
        Me.PhotoPicture1.Visible = False
        '
        'TxtPrintFormat
        '
        Me.TxtPrintFormat.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TxtPrintFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPrintFormat.Location = New System.Drawing.Point(569, 273)
        Me.TxtPrintFormat.Name = "TxtPrintFormat"
        Me.TxtPrintFormat.Size = New System.Drawing.Size(107, 26)
        Me.TxtPrintFormat.TabIndex = 766
        Me.TxtPrintFormat.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtPrintFormat.Visible = False
        '
        'PhotoPicture
        '
        Me.PhotoPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PhotoPicture.Image = CType(resources.GetObject("PhotoPicture.Image"), System.Drawing.Image)
        Me.PhotoPicture.Location = New System.Drawing.Point(530, 220)
        Me.PhotoPicture.Name = "PhotoPicture"
        Me.PhotoPicture.Size = New System.Drawing.Size(201, 148)
        Me.PhotoPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PhotoPicture.TabIndex = 767
        Me.PhotoPicture.TabStop = False
        Me.PhotoPicture.Visible = False
        '
        'PanelFind
        '
        Me.PanelFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelFind.Controls.Add(Me.CboFind)
        Me.PanelFind.Location = New System.Drawing.Point(332, 96)
        Me.PanelFind.Name = "PanelFind"
        Me.PanelFind.Size = New System.Drawing.Size(38, 20)
        Me.PanelFind.TabIndex = 768
        Me.PanelFind.Visible = False
        '
        'CboFind
        '
        Me.CboFind.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.CboFind.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboFind.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CboFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboFind.FormattingEnabled = True
        Me.CboFind.Location = New System.Drawing.Point(2, 0)
        Me.CboFind.Name = "CboFind"
        Me.CboFind.Size = New System.Drawing.Size(378, 23)
        Me.CboFind.TabIndex = 11
        '
        'cmdNewAddress
        '
        Me.cmdNewAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdNewAddress.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdNewAddress.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.cmdNewAddress.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdNewAddress.Font = New System.Drawing.Font("Times New Roman", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNewAddress.ForeColor = System.Drawing.Color.Blue
        Me.cmdNewAddress.Image = CType(resources.GetObject("cmdNewAddress.Image"), System.Drawing.Image)
        Me.cmdNewAddress.Location = New System.Drawing.Point(481, -4)
        Me.cmdNewAddress.Name = "cmdNewAddress"
        Me.cmdNewAddress.Size = New System.Drawing.Size(34, 34)
        Me.cmdNewAddress.TabIndex = 769
        Me.cmdNewAddress.Text = "+"
        Me.cmdNewAddress.UseVisualStyleBackColor = False
        '
        'CboMetal
        '
        Me.CboMetal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboMetal.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMetal.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboMetal.FormattingEnabled = True
        Me.CboMetal.Location = New System.Drawing.Point(394, 102)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Size = New System.Drawing.Size(106, 27)
        Me.CboMetal.TabIndex = 771
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(328, 106)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(44, 19)
        Me.Label10.TabIndex = 770
        Me.Label10.Text = "Metal"
        '
        'FrmRepairBooking
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.OBVITO.My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 572)
        Me.Controls.Add(Me.PanelFind)
        Me.Controls.Add(Me.PhotoPicture)
        Me.Controls.Add(Me.TxtPrintFormat)
        Me.Controls.Add(Me.PhotoPicture1)
        Me.Controls.Add(Me.cusflx)
        Me.Controls.Add(Me.FrameCustomer)
        Me.Controls.Add(Me.cmdlogin)
        Me.Controls.Add(Me.PhotoPictureLogo)
        Me.Controls.Add(Me.TxtAmount)
        Me.Controls.Add(Me.DataColl)
        Me.Controls.Add(Me.DataSalView)
        Me.Controls.Add(Me.MsfView)
        Me.Controls.Add(Me.MsfSaProduct)
        Me.Controls.Add(Me.TxtApCharges)
        Me.Controls.Add(Me.TxtNetWt)
        Me.Controls.Add(Me.TxtWeight)
        Me.Controls.Add(Me.MsfSA)
        Me.Controls.Add(Me.TxtRemarks)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TxtAdvance)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.DtpBillDate)
        Me.Controls.Add(Me.LstAddress)
        Me.Controls.Add(Me.TxtNames)
        Me.Controls.Add(Me.TxtEstTime)
        Me.Controls.Add(Me.TxtStaffName)
        Me.Controls.Add(Me.TxtCell)
        Me.Controls.Add(Me.TxtCusID)
        Me.Controls.Add(Me.TxtRecIssNo)
        Me.Controls.Add(Me.RadioShow)
        Me.Controls.Add(Me.RadioModify)
        Me.Controls.Add(Me.RadioNew)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CboSASubName)
        Me.Controls.Add(Me.DtpDueDate)
        Me.Controls.Add(Me.CboWork)
        Me.Controls.Add(Me.cmdNewAddress)
        Me.Controls.Add(Me.CboMetal)
        Me.Controls.Add(Me.Label10)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmRepairBooking"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "REPAIR BOOKING"
        CType(Me.MsfSA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfSaProduct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameCustomer.ResumeLayout(False)
        Me.FrameCustomer.PerformLayout()
        CType(Me.MsfView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataSalView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataColl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PhotoPictureLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cusflx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PhotoPicture1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PhotoPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFind.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
