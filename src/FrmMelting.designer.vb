Partial Class FrmMelting
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMelting))
        Me.MsfShow = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.MsfSaProduct = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TxtOthers = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtTotalSepGrsWt = New System.Windows.Forms.TextBox()
        Me.TxtTotalSepStnWt = New System.Windows.Forms.TextBox()
        Me.TxtTotalSepNetWt = New System.Windows.Forms.TextBox()
        Me.TxtTotalSepPureWt = New System.Windows.Forms.TextBox()
        Me.TxtTotalSR = New System.Windows.Forms.TextBox()
        Me.TxtTotalP = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cmdlogin = New System.Windows.Forms.Button()
        Me.TxtLoss = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtWastage = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtMeltables = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CboMetal = New System.Windows.Forms.ComboBox()
        Me.MsfBarCode = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.SkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.MsfWastage = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DtpBillDate = New System.Windows.Forms.DateTimePicker()
        Me.TxtEstTime = New System.Windows.Forms.TextBox()
        Me.TxtRecIssNo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RadioShow = New System.Windows.Forms.RadioButton()
        Me.RadioModify = New System.Windows.Forms.RadioButton()
        Me.RadioNew = New System.Windows.Forms.RadioButton()
        Me.MsfSeperating = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CboSASubName = New System.Windows.Forms.ComboBox()
        Me.CboCashCounter = New System.Windows.Forms.ComboBox()
        Me.CboBranch = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RadioOthers = New System.Windows.Forms.RadioButton()
        Me.RadioOld = New System.Windows.Forms.RadioButton()
        Me.TxtMelted = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtOldWeight = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtOldItem = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.MsfOldItem = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TxtTransferWeight = New System.Windows.Forms.TextBox()
        Me.TxtTransferQty = New System.Windows.Forms.TextBox()
        Me.MsfTransfer = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TxtTransferAmt = New System.Windows.Forms.TextBox()
        CType(Me.MsfShow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfSaProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfBarCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfWastage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfSeperating, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.MsfOldItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MsfTransfer, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.MsfShow.Size = New System.Drawing.Size(467, 153)
        Me.MsfShow.StyleInfo = resources.GetString("MsfShow.StyleInfo")
        Me.MsfShow.TabIndex = 809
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
        Me.MsfSaProduct.TabIndex = 808
        Me.MsfSaProduct.Visible = False
        '
        'TxtOthers
        '
        Me.TxtOthers.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtOthers.Location = New System.Drawing.Point(528, 209)
        Me.TxtOthers.Name = "TxtOthers"
        Me.TxtOthers.Size = New System.Drawing.Size(117, 26)
        Me.TxtOthers.TabIndex = 804
        Me.TxtOthers.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(466, 213)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(50, 19)
        Me.Label8.TabIndex = 803
        Me.Label8.Text = "Others"
        Me.Label8.Visible = False
        '
        'TxtTotalSepGrsWt
        '
        Me.TxtTotalSepGrsWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalSepGrsWt.Location = New System.Drawing.Point(651, 347)
        Me.TxtTotalSepGrsWt.Name = "TxtTotalSepGrsWt"
        Me.TxtTotalSepGrsWt.Size = New System.Drawing.Size(117, 26)
        Me.TxtTotalSepGrsWt.TabIndex = 802
        '
        'TxtTotalSepStnWt
        '
        Me.TxtTotalSepStnWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalSepStnWt.Location = New System.Drawing.Point(772, 347)
        Me.TxtTotalSepStnWt.Name = "TxtTotalSepStnWt"
        Me.TxtTotalSepStnWt.Size = New System.Drawing.Size(117, 26)
        Me.TxtTotalSepStnWt.TabIndex = 801
        '
        'TxtTotalSepNetWt
        '
        Me.TxtTotalSepNetWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalSepNetWt.Location = New System.Drawing.Point(919, 347)
        Me.TxtTotalSepNetWt.Name = "TxtTotalSepNetWt"
        Me.TxtTotalSepNetWt.Size = New System.Drawing.Size(117, 26)
        Me.TxtTotalSepNetWt.TabIndex = 800
        '
        'TxtTotalSepPureWt
        '
        Me.TxtTotalSepPureWt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalSepPureWt.Location = New System.Drawing.Point(1120, 347)
        Me.TxtTotalSepPureWt.Name = "TxtTotalSepPureWt"
        Me.TxtTotalSepPureWt.Size = New System.Drawing.Size(117, 26)
        Me.TxtTotalSepPureWt.TabIndex = 799
        '
        'TxtTotalSR
        '
        Me.TxtTotalSR.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalSR.Location = New System.Drawing.Point(412, 541)
        Me.TxtTotalSR.Name = "TxtTotalSR"
        Me.TxtTotalSR.Size = New System.Drawing.Size(233, 26)
        Me.TxtTotalSR.TabIndex = 798
        '
        'TxtTotalP
        '
        Me.TxtTotalP.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTotalP.Location = New System.Drawing.Point(91, 541)
        Me.TxtTotalP.Name = "TxtTotalP"
        Me.TxtTotalP.Size = New System.Drawing.Size(233, 26)
        Me.TxtTotalP.TabIndex = 796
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
        Me.Button3.TabIndex = 792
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
        Me.Button4.TabIndex = 793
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
        Me.Button5.TabIndex = 794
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
        Me.cmdSave.TabIndex = 791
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
        Me.Button1.TabIndex = 790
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
        Me.cmdlogin.TabIndex = 789
        Me.cmdlogin.Text = "Print"
        Me.cmdlogin.UseVisualStyleBackColor = False
        '
        'TxtLoss
        '
        Me.TxtLoss.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtLoss.Location = New System.Drawing.Point(482, 93)
        Me.TxtLoss.Name = "TxtLoss"
        Me.TxtLoss.Size = New System.Drawing.Size(117, 26)
        Me.TxtLoss.TabIndex = 788
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(420, 97)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 19)
        Me.Label6.TabIndex = 787
        Me.Label6.Text = "Loss"
        '
        'TxtWastage
        '
        Me.TxtWastage.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtWastage.Location = New System.Drawing.Point(303, 93)
        Me.TxtWastage.Name = "TxtWastage"
        Me.TxtWastage.Size = New System.Drawing.Size(117, 26)
        Me.TxtWastage.TabIndex = 786
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(232, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 19)
        Me.Label4.TabIndex = 785
        Me.Label4.Text = "Wastage"
        '
        'TxtMeltables
        '
        Me.TxtMeltables.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtMeltables.Location = New System.Drawing.Point(115, 93)
        Me.TxtMeltables.Name = "TxtMeltables"
        Me.TxtMeltables.Size = New System.Drawing.Size(117, 26)
        Me.TxtMeltables.TabIndex = 784
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(37, 97)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 19)
        Me.Label2.TabIndex = 783
        Me.Label2.Text = "Meltable"
        '
        'CboMetal
        '
        Me.CboMetal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CboMetal.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CboMetal.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboMetal.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.CboMetal.FormattingEnabled = True
        Me.CboMetal.Location = New System.Drawing.Point(115, 62)
        Me.CboMetal.Name = "CboMetal"
        Me.CboMetal.Size = New System.Drawing.Size(305, 27)
        Me.CboMetal.TabIndex = 782
        '
        'MsfBarCode
        '
        Me.MsfBarCode.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfBarCode.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfBarCode.ForeColor = System.Drawing.Color.Black
        Me.MsfBarCode.Location = New System.Drawing.Point(647, 164)
        Me.MsfBarCode.Name = "MsfBarCode"
        Me.MsfBarCode.Rows.DefaultSize = 19
        Me.MsfBarCode.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfBarCode.Size = New System.Drawing.Size(590, 180)
        Me.MsfBarCode.StyleInfo = resources.GetString("MsfBarCode.StyleInfo")
        Me.MsfBarCode.TabIndex = 780
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(37, 66)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(44, 19)
        Me.Label7.TabIndex = 781
        Me.Label7.Text = "Metal"
        '
        'SkTimer
        '
        Me.SkTimer.Enabled = True
        Me.SkTimer.Interval = 1000
        '
        'MsfWastage
        '
        Me.MsfWastage.AllowEditing = False
        Me.MsfWastage.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfWastage.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfWastage.ForeColor = System.Drawing.Color.Black
        Me.MsfWastage.Location = New System.Drawing.Point(328, 164)
        Me.MsfWastage.Name = "MsfWastage"
        Me.MsfWastage.Rows.DefaultSize = 19
        Me.MsfWastage.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfWastage.Size = New System.Drawing.Size(317, 366)
        Me.MsfWastage.StyleInfo = resources.GetString("MsfWastage.StyleInfo")
        Me.MsfWastage.TabIndex = 779
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(420, 36)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 19)
        Me.Label5.TabIndex = 775
        Me.Label5.Text = "Time"
        '
        'DtpBillDate
        '
        Me.DtpBillDate.CustomFormat = "dd/MMM/yyyy"
        Me.DtpBillDate.Enabled = False
        Me.DtpBillDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DtpBillDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtpBillDate.Location = New System.Drawing.Point(303, 34)
        Me.DtpBillDate.Name = "DtpBillDate"
        Me.DtpBillDate.Size = New System.Drawing.Size(117, 22)
        Me.DtpBillDate.TabIndex = 778
        '
        'TxtEstTime
        '
        Me.TxtEstTime.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtEstTime.Location = New System.Drawing.Point(482, 32)
        Me.TxtEstTime.Name = "TxtEstTime"
        Me.TxtEstTime.Size = New System.Drawing.Size(117, 26)
        Me.TxtEstTime.TabIndex = 777
        '
        'TxtRecIssNo
        '
        Me.TxtRecIssNo.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtRecIssNo.Location = New System.Drawing.Point(115, 32)
        Me.TxtRecIssNo.Name = "TxtRecIssNo"
        Me.TxtRecIssNo.Size = New System.Drawing.Size(117, 26)
        Me.TxtRecIssNo.TabIndex = 776
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(232, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 19)
        Me.Label3.TabIndex = 774
        Me.Label3.Text = "Date"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(37, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 19)
        Me.Label1.TabIndex = 773
        Me.Label1.Text = "No"
        '
        'RadioShow
        '
        Me.RadioShow.AutoSize = True
        Me.RadioShow.BackColor = System.Drawing.Color.Transparent
        Me.RadioShow.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioShow.ForeColor = System.Drawing.Color.Blue
        Me.RadioShow.Location = New System.Drawing.Point(328, 5)
        Me.RadioShow.Name = "RadioShow"
        Me.RadioShow.Size = New System.Drawing.Size(62, 23)
        Me.RadioShow.TabIndex = 772
        Me.RadioShow.Text = "Show"
        Me.RadioShow.UseVisualStyleBackColor = False
        '
        'RadioModify
        '
        Me.RadioModify.AutoSize = True
        Me.RadioModify.BackColor = System.Drawing.Color.Transparent
        Me.RadioModify.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioModify.ForeColor = System.Drawing.Color.Blue
        Me.RadioModify.Location = New System.Drawing.Point(222, 5)
        Me.RadioModify.Name = "RadioModify"
        Me.RadioModify.Size = New System.Drawing.Size(71, 23)
        Me.RadioModify.TabIndex = 771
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
        Me.RadioNew.Location = New System.Drawing.Point(130, 5)
        Me.RadioNew.Name = "RadioNew"
        Me.RadioNew.Size = New System.Drawing.Size(57, 23)
        Me.RadioNew.TabIndex = 770
        Me.RadioNew.TabStop = True
        Me.RadioNew.Text = "New"
        Me.RadioNew.UseVisualStyleBackColor = False
        '
        'MsfSeperating
        '
        Me.MsfSeperating.AllowEditing = False
        Me.MsfSeperating.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfSeperating.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfSeperating.ForeColor = System.Drawing.Color.Black
        Me.MsfSeperating.Location = New System.Drawing.Point(7, 164)
        Me.MsfSeperating.Name = "MsfSeperating"
        Me.MsfSeperating.Rows.DefaultSize = 19
        Me.MsfSeperating.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfSeperating.Size = New System.Drawing.Size(317, 366)
        Me.MsfSeperating.StyleInfo = resources.GetString("MsfSeperating.StyleInfo")
        Me.MsfSeperating.TabIndex = 769
        '
        'CboSASubName
        '
        Me.CboSASubName.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CboSASubName.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CboSASubName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSASubName.FormattingEnabled = True
        Me.CboSASubName.Location = New System.Drawing.Point(589, 304)
        Me.CboSASubName.Name = "CboSASubName"
        Me.CboSASubName.Size = New System.Drawing.Size(67, 21)
        Me.CboSASubName.TabIndex = 805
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
        Me.CboCashCounter.TabIndex = 806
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
        Me.CboBranch.TabIndex = 807
        Me.CboBranch.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.RadioOthers)
        Me.Panel1.Controls.Add(Me.RadioOld)
        Me.Panel1.Location = New System.Drawing.Point(428, 62)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(171, 27)
        Me.Panel1.TabIndex = 810
        '
        'RadioOthers
        '
        Me.RadioOthers.AutoSize = True
        Me.RadioOthers.Enabled = False
        Me.RadioOthers.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioOthers.ForeColor = System.Drawing.Color.Blue
        Me.RadioOthers.Location = New System.Drawing.Point(97, 2)
        Me.RadioOthers.Name = "RadioOthers"
        Me.RadioOthers.Size = New System.Drawing.Size(68, 23)
        Me.RadioOthers.TabIndex = 16
        Me.RadioOthers.Text = "Others"
        Me.RadioOthers.UseVisualStyleBackColor = True
        '
        'RadioOld
        '
        Me.RadioOld.AutoSize = True
        Me.RadioOld.Checked = True
        Me.RadioOld.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.RadioOld.ForeColor = System.Drawing.Color.Blue
        Me.RadioOld.Location = New System.Drawing.Point(5, 2)
        Me.RadioOld.Name = "RadioOld"
        Me.RadioOld.Size = New System.Drawing.Size(50, 23)
        Me.RadioOld.TabIndex = 15
        Me.RadioOld.TabStop = True
        Me.RadioOld.Text = "Old"
        Me.RadioOld.UseVisualStyleBackColor = True
        '
        'TxtMelted
        '
        Me.TxtMelted.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtMelted.Location = New System.Drawing.Point(482, 123)
        Me.TxtMelted.Name = "TxtMelted"
        Me.TxtMelted.Size = New System.Drawing.Size(117, 26)
        Me.TxtMelted.TabIndex = 816
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(420, 127)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(52, 19)
        Me.Label11.TabIndex = 815
        Me.Label11.Text = "Melted"
        '
        'TxtOldWeight
        '
        Me.TxtOldWeight.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtOldWeight.Location = New System.Drawing.Point(303, 123)
        Me.TxtOldWeight.Name = "TxtOldWeight"
        Me.TxtOldWeight.Size = New System.Drawing.Size(117, 26)
        Me.TxtOldWeight.TabIndex = 814
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(232, 127)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(51, 19)
        Me.Label12.TabIndex = 813
        Me.Label12.Text = "Weight"
        '
        'TxtOldItem
        '
        Me.TxtOldItem.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtOldItem.Location = New System.Drawing.Point(115, 123)
        Me.TxtOldItem.Name = "TxtOldItem"
        Me.TxtOldItem.Size = New System.Drawing.Size(117, 26)
        Me.TxtOldItem.TabIndex = 812
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(37, 127)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(63, 19)
        Me.Label13.TabIndex = 811
        Me.Label13.Text = "Old Item"
        '
        'MsfOldItem
        '
        Me.MsfOldItem.AllowEditing = False
        Me.MsfOldItem.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfOldItem.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfOldItem.ForeColor = System.Drawing.Color.Black
        Me.MsfOldItem.Location = New System.Drawing.Point(647, 6)
        Me.MsfOldItem.Name = "MsfOldItem"
        Me.MsfOldItem.Rows.DefaultSize = 19
        Me.MsfOldItem.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfOldItem.Size = New System.Drawing.Size(423, 153)
        Me.MsfOldItem.StyleInfo = resources.GetString("MsfOldItem.StyleInfo")
        Me.MsfOldItem.TabIndex = 817
        '
        'TxtTransferWeight
        '
        Me.TxtTransferWeight.Enabled = False
        Me.TxtTransferWeight.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTransferWeight.Location = New System.Drawing.Point(840, 541)
        Me.TxtTransferWeight.Name = "TxtTransferWeight"
        Me.TxtTransferWeight.Size = New System.Drawing.Size(117, 26)
        Me.TxtTransferWeight.TabIndex = 822
        '
        'TxtTransferQty
        '
        Me.TxtTransferQty.Enabled = False
        Me.TxtTransferQty.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTransferQty.Location = New System.Drawing.Point(960, 541)
        Me.TxtTransferQty.Name = "TxtTransferQty"
        Me.TxtTransferQty.Size = New System.Drawing.Size(92, 26)
        Me.TxtTransferQty.TabIndex = 820
        '
        'MsfTransfer
        '
        Me.MsfTransfer.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.MsfTransfer.Font = New System.Drawing.Font("Times New Roman", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MsfTransfer.ForeColor = System.Drawing.Color.Black
        Me.MsfTransfer.Location = New System.Drawing.Point(651, 376)
        Me.MsfTransfer.Name = "MsfTransfer"
        Me.MsfTransfer.Rows.DefaultSize = 19
        Me.MsfTransfer.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.RowRange
        Me.MsfTransfer.Size = New System.Drawing.Size(586, 154)
        Me.MsfTransfer.StyleInfo = resources.GetString("MsfTransfer.StyleInfo")
        Me.MsfTransfer.TabIndex = 818
        '
        'TxtTransferAmt
        '
        Me.TxtTransferAmt.Enabled = False
        Me.TxtTransferAmt.Font = New System.Drawing.Font("Times New Roman", 12.0!)
        Me.TxtTransferAmt.Location = New System.Drawing.Point(1055, 541)
        Me.TxtTransferAmt.Name = "TxtTransferAmt"
        Me.TxtTransferAmt.Size = New System.Drawing.Size(179, 26)
        Me.TxtTransferAmt.TabIndex = 823
        '
        'FrmMelting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources._30
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1244, 622)
        Me.Controls.Add(Me.TxtTransferAmt)
        Me.Controls.Add(Me.MsfShow)
        Me.Controls.Add(Me.MsfOldItem)
        Me.Controls.Add(Me.TxtMelted)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TxtOldWeight)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TxtOldItem)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.MsfSaProduct)
        Me.Controls.Add(Me.TxtOthers)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TxtTotalSepGrsWt)
        Me.Controls.Add(Me.TxtTotalSepStnWt)
        Me.Controls.Add(Me.TxtTotalSepNetWt)
        Me.Controls.Add(Me.TxtTotalSepPureWt)
        Me.Controls.Add(Me.TxtTotalSR)
        Me.Controls.Add(Me.TxtTotalP)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cmdlogin)
        Me.Controls.Add(Me.TxtLoss)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtWastage)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxtMeltables)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CboMetal)
        Me.Controls.Add(Me.MsfBarCode)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.MsfWastage)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.DtpBillDate)
        Me.Controls.Add(Me.TxtEstTime)
        Me.Controls.Add(Me.TxtRecIssNo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.RadioShow)
        Me.Controls.Add(Me.RadioModify)
        Me.Controls.Add(Me.RadioNew)
        Me.Controls.Add(Me.MsfSeperating)
        Me.Controls.Add(Me.CboSASubName)
        Me.Controls.Add(Me.CboCashCounter)
        Me.Controls.Add(Me.CboBranch)
        Me.Controls.Add(Me.MsfTransfer)
        Me.Controls.Add(Me.TxtTransferWeight)
        Me.Controls.Add(Me.TxtTransferQty)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrmMelting"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MELTING"
        CType(Me.MsfShow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfSaProduct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfBarCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfWastage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfSeperating, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.MsfOldItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MsfTransfer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
