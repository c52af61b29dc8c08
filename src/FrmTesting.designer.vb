Partial Class FrmTesting
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmTesting))
        Me.MsfShow = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.MsfSaProduct = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.TxtAssayWt = New System.Windows.Forms.TextBox
        Me.TxtPureWt = New System.Windows.Forms.TextBox
        Me.TxtTestingLoss = New System.Windows.Forms.TextBox
        Me.TxtAmount = New System.Windows.Forms.TextBox
        Me.TxtReturnWt = New System.Windows.Forms.TextBox
        Me.TxtTestingWt = New System.Windows.Forms.TextBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.cmdlogin = New System.Windows.Forms.Button
        Me.TxtMeltingNo = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.CboMetal = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.DtpBillDate = New System.Windows.Forms.DateTimePicker
        Me.TxtEstTime = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TxtRecIssNo = New System.Windows.Forms.TextBox
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.RadioShow = New System.Windows.Forms.RadioButton
        Me.RadioModify = New System.Windows.Forms.RadioButton
        Me.RadioNew = New System.Windows.Forms.RadioButton
        Me.Msf = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.CboSASubName = New System.Windows.Forms.ComboBox
        Me.CboCashCounter = New System.Windows.Forms.ComboBox
        Me.CboBranch = New System.Windows.Forms.ComboBox
        Me.TxtPurity = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.MsfTest = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.MsfMeltNo = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.CboLab = New System.Windows.Forms.ComboBox
        Me.CboPureOld = New System.Windows.Forms.ComboBox
        Me.MsfLab = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.MsfPureOld = New C1.Win.C1FlexGrid.C1FlexGrid
        CType(Me.MsfShow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfSaProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfTest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfMeltNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfLab, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfPureOld, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MsfShow
        '
        Me.MsfShow.AllowEditing = False
        Me.MsfShow.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfShow.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfShow.ForeColor = System.Drawing.Color.Black
        Me.MsfShow.Location = New System.Drawing.Point(600, 5)
        Me.MsfShow.Name = "MsfShow"
        Me.MsfShow.Rows.DefaultSize = 19
        Me.MsfShow.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfShow.Size = New System.Drawing.Size(467, 108)
        Me.MsfShow.StyleInfo = resources.GetString("MsfShow.StyleInfo")
        Me.MsfShow.TabIndex = 856
        Me.MsfShow.Visible = False
        '
        'MsfSaProduct
        '
        Me.MsfSaProduct.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfSaProduct.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfSaProduct.ForeColor = System.Drawing.Color.Black
        Me.MsfSaProduct.Location = New System.Drawing.Point(577, 269)
        Me.MsfSaProduct.Name = "MsfSaProduct"
        Me.MsfSaProduct.Rows.DefaultSize = 19
        Me.MsfSaProduct.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfSaProduct.Size = New System.Drawing.Size(91, 90)
        Me.MsfSaProduct.StyleInfo = resources.GetString("MsfSaProduct.StyleInfo")
        Me.MsfSaProduct.TabIndex = 855
        Me.MsfSaProduct.Visible = False
        '
        'TxtAssayWt
        '
        Me.TxtAssayWt.Enabled = False
        Me.TxtAssayWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtAssayWt.Location = New System.Drawing.Point(651, 541)
        Me.TxtAssayWt.Name = "TxtAssayWt"
        Me.TxtAssayWt.Size = New System.Drawing.Size(117, 26)
        Me.TxtAssayWt.TabIndex = 849
        '
        'TxtPureWt
        '
        Me.TxtPureWt.Enabled = False
        Me.TxtPureWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtPureWt.Location = New System.Drawing.Point(772, 541)
        Me.TxtPureWt.Name = "TxtPureWt"
        Me.TxtPureWt.Size = New System.Drawing.Size(117, 26)
        Me.TxtPureWt.TabIndex = 848
        '
        'TxtTestingLoss
        '
        Me.TxtTestingLoss.Enabled = False
        Me.TxtTestingLoss.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTestingLoss.Location = New System.Drawing.Point(919, 541)
        Me.TxtTestingLoss.Name = "TxtTestingLoss"
        Me.TxtTestingLoss.Size = New System.Drawing.Size(117, 26)
        Me.TxtTestingLoss.TabIndex = 847
        '
        'TxtAmount
        '
        Me.TxtAmount.Enabled = False
        Me.TxtAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtAmount.Location = New System.Drawing.Point(1120, 541)
        Me.TxtAmount.Name = "TxtAmount"
        Me.TxtAmount.Size = New System.Drawing.Size(117, 26)
        Me.TxtAmount.TabIndex = 846
        '
        'TxtReturnWt
        '
        Me.TxtReturnWt.Enabled = False
        Me.TxtReturnWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtReturnWt.Location = New System.Drawing.Point(412, 541)
        Me.TxtReturnWt.Name = "TxtReturnWt"
        Me.TxtReturnWt.Size = New System.Drawing.Size(233, 26)
        Me.TxtReturnWt.TabIndex = 845
        '
        'TxtTestingWt
        '
        Me.TxtTestingWt.Enabled = False
        Me.TxtTestingWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTestingWt.Location = New System.Drawing.Point(91, 541)
        Me.TxtTestingWt.Name = "TxtTestingWt"
        Me.TxtTestingWt.Size = New System.Drawing.Size(233, 26)
        Me.TxtTestingWt.TabIndex = 844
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
        Me.Button3.Location = New System.Drawing.Point(1069, 44)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(84, 30)
        Me.Button3.TabIndex = 841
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
        Me.Button4.Location = New System.Drawing.Point(1069, 83)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(84, 30)
        Me.Button4.TabIndex = 842
        Me.Button4.Text = "Clear"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button5.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ForeColor = System.Drawing.Color.Blue
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.Location = New System.Drawing.Point(1154, 84)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(84, 30)
        Me.Button5.TabIndex = 843
        Me.Button5.Text = "Close"
        Me.Button5.UseVisualStyleBackColor = False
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
        Me.cmdSave.Location = New System.Drawing.Point(1154, 44)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(84, 30)
        Me.cmdSave.TabIndex = 840
        Me.cmdSave.Text = "&Save"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Times New Roman", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Blue
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(1154, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(84, 30)
        Me.Button1.TabIndex = 839
        Me.Button1.Text = "Preview"
        Me.Button1.UseVisualStyleBackColor = False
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
        Me.cmdlogin.Location = New System.Drawing.Point(1069, 5)
        Me.cmdlogin.Name = "cmdlogin"
        Me.cmdlogin.Size = New System.Drawing.Size(84, 30)
        Me.cmdlogin.TabIndex = 838
        Me.cmdlogin.Text = "Print"
        Me.cmdlogin.UseVisualStyleBackColor = False
        '
        'TxtMeltingNo
        '
        Me.TxtMeltingNo.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtMeltingNo.Location = New System.Drawing.Point(303, 85)
        Me.TxtMeltingNo.Name = "TxtMeltingNo"
        Me.TxtMeltingNo.Size = New System.Drawing.Size(117, 26)
        Me.TxtMeltingNo.TabIndex = 835
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(232, 89)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 19)
        Me.Label4.TabIndex = 834
        Me.Label4.Text = "MeltingNo"
        '
        'CboMetal
        '
        Me.CboMetal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboMetal.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMetal.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboMetal.FormattingEnabled = True
        Me.CboMetal.Location = New System.Drawing.Point(115, 85)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Size = New System.Drawing.Size(117, 27)
        Me.CboMetal.TabIndex = 831
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(37, 89)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(44, 19)
        Me.Label7.TabIndex = 830
        Me.Label7.Text = "Metal"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(420, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 19)
        Me.Label5.TabIndex = 824
        Me.Label5.Text = "Time"
        '
        'DtpBillDate
        '
        Me.DtpBillDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpBillDate.Enabled = False
        Me.DtpBillDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpBillDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpBillDate.Location = New System.Drawing.Point(303, 48)
        Me.DtpBillDate.Name = "DtpBillDate"
        Me.DtpBillDate.Size = New System.Drawing.Size(117, 22)
        Me.DtpBillDate.TabIndex = 827
        '
        'TxtEstTime
        '
        Me.TxtEstTime.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtEstTime.Location = New System.Drawing.Point(482, 46)
        Me.TxtEstTime.Name = "TxtEstTime"
        Me.TxtEstTime.Size = New System.Drawing.Size(117, 26)
        Me.TxtEstTime.TabIndex = 826
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(232, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 19)
        Me.Label3.TabIndex = 823
        Me.Label3.Text = "Date"
        '
        'TxtRecIssNo
        '
        Me.TxtRecIssNo.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtRecIssNo.Location = New System.Drawing.Point(115, 46)
        Me.TxtRecIssNo.Name = "TxtRecIssNo"
        Me.TxtRecIssNo.Size = New System.Drawing.Size(117, 26)
        Me.TxtRecIssNo.TabIndex = 825
        '
        'SkTimer
        '
        Me.SkTimer.Enabled = True
        Me.SkTimer.Interval = 1000
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(37, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 19)
        Me.Label1.TabIndex = 822
        Me.Label1.Text = "No"
        '
        'RadioShow
        '
        Me.RadioShow.AutoSize = True
        Me.RadioShow.BackColor = System.Drawing.Color.Transparent
        Me.RadioShow.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioShow.ForeColor = System.Drawing.Color.Blue
        Me.RadioShow.Location = New System.Drawing.Point(328, 9)
        Me.RadioShow.Name = "RadioShow"
        Me.RadioShow.Size = New System.Drawing.Size(62, 23)
        Me.RadioShow.TabIndex = 821
        Me.RadioShow.Text = "Show"
        Me.RadioShow.UseVisualStyleBackColor = False
        '
        'RadioModify
        '
        Me.RadioModify.AutoSize = True
        Me.RadioModify.BackColor = System.Drawing.Color.Transparent
        Me.RadioModify.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioModify.ForeColor = System.Drawing.Color.Blue
        Me.RadioModify.Location = New System.Drawing.Point(222, 9)
        Me.RadioModify.Name = "RadioModify"
        Me.RadioModify.Size = New System.Drawing.Size(71, 23)
        Me.RadioModify.TabIndex = 820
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
        Me.RadioNew.Location = New System.Drawing.Point(130, 9)
        Me.RadioNew.Name = "RadioNew"
        Me.RadioNew.Size = New System.Drawing.Size(57, 23)
        Me.RadioNew.TabIndex = 819
        Me.RadioNew.TabStop = True
        Me.RadioNew.Text = "New"
        Me.RadioNew.UseVisualStyleBackColor = False
        '
        'Msf
        '
        Me.Msf.ColumnInfo = "10,0,0,0,0,115,Columns:"
        Me.Msf.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Msf.ForeColor = System.Drawing.Color.Black
        Me.Msf.Location = New System.Drawing.Point(7, 119)
        Me.Msf.Name = "Msf"
        Me.Msf.Rows.DefaultSize = 23
        Me.Msf.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.Msf.Size = New System.Drawing.Size(1225, 411)
        Me.Msf.StyleInfo = resources.GetString("Msf.StyleInfo")
        Me.Msf.TabIndex = 818
        '
        'CboSASubName
        '
        Me.CboSASubName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSASubName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSASubName.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboSASubName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSASubName.FormattingEnabled = True
        Me.CboSASubName.Location = New System.Drawing.Point(589, 304)
        Me.CboSASubName.Name = "CboSASubName"
        Me.CboSASubName.Size = New System.Drawing.Size(67, 21)
        Me.CboSASubName.TabIndex = 852
        Me.CboSASubName.Visible = False
        '
        'CboCashCounter
        '
        Me.CboCashCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashCounter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashCounter.FormattingEnabled = True
        Me.CboCashCounter.Location = New System.Drawing.Point(510, 304)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(225, 21)
        Me.CboCashCounter.TabIndex = 853
        Me.CboCashCounter.Visible = False
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboBranch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(589, 300)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(67, 28)
        Me.CboBranch.TabIndex = 854
        Me.CboBranch.Visible = False
        '
        'TxtPurity
        '
        Me.TxtPurity.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtPurity.Location = New System.Drawing.Point(482, 85)
        Me.TxtPurity.Name = "TxtPurity"
        Me.TxtPurity.Size = New System.Drawing.Size(117, 26)
        Me.TxtPurity.TabIndex = 866
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(420, 89)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(44, 19)
        Me.Label9.TabIndex = 865
        Me.Label9.Text = "Purity"
        '
        'MsfTest
        '
        Me.MsfTest.AllowEditing = False
        Me.MsfTest.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfTest.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfTest.ForeColor = System.Drawing.Color.Black
        Me.MsfTest.Location = New System.Drawing.Point(7, 119)
        Me.MsfTest.Name = "MsfTest"
        Me.MsfTest.Rows.DefaultSize = 19
        Me.MsfTest.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfTest.Size = New System.Drawing.Size(1225, 411)
        Me.MsfTest.StyleInfo = resources.GetString("MsfTest.StyleInfo")
        Me.MsfTest.TabIndex = 818
        '
        'MsfMeltNo
        '
        Me.MsfMeltNo.AllowEditing = False
        Me.MsfMeltNo.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfMeltNo.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfMeltNo.ForeColor = System.Drawing.Color.Black
        Me.MsfMeltNo.Location = New System.Drawing.Point(303, 111)
        Me.MsfMeltNo.Name = "MsfMeltNo"
        Me.MsfMeltNo.Rows.DefaultSize = 19
        Me.MsfMeltNo.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfMeltNo.Size = New System.Drawing.Size(256, 187)
        Me.MsfMeltNo.StyleInfo = resources.GetString("MsfMeltNo.StyleInfo")
        Me.MsfMeltNo.TabIndex = 867
        Me.MsfMeltNo.Visible = False
        '
        'CboLab
        '
        Me.CboLab.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboLab.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboLab.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboLab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboLab.FormattingEnabled = True
        Me.CboLab.Location = New System.Drawing.Point(589, 276)
        Me.CboLab.Name = "CboLab"
        Me.CboLab.Size = New System.Drawing.Size(67, 21)
        Me.CboLab.TabIndex = 868
        Me.CboLab.Visible = False
        '
        'CboPureOld
        '
        Me.CboPureOld.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPureOld.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboPureOld.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboPureOld.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPureOld.FormattingEnabled = True
        Me.CboPureOld.Location = New System.Drawing.Point(597, 284)
        Me.CboPureOld.Name = "CboPureOld"
        Me.CboPureOld.Size = New System.Drawing.Size(67, 21)
        Me.CboPureOld.TabIndex = 869
        Me.CboPureOld.Visible = False
        '
        'MsfLab
        '
        Me.MsfLab.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfLab.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfLab.ForeColor = System.Drawing.Color.Black
        Me.MsfLab.Location = New System.Drawing.Point(577, 241)
        Me.MsfLab.Name = "MsfLab"
        Me.MsfLab.Rows.DefaultSize = 19
        Me.MsfLab.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfLab.Size = New System.Drawing.Size(91, 90)
        Me.MsfLab.StyleInfo = resources.GetString("MsfLab.StyleInfo")
        Me.MsfLab.TabIndex = 870
        Me.MsfLab.Visible = False
        '
        'MsfPureOld
        '
        Me.MsfPureOld.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfPureOld.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfPureOld.ForeColor = System.Drawing.Color.Black
        Me.MsfPureOld.Location = New System.Drawing.Point(585, 249)
        Me.MsfPureOld.Name = "MsfPureOld"
        Me.MsfPureOld.Rows.DefaultSize = 19
        Me.MsfPureOld.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfPureOld.Size = New System.Drawing.Size(91, 90)
        Me.MsfPureOld.StyleInfo = resources.GetString("MsfPureOld.StyleInfo")
        Me.MsfPureOld.TabIndex = 871
        Me.MsfPureOld.Visible = False
        '
        'FrmTesting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 572)
        Me.Controls.Add(Me.MsfPureOld)
        Me.Controls.Add(Me.MsfLab)
        Me.Controls.Add(Me.MsfMeltNo)
        Me.Controls.Add(Me.TxtPurity)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.MsfShow)
        Me.Controls.Add(Me.MsfSaProduct)
        Me.Controls.Add(Me.TxtAssayWt)
        Me.Controls.Add(Me.TxtPureWt)
        Me.Controls.Add(Me.TxtTestingLoss)
        Me.Controls.Add(Me.TxtAmount)
        Me.Controls.Add(Me.TxtReturnWt)
        Me.Controls.Add(Me.TxtTestingWt)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cmdlogin)
        Me.Controls.Add(Me.TxtMeltingNo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CboMetal)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.DtpBillDate)
        Me.Controls.Add(Me.TxtEstTime)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtRecIssNo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.RadioShow)
        Me.Controls.Add(Me.RadioModify)
        Me.Controls.Add(Me.RadioNew)
        Me.Controls.Add(Me.Msf)
        Me.Controls.Add(Me.CboSASubName)
        Me.Controls.Add(Me.CboCashCounter)
        Me.Controls.Add(Me.CboBranch)
        Me.Controls.Add(Me.CboLab)
        Me.Controls.Add(Me.CboPureOld)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrmTesting"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TESTING"
        CType(Me.MsfShow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfSaProduct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Msf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfTest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfMeltNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfLab, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfPureOld, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
