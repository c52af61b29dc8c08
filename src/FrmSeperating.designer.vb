Partial Class FrmSeperating
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSeperating))
        Me.MsfPu = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.RadioShow = New System.Windows.Forms.RadioButton()
        Me.RadioModify = New System.Windows.Forms.RadioButton()
        Me.RadioNew = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DtpBillDate = New System.Windows.Forms.DateTimePicker()
        Me.TxtEstTime = New System.Windows.Forms.TextBox()
        Me.TxtRecIssNo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MsfSR = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.MsfSeperate = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CboMetal = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtOldWeight = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtSeperated = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtMeltable = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cmdlogin = New System.Windows.Forms.Button()
        Me.TxtTotalSepPureWt = New System.Windows.Forms.TextBox()
        Me.TxtTotalSR = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtTotalP = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtTotalSepNetWt = New System.Windows.Forms.TextBox()
        Me.TxtTotalSepStnWt = New System.Windows.Forms.TextBox()
        Me.TxtTotalSepGrsWt = New System.Windows.Forms.TextBox()
        Me.TxtOthers = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CboSASubName = New System.Windows.Forms.ComboBox()
        Me.CboCashCounter = New System.Windows.Forms.ComboBox()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.MsfSaProduct = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.MsfShow = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.CboBranchS = New System.Windows.Forms.ComboBox()
        Me.PanelFind = New System.Windows.Forms.Panel()
        Me.CboFind = New System.Windows.Forms.ComboBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.TxtTotalPAmount = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtTotalSRAmount = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtMeltableAmount = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtSeperatedAmount = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtOldAmount = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtOthersAmount = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.MsfOI = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TxtTotalOIAmount = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtTotalOI = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtTotalSRPcs = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TxtTotalSepPcs = New System.Windows.Forms.TextBox()
        Me.MsfTaged = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TxtTagWt = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TxtTagQty = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TxtTagNo = New System.Windows.Forms.TextBox()
        Me.CboPaSubName = New System.Windows.Forms.ComboBox()
        Me.TxtTagAmount = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TxtTotalTransferPcs = New System.Windows.Forms.TextBox()
        Me.TxtTotalTransferGrsWt = New System.Windows.Forms.TextBox()
        Me.TxtTotalTransferStnWt = New System.Windows.Forms.TextBox()
        Me.TxtTotalTransferNetWt = New System.Windows.Forms.TextBox()
        Me.TxtTotalTransferPureWt = New System.Windows.Forms.TextBox()
        Me.MsfTransfer = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TxtTotalTransferAmount = New System.Windows.Forms.TextBox()
        Me.TxtMDAmt = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TxtMDWt = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TxtRemarks = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.MsfTransferProduct = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CboTransferSubName = New System.Windows.Forms.ComboBox()
        Me.dtpFrDate = New System.Windows.Forms.DateTimePicker()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.dtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.ChkDateFilter = New System.Windows.Forms.CheckBox()
        Me.CmbParty = New System.Windows.Forms.ComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.CboCategory = New System.Windows.Forms.ComboBox()
        CType(Me.MsfPu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfSR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfSeperate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfSaProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfShow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelFind.SuspendLayout()
        CType(Me.MsfOI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfTaged, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfTransfer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfTransferProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MsfPu
        '
        Me.MsfPu.AllowEditing = False
        Me.MsfPu.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfPu.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfPu.ForeColor = System.Drawing.Color.Black
        Me.MsfPu.Location = New System.Drawing.Point(7, 217)
        Me.MsfPu.Name = "MsfPu"
        Me.MsfPu.Rows.DefaultSize = 19
        Me.MsfPu.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfPu.Size = New System.Drawing.Size(317, 171)
        Me.MsfPu.StyleInfo = resources.GetString("MsfPu.StyleInfo")
        Me.MsfPu.TabIndex = 283
        '
        'RadioShow
        '
        Me.RadioShow.AutoSize = True
        Me.RadioShow.BackColor = System.Drawing.Color.Transparent
        Me.RadioShow.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioShow.ForeColor = System.Drawing.Color.Blue
        Me.RadioShow.Location = New System.Drawing.Point(995, 84)
        Me.RadioShow.Name = "RadioShow"
        Me.RadioShow.Size = New System.Drawing.Size(62, 23)
        Me.RadioShow.TabIndex = 286
        Me.RadioShow.Text = "Show"
        Me.RadioShow.UseVisualStyleBackColor = False
        '
        'RadioModify
        '
        Me.RadioModify.AutoSize = True
        Me.RadioModify.BackColor = System.Drawing.Color.Transparent
        Me.RadioModify.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioModify.ForeColor = System.Drawing.Color.Blue
        Me.RadioModify.Location = New System.Drawing.Point(995, 45)
        Me.RadioModify.Name = "RadioModify"
        Me.RadioModify.Size = New System.Drawing.Size(71, 23)
        Me.RadioModify.TabIndex = 285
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
        Me.RadioNew.Location = New System.Drawing.Point(995, 6)
        Me.RadioNew.Name = "RadioNew"
        Me.RadioNew.Size = New System.Drawing.Size(57, 23)
        Me.RadioNew.TabIndex = 284
        Me.RadioNew.TabStop = True
        Me.RadioNew.Text = "New"
        Me.RadioNew.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(420, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 19)
        Me.Label5.TabIndex = 289
        Me.Label5.Text = "Time"
        '
        'DtpBillDate
        '
        Me.DtpBillDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpBillDate.Enabled = False
        Me.DtpBillDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpBillDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpBillDate.Location = New System.Drawing.Point(303, 6)
        Me.DtpBillDate.Name = "DtpBillDate"
        Me.DtpBillDate.Size = New System.Drawing.Size(117, 22)
        Me.DtpBillDate.TabIndex = 292
        '
        'TxtEstTime
        '
        Me.TxtEstTime.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtEstTime.Location = New System.Drawing.Point(482, 4)
        Me.TxtEstTime.Name = "TxtEstTime"
        Me.TxtEstTime.Size = New System.Drawing.Size(163, 26)
        Me.TxtEstTime.TabIndex = 291
        '
        'TxtRecIssNo
        '
        Me.TxtRecIssNo.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtRecIssNo.Location = New System.Drawing.Point(115, 4)
        Me.TxtRecIssNo.Name = "TxtRecIssNo"
        Me.TxtRecIssNo.Size = New System.Drawing.Size(117, 26)
        Me.TxtRecIssNo.TabIndex = 290
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(232, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 19)
        Me.Label3.TabIndex = 288
        Me.Label3.Text = "Date"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(37, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 19)
        Me.Label1.TabIndex = 287
        Me.Label1.Text = "No"
        '
        'MsfSR
        '
        Me.MsfSR.AllowEditing = False
        Me.MsfSR.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfSR.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfSR.ForeColor = System.Drawing.Color.Black
        Me.MsfSR.Location = New System.Drawing.Point(328, 217)
        Me.MsfSR.Name = "MsfSR"
        Me.MsfSR.Rows.DefaultSize = 19
        Me.MsfSR.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfSR.Size = New System.Drawing.Size(317, 171)
        Me.MsfSR.StyleInfo = resources.GetString("MsfSR.StyleInfo")
        Me.MsfSR.TabIndex = 293
        '
        'MsfSeperate
        '
        Me.MsfSeperate.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfSeperate.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfSeperate.ForeColor = System.Drawing.Color.Black
        Me.MsfSeperate.Location = New System.Drawing.Point(647, 166)
        Me.MsfSeperate.Name = "MsfSeperate"
        Me.MsfSeperate.Rows.DefaultSize = 19
        Me.MsfSeperate.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfSeperate.Size = New System.Drawing.Size(590, 94)
        Me.MsfSeperate.StyleInfo = resources.GetString("MsfSeperate.StyleInfo")
        Me.MsfSeperate.TabIndex = 294
        '
        'CboMetal
        '
        Me.CboMetal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboMetal.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMetal.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboMetal.FormattingEnabled = True
        Me.CboMetal.Location = New System.Drawing.Point(115, 32)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Size = New System.Drawing.Size(117, 27)
        Me.CboMetal.TabIndex = 695
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(37, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(44, 19)
        Me.Label7.TabIndex = 694
        Me.Label7.Text = "Metal"
        '
        'TxtOldWeight
        '
        Me.TxtOldWeight.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtOldWeight.Location = New System.Drawing.Point(115, 90)
        Me.TxtOldWeight.Name = "TxtOldWeight"
        Me.TxtOldWeight.Size = New System.Drawing.Size(117, 26)
        Me.TxtOldWeight.TabIndex = 697
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(37, 94)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 19)
        Me.Label2.TabIndex = 696
        Me.Label2.Text = "Old Weight"
        '
        'TxtSeperated
        '
        Me.TxtSeperated.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtSeperated.Location = New System.Drawing.Point(303, 90)
        Me.TxtSeperated.Name = "TxtSeperated"
        Me.TxtSeperated.Size = New System.Drawing.Size(117, 26)
        Me.TxtSeperated.TabIndex = 699
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(232, 94)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 19)
        Me.Label4.TabIndex = 698
        Me.Label4.Text = "Seperated"
        '
        'TxtMeltable
        '
        Me.TxtMeltable.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtMeltable.Location = New System.Drawing.Point(482, 90)
        Me.TxtMeltable.Name = "TxtMeltable"
        Me.TxtMeltable.Size = New System.Drawing.Size(163, 26)
        Me.TxtMeltable.TabIndex = 701
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(420, 94)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 19)
        Me.Label6.TabIndex = 700
        Me.Label6.Text = "Meltable"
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
        Me.Button3.Location = New System.Drawing.Point(1069, 41)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(84, 30)
        Me.Button3.TabIndex = 705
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
        Me.Button4.Location = New System.Drawing.Point(1069, 80)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(84, 30)
        Me.Button4.TabIndex = 706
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
        Me.Button5.Location = New System.Drawing.Point(1154, 81)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(84, 30)
        Me.Button5.TabIndex = 707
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
        Me.cmdSave.Location = New System.Drawing.Point(1154, 41)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(84, 30)
        Me.cmdSave.TabIndex = 704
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
        Me.Button1.Location = New System.Drawing.Point(1154, 2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(84, 30)
        Me.Button1.TabIndex = 703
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
        Me.cmdlogin.Location = New System.Drawing.Point(1069, 2)
        Me.cmdlogin.Name = "cmdlogin"
        Me.cmdlogin.Size = New System.Drawing.Size(84, 30)
        Me.cmdlogin.TabIndex = 702
        Me.cmdlogin.Text = "Print"
        Me.cmdlogin.UseVisualStyleBackColor = False
        '
        'TxtTotalSepPureWt
        '
        Me.TxtTotalSepPureWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalSepPureWt.Location = New System.Drawing.Point(1120, 262)
        Me.TxtTotalSepPureWt.Name = "TxtTotalSepPureWt"
        Me.TxtTotalSepPureWt.Size = New System.Drawing.Size(117, 26)
        Me.TxtTotalSepPureWt.TabIndex = 713
        '
        'TxtTotalSR
        '
        Me.TxtTotalSR.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalSR.Location = New System.Drawing.Point(511, 391)
        Me.TxtTotalSR.Name = "TxtTotalSR"
        Me.TxtTotalSR.Size = New System.Drawing.Size(134, 26)
        Me.TxtTotalSR.TabIndex = 711
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(324, 395)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(75, 19)
        Me.Label9.TabIndex = 710
        Me.Label9.Text = "SR      Qty"
        '
        'TxtTotalP
        '
        Me.TxtTotalP.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalP.Location = New System.Drawing.Point(91, 391)
        Me.TxtTotalP.Name = "TxtTotalP"
        Me.TxtTotalP.Size = New System.Drawing.Size(233, 26)
        Me.TxtTotalP.TabIndex = 709
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(7, 395)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(78, 19)
        Me.Label10.TabIndex = 708
        Me.Label10.Text = "Old Weight"
        '
        'TxtTotalSepNetWt
        '
        Me.TxtTotalSepNetWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalSepNetWt.Location = New System.Drawing.Point(919, 262)
        Me.TxtTotalSepNetWt.Name = "TxtTotalSepNetWt"
        Me.TxtTotalSepNetWt.Size = New System.Drawing.Size(117, 26)
        Me.TxtTotalSepNetWt.TabIndex = 714
        '
        'TxtTotalSepStnWt
        '
        Me.TxtTotalSepStnWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalSepStnWt.Location = New System.Drawing.Point(772, 262)
        Me.TxtTotalSepStnWt.Name = "TxtTotalSepStnWt"
        Me.TxtTotalSepStnWt.Size = New System.Drawing.Size(117, 26)
        Me.TxtTotalSepStnWt.TabIndex = 715
        '
        'TxtTotalSepGrsWt
        '
        Me.TxtTotalSepGrsWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalSepGrsWt.Location = New System.Drawing.Point(651, 262)
        Me.TxtTotalSepGrsWt.Name = "TxtTotalSepGrsWt"
        Me.TxtTotalSepGrsWt.Size = New System.Drawing.Size(117, 26)
        Me.TxtTotalSepGrsWt.TabIndex = 716
        '
        'TxtOthers
        '
        Me.TxtOthers.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtOthers.Location = New System.Drawing.Point(482, 32)
        Me.TxtOthers.Name = "TxtOthers"
        Me.TxtOthers.Size = New System.Drawing.Size(163, 26)
        Me.TxtOthers.TabIndex = 718
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(420, 36)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(50, 19)
        Me.Label8.TabIndex = 717
        Me.Label8.Text = "Others"
        '
        'CboSASubName
        '
        Me.CboSASubName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSASubName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.CboSASubName.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboSASubName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSASubName.FormattingEnabled = True
        Me.CboSASubName.Location = New System.Drawing.Point(589, 301)
        Me.CboSASubName.Name = "CboSASubName"
        Me.CboSASubName.Size = New System.Drawing.Size(67, 21)
        Me.CboSASubName.TabIndex = 719
        Me.CboSASubName.Visible = False
        '
        'CboCashCounter
        '
        Me.CboCashCounter.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCashCounter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboCashCounter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CboCashCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboCashCounter.FormattingEnabled = True
        Me.CboCashCounter.Location = New System.Drawing.Point(510, 301)
        Me.CboCashCounter.Name = "CboCashCounter"
        Me.CboCashCounter.Size = New System.Drawing.Size(225, 21)
        Me.CboCashCounter.TabIndex = 720
        Me.CboCashCounter.Visible = False
        '
        'CboBranch
        '
        Me.CboBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranch.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboBranch.FormattingEnabled = True
        Me.CboBranch.Location = New System.Drawing.Point(236, 43)
        Me.CboBranch.Name = "CboBranch"
        Me.CboBranch.Size = New System.Drawing.Size(184, 27)
        Me.CboBranch.TabIndex = 721
        Me.CboBranch.Visible = False
        '
        'MsfSaProduct
        '
        Me.MsfSaProduct.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfSaProduct.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfSaProduct.ForeColor = System.Drawing.Color.Black
        Me.MsfSaProduct.Location = New System.Drawing.Point(577, 266)
        Me.MsfSaProduct.Name = "MsfSaProduct"
        Me.MsfSaProduct.Rows.DefaultSize = 19
        Me.MsfSaProduct.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfSaProduct.Size = New System.Drawing.Size(91, 90)
        Me.MsfSaProduct.StyleInfo = resources.GetString("MsfSaProduct.StyleInfo")
        Me.MsfSaProduct.TabIndex = 722
        Me.MsfSaProduct.Visible = False
        '
        'MsfShow
        '
        Me.MsfShow.AllowEditing = False
        Me.MsfShow.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfShow.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfShow.ForeColor = System.Drawing.Color.Black
        Me.MsfShow.Location = New System.Drawing.Point(647, 2)
        Me.MsfShow.Name = "MsfShow"
        Me.MsfShow.Rows.DefaultSize = 19
        Me.MsfShow.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfShow.Size = New System.Drawing.Size(342, 144)
        Me.MsfShow.StyleInfo = resources.GetString("MsfShow.StyleInfo")
        Me.MsfShow.TabIndex = 768
        Me.MsfShow.Visible = False
        '
        'SkTimer
        '
        Me.SkTimer.Enabled = True
        Me.SkTimer.Interval = 1000
        '
        'CboBranchS
        '
        Me.CboBranchS.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboBranchS.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboBranchS.FormattingEnabled = True
        Me.CboBranchS.Location = New System.Drawing.Point(236, 32)
        Me.CboBranchS.Name = "CboBranchS"
        Me.CboBranchS.Size = New System.Drawing.Size(184, 27)
        Me.CboBranchS.TabIndex = 769
        '
        'PanelFind
        '
        Me.PanelFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelFind.Controls.Add(Me.CboFind)
        Me.PanelFind.Location = New System.Drawing.Point(857, 2)
        Me.PanelFind.Name = "PanelFind"
        Me.PanelFind.Size = New System.Drawing.Size(381, 144)
        Me.PanelFind.TabIndex = 770
        Me.PanelFind.Visible = False
        '
        'CboFind
        '
        Me.CboFind.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboFind.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboFind.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CboFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboFind.FormattingEnabled = True
        Me.CboFind.Location = New System.Drawing.Point(2, 0)
        Me.CboFind.Name = "CboFind"
        Me.CboFind.Size = New System.Drawing.Size(378, 23)
        Me.CboFind.TabIndex = 11
        '
        'Button2
        '
        Me.Button2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Button2.AutoEllipsis = True
        Me.Button2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Button2.BackColor = System.Drawing.Color.Transparent
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.DeepSkyBlue
        Me.Button2.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.Blue
        Me.Button2.Location = New System.Drawing.Point(1094, 586)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(143, 42)
        Me.Button2.TabIndex = 771
        Me.Button2.Text = "Seperating Export to Next Year"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'TxtTotalPAmount
        '
        Me.TxtTotalPAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalPAmount.Location = New System.Drawing.Point(91, 418)
        Me.TxtTotalPAmount.Name = "TxtTotalPAmount"
        Me.TxtTotalPAmount.Size = New System.Drawing.Size(233, 26)
        Me.TxtTotalPAmount.TabIndex = 773
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(7, 422)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(83, 19)
        Me.Label11.TabIndex = 772
        Me.Label11.Text = "Old Amount"
        '
        'TxtTotalSRAmount
        '
        Me.TxtTotalSRAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalSRAmount.Location = New System.Drawing.Point(412, 418)
        Me.TxtTotalSRAmount.Name = "TxtTotalSRAmount"
        Me.TxtTotalSRAmount.Size = New System.Drawing.Size(233, 26)
        Me.TxtTotalSRAmount.TabIndex = 775
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(324, 422)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(79, 19)
        Me.Label12.TabIndex = 774
        Me.Label12.Text = "SR Amount"
        '
        'TxtMeltableAmount
        '
        Me.TxtMeltableAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtMeltableAmount.Location = New System.Drawing.Point(482, 118)
        Me.TxtMeltableAmount.Name = "TxtMeltableAmount"
        Me.TxtMeltableAmount.Size = New System.Drawing.Size(163, 26)
        Me.TxtMeltableAmount.TabIndex = 781
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(420, 122)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(57, 19)
        Me.Label13.TabIndex = 780
        Me.Label13.Text = "Amount"
        '
        'TxtSeperatedAmount
        '
        Me.TxtSeperatedAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtSeperatedAmount.Location = New System.Drawing.Point(303, 118)
        Me.TxtSeperatedAmount.Name = "TxtSeperatedAmount"
        Me.TxtSeperatedAmount.Size = New System.Drawing.Size(117, 26)
        Me.TxtSeperatedAmount.TabIndex = 779
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(232, 122)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(57, 19)
        Me.Label14.TabIndex = 778
        Me.Label14.Text = "Amount"
        '
        'TxtOldAmount
        '
        Me.TxtOldAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtOldAmount.Location = New System.Drawing.Point(115, 118)
        Me.TxtOldAmount.Name = "TxtOldAmount"
        Me.TxtOldAmount.Size = New System.Drawing.Size(117, 26)
        Me.TxtOldAmount.TabIndex = 777
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(37, 122)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(83, 19)
        Me.Label15.TabIndex = 776
        Me.Label15.Text = "Old Amount"
        '
        'TxtOthersAmount
        '
        Me.TxtOthersAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtOthersAmount.Location = New System.Drawing.Point(482, 60)
        Me.TxtOthersAmount.Name = "TxtOthersAmount"
        Me.TxtOthersAmount.Size = New System.Drawing.Size(163, 26)
        Me.TxtOthersAmount.TabIndex = 783
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(420, 64)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(57, 19)
        Me.Label16.TabIndex = 782
        Me.Label16.Text = "Amount"
        '
        'MsfOI
        '
        Me.MsfOI.AllowEditing = False
        Me.MsfOI.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfOI.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfOI.ForeColor = System.Drawing.Color.Black
        Me.MsfOI.Location = New System.Drawing.Point(647, 464)
        Me.MsfOI.Name = "MsfOI"
        Me.MsfOI.Rows.DefaultSize = 19
        Me.MsfOI.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfOI.Size = New System.Drawing.Size(590, 121)
        Me.MsfOI.StyleInfo = resources.GetString("MsfOI.StyleInfo")
        Me.MsfOI.TabIndex = 784
        '
        'TxtTotalOIAmount
        '
        Me.TxtTotalOIAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalOIAmount.Location = New System.Drawing.Point(929, 591)
        Me.TxtTotalOIAmount.Name = "TxtTotalOIAmount"
        Me.TxtTotalOIAmount.Size = New System.Drawing.Size(151, 26)
        Me.TxtTotalOIAmount.TabIndex = 788
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(855, 595)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(77, 19)
        Me.Label17.TabIndex = 787
        Me.Label17.Text = "OI Amount"
        '
        'TxtTotalOI
        '
        Me.TxtTotalOI.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalOI.Location = New System.Drawing.Point(722, 591)
        Me.TxtTotalOI.Name = "TxtTotalOI"
        Me.TxtTotalOI.Size = New System.Drawing.Size(133, 26)
        Me.TxtTotalOI.TabIndex = 786
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(560, 395)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(75, 19)
        Me.Label18.TabIndex = 785
        Me.Label18.Text = "OtherIssue"
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TextBox1.Location = New System.Drawing.Point(355, 362)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(233, 26)
        Me.TextBox1.TabIndex = 711
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(647, 595)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(75, 19)
        Me.Label19.TabIndex = 785
        Me.Label19.Text = "OtherIssue"
        '
        'TxtTotalSRPcs
        '
        Me.TxtTotalSRPcs.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalSRPcs.Location = New System.Drawing.Point(412, 391)
        Me.TxtTotalSRPcs.Name = "TxtTotalSRPcs"
        Me.TxtTotalSRPcs.Size = New System.Drawing.Size(68, 26)
        Me.TxtTotalSRPcs.TabIndex = 789
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(479, 395)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(33, 19)
        Me.Label20.TabIndex = 790
        Me.Label20.Text = "WT"
        '
        'TxtTotalSepPcs
        '
        Me.TxtTotalSepPcs.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalSepPcs.Location = New System.Drawing.Point(1042, 262)
        Me.TxtTotalSepPcs.Name = "TxtTotalSepPcs"
        Me.TxtTotalSepPcs.Size = New System.Drawing.Size(72, 26)
        Me.TxtTotalSepPcs.TabIndex = 791
        '
        'MsfTaged
        '
        Me.MsfTaged.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfTaged.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfTaged.ForeColor = System.Drawing.Color.Black
        Me.MsfTaged.Location = New System.Drawing.Point(7, 464)
        Me.MsfTaged.Name = "MsfTaged"
        Me.MsfTaged.Rows.DefaultSize = 19
        Me.MsfTaged.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfTaged.Size = New System.Drawing.Size(638, 121)
        Me.MsfTaged.StyleInfo = resources.GetString("MsfTaged.StyleInfo")
        Me.MsfTaged.TabIndex = 792
        '
        'TxtTagWt
        '
        Me.TxtTagWt.Enabled = False
        Me.TxtTagWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTagWt.Location = New System.Drawing.Point(67, 591)
        Me.TxtTagWt.Name = "TxtTagWt"
        Me.TxtTagWt.Size = New System.Drawing.Size(117, 26)
        Me.TxtTagWt.TabIndex = 796
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(190, 595)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(32, 19)
        Me.Label21.TabIndex = 795
        Me.Label21.Text = "Qty"
        '
        'TxtTagQty
        '
        Me.TxtTagQty.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTagQty.Location = New System.Drawing.Point(246, 591)
        Me.TxtTagQty.Name = "TxtTagQty"
        Me.TxtTagQty.Size = New System.Drawing.Size(117, 26)
        Me.TxtTagQty.TabIndex = 794
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(10, 595)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(51, 19)
        Me.Label22.TabIndex = 793
        Me.Label22.Text = "Weight"
        '
        'TxtTagNo
        '
        Me.TxtTagNo.Location = New System.Drawing.Point(14, 486)
        Me.TxtTagNo.Name = "TxtTagNo"
        Me.TxtTagNo.Size = New System.Drawing.Size(73, 20)
        Me.TxtTagNo.TabIndex = 797
        '
        'CboPaSubName
        '
        Me.CboPaSubName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboPaSubName.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboPaSubName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboPaSubName.FormattingEnabled = True
        Me.CboPaSubName.Location = New System.Drawing.Point(246, 486)
        Me.CboPaSubName.Name = "CboPaSubName"
        Me.CboPaSubName.Size = New System.Drawing.Size(67, 21)
        Me.CboPaSubName.TabIndex = 798
        Me.CboPaSubName.Visible = False
        '
        'TxtTagAmount
        '
        Me.TxtTagAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTagAmount.Location = New System.Drawing.Point(412, 591)
        Me.TxtTagAmount.Name = "TxtTagAmount"
        Me.TxtTagAmount.Size = New System.Drawing.Size(233, 26)
        Me.TxtTagAmount.TabIndex = 799
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(371, 595)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(35, 19)
        Me.Label23.TabIndex = 800
        Me.Label23.Text = "Amt"
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Navy
        Me.Label24.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label24.ForeColor = System.Drawing.Color.White
        Me.Label24.Location = New System.Drawing.Point(7, 197)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(317, 19)
        Me.Label24.TabIndex = 801
        Me.Label24.Text = "PURCHASE (+)"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Navy
        Me.Label25.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label25.ForeColor = System.Drawing.Color.White
        Me.Label25.Location = New System.Drawing.Point(328, 197)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(317, 19)
        Me.Label25.TabIndex = 802
        Me.Label25.Text = "SALES RETURN (+)"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Navy
        Me.Label26.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label26.ForeColor = System.Drawing.Color.White
        Me.Label26.Location = New System.Drawing.Point(647, 148)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(590, 19)
        Me.Label26.TabIndex = 803
        Me.Label26.Text = "SEPERATING (-)"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Navy
        Me.Label27.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label27.ForeColor = System.Drawing.Color.White
        Me.Label27.Location = New System.Drawing.Point(7, 447)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(638, 19)
        Me.Label27.TabIndex = 804
        Me.Label27.Text = "PARTLY SALES (+)"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Navy
        Me.Label28.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label28.ForeColor = System.Drawing.Color.White
        Me.Label28.Location = New System.Drawing.Point(647, 447)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(590, 19)
        Me.Label28.TabIndex = 805
        Me.Label28.Text = "OTHER ISSUE (+)"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtTotalTransferPcs
        '
        Me.TxtTotalTransferPcs.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalTransferPcs.Location = New System.Drawing.Point(940, 418)
        Me.TxtTotalTransferPcs.Name = "TxtTotalTransferPcs"
        Me.TxtTotalTransferPcs.Size = New System.Drawing.Size(72, 26)
        Me.TxtTotalTransferPcs.TabIndex = 811
        '
        'TxtTotalTransferGrsWt
        '
        Me.TxtTotalTransferGrsWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalTransferGrsWt.Location = New System.Drawing.Point(651, 418)
        Me.TxtTotalTransferGrsWt.Name = "TxtTotalTransferGrsWt"
        Me.TxtTotalTransferGrsWt.Size = New System.Drawing.Size(97, 26)
        Me.TxtTotalTransferGrsWt.TabIndex = 810
        '
        'TxtTotalTransferStnWt
        '
        Me.TxtTotalTransferStnWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalTransferStnWt.Location = New System.Drawing.Point(752, 418)
        Me.TxtTotalTransferStnWt.Name = "TxtTotalTransferStnWt"
        Me.TxtTotalTransferStnWt.Size = New System.Drawing.Size(83, 26)
        Me.TxtTotalTransferStnWt.TabIndex = 809
        '
        'TxtTotalTransferNetWt
        '
        Me.TxtTotalTransferNetWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalTransferNetWt.Location = New System.Drawing.Point(839, 418)
        Me.TxtTotalTransferNetWt.Name = "TxtTotalTransferNetWt"
        Me.TxtTotalTransferNetWt.Size = New System.Drawing.Size(97, 26)
        Me.TxtTotalTransferNetWt.TabIndex = 808
        '
        'TxtTotalTransferPureWt
        '
        Me.TxtTotalTransferPureWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalTransferPureWt.Location = New System.Drawing.Point(1016, 418)
        Me.TxtTotalTransferPureWt.Name = "TxtTotalTransferPureWt"
        Me.TxtTotalTransferPureWt.Size = New System.Drawing.Size(97, 26)
        Me.TxtTotalTransferPureWt.TabIndex = 807
        '
        'MsfTransfer
        '
        Me.MsfTransfer.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfTransfer.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfTransfer.ForeColor = System.Drawing.Color.Black
        Me.MsfTransfer.Location = New System.Drawing.Point(647, 311)
        Me.MsfTransfer.Name = "MsfTransfer"
        Me.MsfTransfer.Rows.DefaultSize = 19
        Me.MsfTransfer.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfTransfer.Size = New System.Drawing.Size(590, 106)
        Me.MsfTransfer.StyleInfo = resources.GetString("MsfTransfer.StyleInfo")
        Me.MsfTransfer.TabIndex = 806
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Navy
        Me.Label29.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label29.ForeColor = System.Drawing.Color.White
        Me.Label29.Location = New System.Drawing.Point(647, 289)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(590, 19)
        Me.Label29.TabIndex = 812
        Me.Label29.Text = "TRASNFER (-)"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtTotalTransferAmount
        '
        Me.TxtTotalTransferAmount.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalTransferAmount.Location = New System.Drawing.Point(1117, 418)
        Me.TxtTotalTransferAmount.Name = "TxtTotalTransferAmount"
        Me.TxtTotalTransferAmount.Size = New System.Drawing.Size(117, 26)
        Me.TxtTotalTransferAmount.TabIndex = 813
        '
        'TxtMDAmt
        '
        Me.TxtMDAmt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtMDAmt.Location = New System.Drawing.Point(303, 148)
        Me.TxtMDAmt.Name = "TxtMDAmt"
        Me.TxtMDAmt.Size = New System.Drawing.Size(117, 26)
        Me.TxtMDAmt.TabIndex = 817
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label30.ForeColor = System.Drawing.Color.Blue
        Me.Label30.Location = New System.Drawing.Point(232, 152)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(57, 19)
        Me.Label30.TabIndex = 816
        Me.Label30.Text = "Amount"
        '
        'TxtMDWt
        '
        Me.TxtMDWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtMDWt.Location = New System.Drawing.Point(115, 148)
        Me.TxtMDWt.Name = "TxtMDWt"
        Me.TxtMDWt.Size = New System.Drawing.Size(117, 26)
        Me.TxtMDWt.TabIndex = 815
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label31.ForeColor = System.Drawing.Color.Blue
        Me.Label31.Location = New System.Drawing.Point(37, 152)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(80, 19)
        Me.Label31.TabIndex = 814
        Me.Label31.Text = "MD Weight"
        '
        'TxtRemarks
        '
        Me.TxtRemarks.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtRemarks.Location = New System.Drawing.Point(482, 149)
        Me.TxtRemarks.Name = "TxtRemarks"
        Me.TxtRemarks.Size = New System.Drawing.Size(163, 26)
        Me.TxtRemarks.TabIndex = 819
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(421, 153)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(63, 19)
        Me.Label32.TabIndex = 818
        Me.Label32.Text = "Remarks"
        '
        'MsfTransferProduct
        '
        Me.MsfTransferProduct.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfTransferProduct.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfTransferProduct.ForeColor = System.Drawing.Color.Black
        Me.MsfTransferProduct.Location = New System.Drawing.Point(585, 274)
        Me.MsfTransferProduct.Name = "MsfTransferProduct"
        Me.MsfTransferProduct.Rows.DefaultSize = 19
        Me.MsfTransferProduct.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.MsfTransferProduct.Size = New System.Drawing.Size(91, 90)
        Me.MsfTransferProduct.StyleInfo = resources.GetString("MsfTransferProduct.StyleInfo")
        Me.MsfTransferProduct.TabIndex = 820
        Me.MsfTransferProduct.Visible = False
        '
        'CboTransferSubName
        '
        Me.CboTransferSubName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboTransferSubName.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboTransferSubName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboTransferSubName.FormattingEnabled = True
        Me.CboTransferSubName.Location = New System.Drawing.Point(597, 309)
        Me.CboTransferSubName.Name = "CboTransferSubName"
        Me.CboTransferSubName.Size = New System.Drawing.Size(67, 21)
        Me.CboTransferSubName.TabIndex = 821
        Me.CboTransferSubName.Visible = False
        '
        'dtpFrDate
        '
        Me.dtpFrDate.Checked = False
        Me.dtpFrDate.CustomFormat = "dd/MMM/yyyy"
        Me.dtpFrDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpFrDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFrDate.Location = New System.Drawing.Point(115, 174)
        Me.dtpFrDate.Name = "dtpFrDate"
        Me.dtpFrDate.Size = New System.Drawing.Size(117, 22)
        Me.dtpFrDate.TabIndex = 823
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label33.ForeColor = System.Drawing.Color.Blue
        Me.Label33.Location = New System.Drawing.Point(37, 176)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(75, 19)
        Me.Label33.TabIndex = 822
        Me.Label33.Text = "From Date"
        '
        'dtpToDate
        '
        Me.dtpToDate.Checked = False
        Me.dtpToDate.CustomFormat = "dd/MMM/yyyy"
        Me.dtpToDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpToDate.Location = New System.Drawing.Point(303, 174)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(117, 22)
        Me.dtpToDate.TabIndex = 825
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label34.ForeColor = System.Drawing.Color.Blue
        Me.Label34.Location = New System.Drawing.Point(232, 176)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(58, 19)
        Me.Label34.TabIndex = 824
        Me.Label34.Text = "To Date"
        '
        'ChkDateFilter
        '
        Me.ChkDateFilter.AutoSize = True
        Me.ChkDateFilter.Location = New System.Drawing.Point(24, 179)
        Me.ChkDateFilter.Name = "ChkDateFilter"
        Me.ChkDateFilter.Size = New System.Drawing.Size(15, 14)
        Me.ChkDateFilter.TabIndex = 826
        Me.ChkDateFilter.UseVisualStyleBackColor = True
        '
        'CmbParty
        '
        Me.CmbParty.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CmbParty.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CmbParty.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CmbParty.FormattingEnabled = True
        Me.CmbParty.Location = New System.Drawing.Point(115, 61)
        Me.CmbParty.Name = "CmbParty"
        Me.CmbParty.Size = New System.Drawing.Size(305, 27)
        Me.CmbParty.TabIndex = 909
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label35.ForeColor = System.Drawing.Color.Blue
        Me.Label35.Location = New System.Drawing.Point(141, 68)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(43, 19)
        Me.Label35.TabIndex = 908
        Me.Label35.Text = "Smith"
        '
        'CboCategory
        '
        Me.CboCategory.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.CboCategory.FormattingEnabled = True
        Me.CboCategory.Location = New System.Drawing.Point(3, 63)
        Me.CboCategory.Name = "CboCategory"
        Me.CboCategory.Size = New System.Drawing.Size(111, 23)
        Me.CboCategory.TabIndex = 910
        '
        'FrmSeperating
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 622)
        Me.Controls.Add(Me.CmbParty)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.ChkDateFilter)
        Me.Controls.Add(Me.dtpToDate)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.dtpFrDate)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.CboTransferSubName)
        Me.Controls.Add(Me.MsfTransferProduct)
        Me.Controls.Add(Me.TxtRemarks)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.TxtTotalTransferAmount)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.TxtTagAmount)
        Me.Controls.Add(Me.TxtTagWt)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.TxtTagQty)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.MsfTaged)
        Me.Controls.Add(Me.TxtTotalSepPcs)
        Me.Controls.Add(Me.TxtTotalSRPcs)
        Me.Controls.Add(Me.TxtTotalOIAmount)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.TxtTotalOI)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.TxtOthersAmount)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.TxtMeltableAmount)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.TxtSeperatedAmount)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TxtOldAmount)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.TxtTotalSRAmount)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TxtTotalPAmount)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.PanelFind)
        Me.Controls.Add(Me.MsfShow)
        Me.Controls.Add(Me.MsfSaProduct)
        Me.Controls.Add(Me.TxtOthers)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TxtTotalSepGrsWt)
        Me.Controls.Add(Me.TxtTotalSepStnWt)
        Me.Controls.Add(Me.TxtTotalSepNetWt)
        Me.Controls.Add(Me.TxtTotalSepPureWt)
        Me.Controls.Add(Me.TxtTotalSR)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TxtTotalP)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cmdlogin)
        Me.Controls.Add(Me.TxtMeltable)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtSeperated)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxtOldWeight)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CboMetal)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.MsfSeperate)
        Me.Controls.Add(Me.MsfSR)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.DtpBillDate)
        Me.Controls.Add(Me.TxtEstTime)
        Me.Controls.Add(Me.TxtRecIssNo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.RadioShow)
        Me.Controls.Add(Me.RadioModify)
        Me.Controls.Add(Me.RadioNew)
        Me.Controls.Add(Me.MsfPu)
        Me.Controls.Add(Me.CboSASubName)
        Me.Controls.Add(Me.CboCashCounter)
        Me.Controls.Add(Me.CboBranchS)
        Me.Controls.Add(Me.CboBranch)
        Me.Controls.Add(Me.MsfOI)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.TxtTagNo)
        Me.Controls.Add(Me.CboPaSubName)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.TxtTotalTransferPcs)
        Me.Controls.Add(Me.TxtTotalTransferGrsWt)
        Me.Controls.Add(Me.TxtTotalTransferStnWt)
        Me.Controls.Add(Me.TxtTotalTransferNetWt)
        Me.Controls.Add(Me.TxtTotalTransferPureWt)
        Me.Controls.Add(Me.MsfTransfer)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.TxtMDAmt)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.TxtMDWt)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.CboCategory)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmSeperating"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SEPERATING"
        CType(Me.MsfPu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfSR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfSeperate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfSaProduct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfShow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelFind.ResumeLayout(False)
        CType(Me.MsfOI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfTaged, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfTransfer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfTransferProduct, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
